''' <summary>
''' 起動画面。frmMain の読み込み中に表示し、準備ができたら閉じる。
''' </summary>
Public Class frmStartUp

End Class
