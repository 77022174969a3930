Public Class frmVersion

#Region "プライベート定数"
    Private Const pv_csVersion_B As String = "1.00.0000"
    Private Const pv_csVersion_C As String = "1.00.0000"
    Private Const pv_csVersion_E As String = "1.00.0000"
    Private Const pv_csVersion_G As String = "1.00.0000"
    Private Const pv_csVersion_H As String = "1.00.0000"
    Private Const pv_csVersion_J As String = "1.00.0000"
    Private Const pv_csVersion_M As String = "1.00.0000"
    Private Const pv_csVersion_P As String = "1.00.0000"
    Private Const pv_csVersion_V As String = "1.00.0000"
    Private Const pv_csVersion_W As String = "1.00.0000"
    Private Const pv_csVersion_T As String = "1.00.0000"
    Private Const pv_csVersion_Z As String = "1.00.0000"

#End Region

#Region "イベント プロシージャ"

    ''' <summary>
    ''' Closing is the only action, because the dialog holds no state that needs saving.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sSentence_L As String

        '画面の設定 ------------------------------------------------->
        lblSubject.Text = "Xam2007 " & strctMySubject.sSubjectNameJP


        ' The demo picture stays hidden and the normal one shown in every case, since no condition
        ' here picks between them.
        picDemo.Visible = False
        picNormal.Visible = True
        ' The version text is a literal kept apart from the pv_csVersion constants, so changing
        ' those constants does not change what is displayed.
        lblVersion.Text = "Ver 1.00.0000"
        lblCopyright.Text = "Copyright(C)1995-2007" & vbCrLf & _
                  "Hoshino Kyouzai Co., Ltd." & vbCrLf & _
                  "Allright reserved."
        lblName.Text = strctMySubject.sUserName
        lblHoujin.Text = strctMySubject.sCompanyName

        ' The notice is built from three paragraphs joined by two vbCrLf each, which leaves a
        ' blank line between them, and then goes into lblCoution as one text.
        sSentence_L = "本製品は著作権により保護されていますので、許諾契約の範囲外で製品のすべてまたは一部を他人に譲渡・販売・複製したり"
        sSentence_L &= "ネットワーク上でご使用になることはできません。"
        sSentence_L &= vbCrLf
        sSentence_L &= vbCrLf
        sSentence_L &= "本製品はテスト作成や教材研究等のための教師用ソフトであり、コンピュータ室などで生徒向けにはご利用になれません。"
        sSentence_L &= vbCrLf
        sSentence_L &= vbCrLf
        sSentence_L &= "その他、使用条件などについては、製品CD-ROMパッケージ裏面か、PDFマニュアル内のソフトウェア使用許諾契約をご覧ください。"
        sSentence_L &= ""

        lblCoution.Text = sSentence_L

        '----------------------------------------------<画面の設定

    End Sub

#End Region

End Class
