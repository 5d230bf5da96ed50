'HMT Trip, on the hybrid (AS) status: TA = status flags (1-31), label
Public Class frmTripOnASStat
    Inherits frmTrip

    Public Sub New()
        MyBase.New("HMT Trip", "TA", "Status (1-31)", 1, 31)
    End Sub
End Class
