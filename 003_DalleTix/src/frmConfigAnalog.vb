''' <summary>
''' Config. Analog: the analog input 5, Volts (type 9, 5 or 10 V) or Current (10, 0-20 or 4-20 mA), set
''' by S5 = type, range on drive types 5 and 6 and by IS = 5, type, range on the others.
''' </summary>
Public Class frmConfigAnalog
    Inherits IODialog

    Public Sub New()
        Text = "Configure Analog Input"
        AddAnalog()
    End Sub
End Class
