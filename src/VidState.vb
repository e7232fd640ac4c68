''' <summary>
''' Three playback states a video reports: Stoped, Playing and Paused.
''' </summary>
Public Enum VidState
    Stoped
    Playing
    Paused
End Enum
