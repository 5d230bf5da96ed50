'Shell, finished in its own issue; frmDalleTix prints dgRamViewer
Public Class frmRamViewer
    Inherits Form
    Friend WithEvents dgRamViewer As DataGridView

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        dgRamViewer = New DataGridView With {.Dock = DockStyle.Fill}
        Controls.Add(dgRamViewer)
    End Sub
End Class
