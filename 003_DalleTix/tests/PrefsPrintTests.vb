Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'Preferences and printing from the menus of frmDalleTix; a timer answers the dialogs (Mono's file
'and print dialogs through their own fields). Printing needs CUPS with a cups-pdf default queue
'(stubs/pdfprinter.sh), which writes to ~/PDF.
Public Class PrefsPrintTests
    Implements IDisposable
    ''' <summary>
    ''' Each test deletes and re-creates this folder, so no prefs file from an earlier run can leak
    ''' in.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_prefs")
    Private ReadOnly answers As New Queue(Of String)     'frmMDMsgBox: Yes, No or Cancel
    ''' <summary>
    ''' These are the texts of the message boxes the watcher answered, in the order they were
    ''' answered.
    ''' </summary>
    Private ReadOnly msgs As New List(Of String)
    Private fill As Action(Of Form)                      'sets the next settings dialog before its OK
    Private strFileAnswer As String = ""                 'typed into the next file dialog
    Private F As frmDalleTix
    ''' <summary>
    ''' EditorView is shared, so the value it had at construction is restored in Dispose.
    ''' </summary>
    Private ReadOnly viewStart As EDITOR_WINDOW = EditorView
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so it answers dialogs only while their modal
    ''' loops or DoEvents pump messages.
    ''' </summary>
    Private WithEvents watcher As New Timer With {.Interval = 50}
    Private Const NP As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        ' Shared flags left by an earlier test are reset before the window starts.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        bDisposing = False : iActiveDoc = 0
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answers.Clear()
        ' The shared settings a test changes are put back, so the next test starts with the
        ' toolbar shown.
        bFactory = False : bHideToolBar = False : iVALNOTRATerm_Full_Name = 0 : EditorView = viewStart
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        watcher.Dispose()
    End Sub

    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        ' The open forms are copied to a list first, because answering a dialog closes it and
        ' would change Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If TypeOf f Is frmMDMsgBox Then
                Dim m As frmMDMsgBox = f
                msgs.Add(m.lblMsg.Text)
                ' An empty queue answers No, and No is the box's OK button.
                Select Case If(answers.Count > 0, answers.Dequeue(), "No")
                    Case "Yes" : m.btnYes.PerformClick()
                    Case "No" : m.btnOK.PerformClick()
                    Case "Cancel" : m.btnCancel.PerformClick()
                End Select
            ElseIf TypeOf f Is frmDalleTixSettings Or TypeOf f Is frmEditorSettings Then
                ' fill must be set before the menu click, and its typed parameter must match the
                ' settings form that opens.
                fill(f)
                CType(f.AcceptButton, Button).PerformClick()
            ElseIf f.GetType().Name = "DialogForm" Then
                ' Mono shows file and print dialogs in a form whose private owner field is the
                ' dialog object; only a file dialog gets strFileAnswer typed into its name box
                ' before the accept button is pressed.
                Dim dlg As Object = f.GetType().GetField("owner", NP).GetValue(f)
                If TypeOf dlg Is FileDialog Then GetType(FileDialog).GetField("fileNameComboBox", NP).GetValue(dlg).Text = strFileAnswer
                CType(f.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    'A menu item as a mouse click raises it (these handlers answer MouseUp)
    Private Sub Click(item As ToolStripItem)
        ' OnMouseUp is protected, so it is reached by reflection; invoking it dispatches to the
        ' item's own override, as a real click would.
        GetType(ToolStripItem).GetMethod("OnMouseUp", NP).Invoke(item, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    'Starts the main window with one program of the given lines reopened from the settings file
    Private Function Start(ParamArray lines() As String) As String
        Dim p1 = Path.Combine(dir, "p1.mxt")
        File.WriteAllLines(p1, lines)
        ' The settings file beside the assembly lists one document, p1, which the main window
        ' reopens when it is shown.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"),
                          "<VALNOTRA_Terminal><Setup DocCt=""1""/><Doc_1 Name=""" & p1 & """/></VALNOTRA_Terminal>")
        F = MyProject.Forms.frmDalleTix
        F.Show()
        ' DoEvents lets the window finish loading the document before the test goes on.
        Application.DoEvents()
        Return p1
    End Function

    <Fact>
    Public Sub PreferencesChangeTheWindowsAndLoadBringsSavedOnesBack()
        Dim p1 = Start("MA 100 ' go", "H")
        bFactory = True
        fill = Sub(d As frmDalleTixSettings)
                   d.ckbFullName.Checked = True : d.ckbHideToolBar.Checked = True
               End Sub
        Click(F.tsmGeneral)
        ' Full names put the whole path of p1 into NE(1).Text.
        Assert.Equal(p1, NE(1).Text)
        Assert.False(F.tsMDrivePgmmr.Visible)
        fill = Sub(d As frmEditorSettings)
                   d.View.BColor = Color.Yellow : d.nudSize.Value = 14
               End Sub
        Click(F.tsmEditor)
        With CTLe(1).rtbEditor
            Assert.Equal(14, .Font.Size)
            ' Colours are compared as ARGB values because Color equality also compares the name,
            ' which a colour read back from the control lacks.
            Assert.Equal(Color.Yellow.ToArgb, .BackColor.ToArgb)
            ' Applying the editor settings changes the font and colour without changing the text
            ' or marking it modified.
            Assert.Equal({"MA 100 ' go", "H", ""}, .Lines)
            Assert.False(.Modified)
        End With
        Dim strPrefs = Path.Combine(dir, "yellow.ltm")
        strFileAnswer = strPrefs
        ' saveprefsas asks for a file name, which the watcher types in from strFileAnswer.
        Click(F.saveprefsas)
        Assert.Contains("FontSize=14", File.ReadAllText(strPrefs))
        fill = Sub(d As frmEditorSettings)
                   d.View.BColor = Color.White : d.nudSize.Value = 8
               End Sub
        ActiveWindow.Type = 2       'as from a terminal window: the lines still go back into the editor
        Click(F.tsmEditor)
        Assert.Equal(8, CTLe(1).rtbEditor.Font.Size)
        Assert.Equal({"MA 100 ' go", "H", ""}, CTLe(1).rtbEditor.Lines)
        Assert.Equal(2, ActiveWindow.Type)
        ' Load first asks whether to save; No skips saving, and the file dialog takes the
        ' yellow.ltm path that is still set, so its settings replace the white size 8 ones.
        answers.Enqueue("No")
        Click(F.mnuLoadPrefs)
        Assert.Equal("Save Current Settings?", msgs.Single())
        ' Loading makes yellow.ltm the current settings file and reopens its single document with
        ' the saved size 14 and yellow background.
        Assert.Equal(strPrefs, strINI_FileName)
        Assert.Equal(1, iDoc_Ct)
        Assert.Equal(p1, NE(1).Text)
        Assert.Equal(14, CTLe(1).rtbEditor.Font.Size)
        Assert.Equal(Color.Yellow.ToArgb, CTLe(1).rtbEditor.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub LoadPreferencesCancelledKeepsTheWindowsAndYesSavesTheCurrentOnesFirst()
        Start("H")
        Dim frmOld = NE(1)
        ' Cancel at the save question stops the load, so the same editor form stays.
        answers.Enqueue("Cancel")
        Click(F.mnuLoadPrefs)
        Assert.Same(frmOld, NE(1))
        Dim strCurrent = strINI_FileName
        ' The current settings file is deleted so the asserts can show that Yes wrote it anew
        ' before loading it.
        File.Delete(strCurrent)
        strFileAnswer = strCurrent
        answers.Enqueue("Yes")
        Click(F.mnuLoadPrefs)
        Assert.Contains("p1.mxt", File.ReadAllText(strCurrent))
        ' The reload builds a new editor form that holds the same program.
        Assert.NotSame(frmOld, NE(1))
        Assert.Equal({"H", ""}, CTLe(1).rtbEditor.Lines)
    End Sub

    <Fact>
    Public Sub PrintWritesEveryLineOfTheProgramOverAsManyPages()
        ' 130 lines, each ending with a comment, need more than one page.
        Dim lines = Enumerable.Range(1, 130).Select(Function(i) "MA " & i * 100 & " ' move " & i).ToArray()
        Start(lines)
        Dim strOut = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Going one second back from now lets a PDF written within the same second still count as
        ' new.
        Dim dtStart = Date.Now.AddSeconds(-1)
        F.tsbtnPrint.PerformClick()
        Dim strText As String = ""
        ' The loop polls up to 120 times at half-second intervals, 60 seconds in all, because the
        ' print queue writes the PDF on its own.
        For i As Integer = 1 To 120
            Threading.Thread.Sleep(500)
            Dim strPdf = If(Directory.Exists(strOut), Directory.GetFiles(strOut, "*.pdf").Where(Function(p) File.GetLastWriteTime(p) > dtStart).FirstOrDefault(), Nothing)
            If strPdf Is Nothing Then Continue For
            ' For the "-" argument, pdftotext writes the text to standard output, which is read to
            ' the end before waiting for the process.
            Using P = Process.Start(New ProcessStartInfo("pdftotext", """" & strPdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                strText = P.StandardOutput.ReadToEnd()
                P.WaitForExit()
            End Using
            ' The file can be read while it is still being written, so the loop continues until
            ' the last line appears.
            If strText.Contains(lines.Last()) Then Exit For
        Next
        ' Split on line feeds and form feeds with empty parts dropped, the text must be exactly
        ' the program's lines in order.
        Assert.Equal(lines, strText.Split({vbLf, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries))
        ' pdftotext ends each page with a form feed, so a count of 2 to 10 shows that the lines
        ' spread over more than one page.
        Assert.InRange(strText.Count(Function(c) c = vbFormFeed), 2, 10)
    End Sub
End Class
