''' <summary>
''' View ▸ Ram Viewer (factory): the memory of the active terminal's drive, 16 bytes a row, read through the
''' terminal with "RM &lt;address&gt;" (the drive answers the row's bytes in hex). While it is open the File menu
''' shows Print RamViewer and its preview, which print dgRamViewer (frmDalleTix.PrintDocument1).
''' </summary>
Public Class frmRamViewer
    Inherits Form
    Friend WithEvents dgRamViewer As DataGridView
    Private Const RAM_SIZE As Integer = 1024

    Public Sub New()
        InitializeComponent()
    End Sub

    'Dock Fill at 0,0: Mono's DrawToBitmap (the graphic print) clips to the grid's bounds
    Private Sub InitializeComponent()
        dgRamViewer = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToResizeRows = False, .RowHeadersVisible = False, .Font = New Font("Courier New", 9)}
        dgRamViewer.Columns.Add("Addr", "Addr")
        dgRamViewer.Columns(0).Width = 60
        For i As Integer = 0 To 15
            dgRamViewer.Columns.Add("B" & i, Hex(i).PadLeft(2, "0"c))
            dgRamViewer.Columns(i + 1).Width = 28
        Next
        Controls.Add(dgRamViewer)
        Text = "Ram Viewer"
        ShowInTaskbar = False
        ClientSize = New Size(530, 400)
    End Sub

    'Reads the memory row by row; a row the drive does not answer ends the reading with a message (and the viewer
    'when it is the first)
    Private Sub frmRamViewer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With frmDalleTix
            .tssRamViewerSep.Visible = True
            .mnuPrintRamVwrPreview.Visible = True
            .mnuPrintRamViewer.Visible = True
            Me.Left = .Left + (.Width - Me.Width) / 2
            Me.Top = .Top + (.Height - Me.Height) / 2
        End With
        Me.Show()
        For iAddr As Integer = 0 To RAM_SIZE - 1 Step 16
            Dim strBytes() As String = Split(strDrive_Answer("RM " & iAddr) & "", " ")
            If strBytes.Length <> 16 Then
                MDMsgBox("No answer from the drive for address " & Hex(iAddr).PadLeft(4, "0"c), MsgBoxStyle.Exclamation, "Ram Viewer", False, "")
                If iAddr = 0 Then BeginInvoke(New MethodInvoker(AddressOf Close)) 'nothing to show or print (once shown: Mono keeps a form closed in Load open)
                Exit For
            End If
            dgRamViewer.Rows.Add({CObj(Hex(iAddr).PadLeft(4, "0"c))}.Concat(strBytes).ToArray)
        Next
    End Sub

    Private Sub frmRamViewer_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        With frmDalleTix
            .tssRamViewerSep.Visible = False
            .mnuPrintRamVwrPreview.Visible = False
            .mnuPrintRamViewer.Visible = False
            .mnuRamViewer.Checked = False
        End With
    End Sub
End Class
