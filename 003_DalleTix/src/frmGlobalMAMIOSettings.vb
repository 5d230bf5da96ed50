''' <summary>
''' I/O of the MAM panel (drive types 3 and 7): the same points and commands (IS, OS) as frmGlobalIOSettings.
''' </summary>
Public Class frmGlobalMAMIOSettings
    Inherits frmGlobalIOSettings

    Public Sub New()
        Text = "MAM I/O Settings"
    End Sub
End Class
