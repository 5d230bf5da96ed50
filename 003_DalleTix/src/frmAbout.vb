''' <summary>
''' Help ▸ About: the program's name (by mode) and version.
''' </summary>
Public Class frmAbout
    Inherits Form

    Friend lblAbout As New Label With {.Bounds = New Rectangle(12, 12, 260, 48), .TextAlign = ContentAlignment.MiddleCenter}
    ''' <summary>
    ''' Clicking OK closes the dialog through its DialogResult, so no click handler is needed.
    ''' </summary>
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(104, 70, 75, 25)}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(284, 107)
        Controls.AddRange(New Control() {lblAbout, btnOK})
        ' With OK as AcceptButton, pressing Enter also closes the dialog.
        AcceptButton = btnOK
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' bStandAlone chooses which program name shows in both the title bar and the label.
        Dim strName As String = If(bStandAlone, "VALNOTRA Terminal", "Motion Control Interface")
        Text = "About " & strName
        ' The version comes from the assembly's own version.
        lblAbout.Text = strName & vbNewLine & "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
