'Position Trip: TP = position, label
Public Class frmPosTrip
    Inherits frmTrip

    Public Sub New()
        MyBase.New("Position Trip", "TP", "Position", Integer.MinValue, Integer.MaxValue)
    End Sub
End Class
