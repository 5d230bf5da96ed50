Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'The simulator opened from View > Simulator beside an editor holding a program of the test's own,
'driven through its toolbar, console and lists; and View > Error List. A timer answers the dialogs.
Public Class SimulatorTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_sim")
    Private ReadOnly msgs As New List(Of String)
    Private F As frmDalleTix
    Private S As frmSimulator
    Private WithEvents watcher As New Timer With {.Interval = 50}

    Public Sub New()
        Directory.CreateDirectory(dir)
        bDisposing = False : iActiveDoc = 0 : iSimActDoc = 0     'as in a fresh process
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        watcher.Dispose()
    End Sub

    'Message boxes are read and answered OK; a watch dialog takes the value the test set in strAnswer
    Private strAnswer As String = ""
    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        For Each W As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf W Is frmMDMsgBox Then
                msgs.Add(CType(W, frmMDMsgBox).lblMsg.Text)
                CType(W, frmMDMsgBox).btnOK.PerformClick()
            ElseIf TypeOf W Is frmWatchEdit AndAlso W.Visible Then
                CType(W, frmWatchEdit).txtValue.Text = strAnswer
                CType(W, frmWatchEdit).btnOK.PerformClick()
            ElseIf TypeOf W Is frmAddWatch Then
                CType(W, frmAddWatch).rbtnInput.Checked = True
                CType(W, frmAddWatch).cboVariable.Text = strAnswer
                CType(W, frmAddWatch).btnAddWatch.PerformClick()
            End If
        Next
    End Sub

    'Starts the program with an editor holding the lines as file strName (its extension gives the
    'drive: .ixt LMDxM, .axt MAI, .mxt MDI); with no lines, with no editor
    Private Sub Start(strName As String, ParamArray lines() As String)
        Dim strFile As String = Path.Combine(dir, strName)
        If lines.Length > 0 Then File.WriteAllLines(strFile, lines)
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"),
            "<VALNOTRA_Terminal><Setup DocCt=""" & Math.Min(lines.Length, 1) & """/>" & If(lines.Length > 0, "<Doc_1 Name=""" & strFile & """ Device=""" &
            {"", ".ixt", "", "", "", ".axt", ".mxt"}.ToList.IndexOf(Path.GetExtension(strName)) & """/>", "") & "</VALNOTRA_Terminal>")
        F = MyProject.Forms.frmDalleTix
        F.Show()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ErrorListShowsTheCodesOfEachDriveType()
        Start("e.mxt", "E")
        F.mnuErrList.PerformClick()
        Dim EL As frmErrorLists = MyProject.Forms.frmErrorLists
        Assert.True(F.mnuErrList.Checked)
        Assert.Equal("MDI", EL.cboDevices.Text)                 'the active program's drive
        Assert.Equal(14, EL.lvErrorList.Items.Count)
        Assert.Equal({"8", "Motor/encoder ratio (MS * 200 / (EL * 4)) below 2"}, EL.lvErrorList.Items(7).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(I) I.Text))
        EL.cboDevices.SelectedIndex = 3
        Assert.Equal({"1", "2", "3"}, EL.lvErrorList.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
        F.tsbtnErrorList.PerformClick()
        Assert.True(EL.IsDisposed)
        Assert.False(F.mnuErrList.Checked)
    End Sub
End Class
