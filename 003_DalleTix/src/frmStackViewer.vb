'Shell, finished in its own issue; frmSimulator fills lvStackViewer
Public Class frmStackViewer
    Inherits Form
    Friend WithEvents lvStackViewer As ListView

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        lvStackViewer = New ListView With {.Dock = DockStyle.Fill}
        Controls.Add(lvStackViewer)
    End Sub
End Class
