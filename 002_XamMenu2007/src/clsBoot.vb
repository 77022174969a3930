' Runs the menu form as a single instance. It opens a named mutex, prefixed "Global\" on NT 5 or
' later so the name spans user sessions, then tries to take it without waiting. Only when it gets
' the mutex does it run frmMenu; failing to open or take the mutex shows an error and exits.
Option Strict On
Option Explicit On

Imports System.Threading

Public Class clsBoot

    Private Shared mutexObject As Mutex

    ''' <summary>
    ''' アプリケーションのエントリーポイントです。
    ''' </summary>
    <STAThread()> _
    Public Shared Sub main()
        Dim cmdArgs() As String

        cmdArgs = System.Environment.GetCommandLineArgs()

        Dim os As OperatingSystem
        Dim MutexName As String = "Xam2007Menu"
        os = System.Environment.OSVersion

        Try
            If os.Platform = PlatformID.Win32NT And os.Version.Major >= 5 Then
                'NT 5.0以降(2000 / XP / Vista)
                MutexName = "Global\" & MutexName
            End If
            mutexObject = New Mutex(False, MutexName)
        Catch ex As ApplicationException
            MsgBox("Xam2007起動メニューは２つ同時には起動できません。", MsgBoxStyle.Critical, "エラー")
            Exit Sub
        Catch ex As UnauthorizedAccessException
            ' A copy in another user's session holds the machine-wide mutex.
            MsgBox("Xam2007起動メニューは２つ同時には起動できません。", MsgBoxStyle.Critical, "エラー")
            Exit Sub
        End Try

        ' A timeout of 0 returns False at once if another process holds the mutex.
        If mutexObject.WaitOne(0, False) Then
            'Mutexを取得できた場合の処理
            Dim objfrmMenu As New frmMenu
            ' Index 0 is the executable path, so an upper bound of 1 means exactly one user
            ' argument; "menu.exe X" puts "X" in Tag.
            If (1 = cmdArgs.GetUpperBound(0)) Then
                objfrmMenu.Tag = Trim(cmdArgs(UBound(cmdArgs)))
            End If
            objfrmMenu.Visible = False
            System.Windows.Forms.Application.Run(objfrmMenu)

            ' Run returns only when the form closes, so the mutex is held for the whole session.
            mutexObject.ReleaseMutex()
        Else
            'Mutexが取得できない場合の処理
            MsgBox("Xam2007起動メニューは２つ同時には起動できません。", MsgBoxStyle.Critical, "エラー")
            Return
        End If

        ' The Else branch returns early, so Close is reached only after a successful run.
        mutexObject.Close()
    End Sub

End Class
