'Input Trip: TI = input, label (an input from 1 to 4)
Public Class frmInpTrip
    Inherits frmTrip

    Public Sub New()
        MyBase.New("Input Trip", "TI", "Input (1-4)", 1, 4)
    End Sub
End Class
