''' <summary>
''' Plays a sound file through PlaySound with the file-name and asynchronous flags, so the call
''' returns at once while the sound keeps playing.
''' </summary>
Public Class CardSelectSound
    Inherits SoundHelpers

    ''' <summary>
    ''' 一回だけ再生.
    ''' Owari_Playメソッドの定義
    ''' </summary>
    Public Sub Owari_Play(ByVal strFileName As String)
        PlaySound(strFileName, IntPtr.Zero, PlaySoundFlags.SND_FILENAME Or PlaySoundFlags.SND_ASYNC)
    End Sub
End Class
