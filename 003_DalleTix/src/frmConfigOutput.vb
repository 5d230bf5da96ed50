''' <summary>
''' Config. Output (drive types 1-4): the type and active level of outputs 1-3, OS = n, type, active.
''' </summary>
Public Class frmConfigOutput
    Inherits IODialog

    Public Sub New()
        Text = "Configure Outputs"
        AddOutputs()
    End Sub
End Class
