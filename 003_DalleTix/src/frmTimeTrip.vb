'Trip On Time: TT = time in milliseconds, label
Public Class frmTimeTrip
    Inherits frmTrip

    Public Sub New()
        MyBase.New("Trip On Time", "TT", "mSec (1-65535)", 1, 65535)
    End Sub
End Class
