' Enumerations for a song's playback state and its play mode.
Imports System.Xml.Serialization

Public Enum SongPlayState
    Empty = 0
    Playing = 1
    Paused = 2
    Ready = 3
End Enum
Public Enum PlayModeEnum
    Undefined = -1
    AutoPlay = 0
    PlayStop = 1
    PlayLoop = 2
End Enum
