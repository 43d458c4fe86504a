''' <summary>
''' Thin wrapper over the WinMM PlaySound call; every call passes no module handle.
''' </summary>
Public Class WavePlayer

    ''' The flags that specify how to play the sound.
    Public Enum SoundFlags
        SND_SYNC = &H0
        SND_ASYNC = &H1
        SND_NODEFAULT = &H2
        SND_MEMORY = &H4
        SND_LOOP = &H8
        SND_NOSTOP = &H10
        SND_NOWAIT = &H2000
        SND_ALIAS = &H100000
        SND_ALIAS_ID = &H110000
        SND_FILENAME = &H20000
        ''' <summary>
        ''' Composite values: SND_RESOURCE is &amp;H40000 plus the SND_MEMORY bit &amp;H4, and
        ''' SND_ALIAS_ID is SND_ALIAS &amp;H100000 plus &amp;H10000.
        ''' </summary>
        SND_RESOURCE = &H40004
        SND_PURGE = &H40
    End Enum


    ''' The function plays a sound specified by the given file name,
    ''' resource, or system event.
    Private Declare Ansi Function PlaySound Lib "WinMM.dll" _
                   Alias "PlaySound" (ByVal fname As String, _
                                      ByVal fMod As Int32, _
                                      ByVal flag As Int32) As Int32

    ''' Play the specified file with the specified flags.
    ''' @param fName The wave file to play.
    Public Sub Play(ByVal fName As String, ByVal sndFlags As SoundFlags)
        PlaySound(fName, Nothing, CInt(sndFlags))
    End Sub

    ''' Play the specified file with the default flags.
    ''' @param fName The wave file to play.
    Public Sub Play(ByVal fName As String)
        ' SND_ASYNC returns at once while the sound keeps playing.
        PlaySound(fName, Nothing, SoundFlags.SND_ASYNC)
    End Sub

    ''' Stops playing any sound.
    Public Sub StopPlay()
        ' Stop playing any sound.
        PlaySound(Nothing, Nothing, SoundFlags.SND_PURGE)
    End Sub

End Class
