Imports System.Runtime.InteropServices 'Use this Name Space to access Unmanaged Methods
Imports System.Threading

Public Class SoundPlayer
    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" _
    (ByVal p0 As String, ByVal p1 As Int32, ByVal p2 As Int32) As Int32

    Public Const PlayFlagSync As Integer = &H0
    Public Const PlayFlagAsync As Integer = &H1
    Public Const PlayFlagFileName As Integer = &H20000
    Public Const PlayFlagFileNameAlt As Integer = &H40004

    ''' <summary>
    ''' noflash is the number of plays, and zero or less plays nothing. A type outside SoundKind
    ''' leaves only the folder path.
    ''' </summary>
    Public Sub PlayRepeatedSound(ByVal type As SoundKind, ByVal noflash As Integer)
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

        For i As Integer = 0 To noflash - 1

            ' SND_FILENAME Or SND_ASYNC returns at once, so the one-second sleep spaces the plays.
            ' The caller blocks for about noflash seconds.
            PlaySound(strSoundFileLocation, 0, &H20000 Or &H1)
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
