''' <summary>
''' Global I/O of drive types 1-4: inputs 1-4 (IS = n, type, active), the analog input (IS = 5, type,
''' range) and outputs 1-3 (OS = n, type, active), each with its comment.
''' </summary>
Public Class frmGlobalIOSettings
    Inherits IODialog

    Public Sub New()
        Text = "Global I/O Settings"
        bRowComments = True
        AddInputs()
        AddAnalog()
        AddOutputs()
    End Sub
End Class
