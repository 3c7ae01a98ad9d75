Imports System.Runtime.InteropServices 'Use this Name Space to access Unmanaged Methods
Imports System.Threading

Public Class SoundPlayer
    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" _
    (ByVal sound As String, ByVal moduleHandle As Int32, ByVal flags As Int32) As Int32

    Public Const PlayFlagSync As Integer = &H0
    Public Const PlayFlagAsync As Integer = &H1
    Public Const PlayFlagFileName As Integer = &H20000
    Public Const PlayFlagResource As Integer = &H40004

    ''' <summary>
    ''' playCount is the number of plays, and zero or less plays nothing. A type outside SoundKind
    ''' leaves only the folder path.
    ''' </summary>
    Public Sub PlayRepeatedSound(ByVal type As SoundKind, ByVal playCount As Integer)
        Dim strSoundFileLocation As String = Environ("windir") & "\\Media\\"

        Select Case type
            Case SoundKind.Notify
                strSoundFileLocation &= "Notify.wav"
            Case SoundKind.Exclamation
                strSoundFileLocation &= "Windows XP Exclamation.wav"
            Case SoundKind.Information
                strSoundFileLocation &= "windows xp information bar.wav"
            Case SoundKind.Ding
                strSoundFileLocation &= "ding.wav"
            Case SoundKind.Complete
                strSoundFileLocation &= "tada.wav"
        End Select

        For i As Integer = 0 To playCount - 1

            ' SND_FILENAME Or SND_ASYNC returns at once, so the one-second sleep spaces the plays.
            ' The caller blocks for about playCount seconds.
            PlaySound(strSoundFileLocation, 0, PlayFlagFileName Or PlayFlagAsync)
            Thread.Sleep(1000)

        Next

    End Sub

    Enum SoundKind
        Notify = 1
        Exclamation = 2
        Information = 3
        Ding = 4
        Complete = 5
    End Enum

End Class
