''' <summary>
''' Config. Input (drive types 1-4): the type and active level of inputs 1-4, IS = n, type, active.
''' </summary>
Public Class frmConfigInput
    Inherits IODialog

    Public Sub New()
        Text = "Configure Inputs"
        AddInputs()
    End Sub
End Class
