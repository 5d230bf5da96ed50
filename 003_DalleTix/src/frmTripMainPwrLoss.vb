'Trip No MnPwr, on the loss of main power: TM = label
Public Class frmTripMainPwrLoss
    Inherits frmTrip

    Public Sub New()
        MyBase.New("Trip On Main Power Loss", "TM", "")
    End Sub
End Class
