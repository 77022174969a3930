''' <summary>
''' 効果音(WAVE ファイル)を再生する
''' </summary>
Public Class clsSound

    Private pv_oPlayer As System.Media.SoundPlayer

    Public Sub New()
        pv_oPlayer = New System.Media.SoundPlayer
    End Sub

    Public Sub PlaySoundFile(ByVal sFilePath As String)
        ' Play loads the file and plays it asynchronously, so this returns before the sound ends.
        pv_oPlayer.SoundLocation = sFilePath
        pv_oPlayer.Play()
    End Sub

End Class
