''' <summary>
''' The simulator's call stack (its toolbar's Stack Viewer): a row per level with the line a call (CL,
''' a trip, an error jump) returns to, the current level marked, and in factory mode what a hold (H)
''' at that level waits for. frmSimulator.Refresh_StackViewer fills lvStackViewer.
''' </summary>
Public Class frmStackViewer
    Inherits Form
    Friend WithEvents lvStackViewer As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .SmallImageList = New ImageList}

    Public Sub New()
        Text = "Stack Viewer"
        ShowInTaskbar = False : MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(170, 220)
        MdiParent = frmDalleTix
        lvStackViewer.SmallImageList.Images.Add(New Bitmap(16, 16))     'the current level's marker: a blank placeholder
        lvStackViewer.Columns.Add("", 22)
        lvStackViewer.Columns.Add("Line", 60)
        lvStackViewer.Columns.Add("Level", 50)
        If bFactory Then lvStackViewer.Columns.Add("Hold", 40) : ClientSize = New Size(210, 220)
        Controls.Add(lvStackViewer)
    End Sub

    'Opens beside the simulator, showing its stack as it is
    Private Sub frmStackViewer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        bStackViewer = True
        StartPosition = FormStartPosition.Manual
        Location = New Point(Math.Max(0, frmSimulator.Left - Width), frmSimulator.Top)
        frmSimulator.Refresh_StackViewer()
    End Sub

    Private Sub frmStackViewer_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        bStackViewer = False
    End Sub
End Class
