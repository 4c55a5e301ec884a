''' <summary>
''' Audio settings: quality, format and whether the video is kept. Form1 fills it from My.Settings
''' and saves it when it closes with OK.
''' </summary>
Public Class setup

End Class
