''' <summary>
''' Config. Analog of the MAM panel (drive types 3 and 7): the analog input as frmConfigAnalog sets it.
''' </summary>
Public Class frmConfigMAMAnalog
    Inherits frmConfigAnalog

    Public Sub New()
        Text = "MAM Analog Input"
    End Sub
End Class
