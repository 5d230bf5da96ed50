'Trip On Capture: TC = label
Public Class frmCaptureTrip
    Inherits frmTrip

    Public Sub New()
        MyBase.New("Trip On Capture", "TC", "")
    End Sub
End Class
