Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'Edit menu, find and replace, Window menu and Utilities, driven from the program's start
Public Class EditWindowTests
    Implements IDisposable
    ''' <summary>
    ''' A temp folder of its own, so these files never mix with those of the editor tests; the
    ''' constructor empties it before each test.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_editwin")
    ''' <summary>
    ''' One answer is taken per message box; anything other than "Yes", or an empty queue, clicks
    ''' OK.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of String)     'Yes or No for each message box
    ''' <summary>
    ''' Text of each message box in the order the timer met them, so msgs(1) is the second box
    ''' shown.
    ''' </summary>
    Private ReadOnly msgs As New List(Of String)
    Private F As frmDalleTix
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread whenever a message loop runs, including the
    ''' loop of a modal box, so it can answer boxes that block the click a test is making.
    ''' </summary>
    Private WithEvents watcher As New Timer With {.Interval = 50}

    Public Sub New()
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' Module-level state of the program lives on from test to test in one process.
        bDisposing = False : iActiveDoc = 0
        ' The find state is reset so that an earlier test's search neither feeds Find Next nor
        ' joins the list of earlier searches.
        iFindCt = 0 : iReplaceCt = 0 : strNewFind = "" : frmFind.strLastFind = "" : strFind = Nothing
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Every editor is marked unchanged first, so closing the main window raises no save
        ' question.
        If F IsNot Nothing AndAlso Not F.IsDisposed Then
            For i As Integer = 1 To iDoc_Ct : CTLe(i).rtbEditor.Modified = False : Next
            F.Close()
        End If
        watcher.Dispose()
    End Sub

    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        ' ToList takes a copy, because clicking a box closes it and changes Application.OpenForms
        ' during the loop.
        For Each m As frmMDMsgBox In Application.OpenForms.OfType(Of frmMDMsgBox).ToList()
            msgs.Add(m.lblMsg.Text)
            If answers.Count > 0 AndAlso answers.Dequeue() = "Yes" Then m.btnYes.PerformClick() Else m.btnOK.PerformClick()
        Next
    End Sub

    'Starts the main window with one editor per program, each given as its lines
    Private Sub Start(ParamArray progs()() As String)
        ' Settings XML: DocCt counts the programs, then one Doc_i element each names its file; two
        ' programs give DocCt="2", Doc_1 and Doc_2.
        Dim x = "<VALNOTRA_Terminal><Setup DocCt=""" & progs.Length & """/>"
        For i As Integer = 1 To progs.Length
            Dim strFile = Path.Combine(dir, "p" & i & ".mxt")
            File.WriteAllLines(strFile, progs(i - 1))
            x &= "<Doc_" & i & " Name=""" & strFile & """ Device=""6""/>"
        Next
        ' Written beside the program's assembly, where the main window reads it at its start; each
        ' test overwrites the last one's file.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"), x & "</VALNOTRA_Terminal>")
        ' The default instance, made anew once the previous test's window has been disposed.
        F = MyProject.Forms.frmDalleTix
        F.Show()
        ' Lets the window's load and first layout run before the test looks at the editors.
        Application.DoEvents()
    End Sub

    Private Function Ed() As RTBExVB.RichTextBoxEx
        ' Follows iActiveDoc, so it changes when the program switches the active program.
        Return CTLe(iActiveDoc).rtbEditor
    End Function

    'The Window menu items answer the mouse button's release
    Private Shared Sub MouseUp(item As ToolStripItem)
        ' OnMouseUp is not public, so it is reached by reflection, with a left button, one click,
        ' at 0,0.
        GetType(ToolStripItem).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Application.DoEvents()
    End Sub

    'Runs one user action and lets the message loop pass, as between two key presses
    Private Shared Sub Act(item As ToolStripItem)
        item.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub EditMenuToolbarAndContextMenuCutPasteDeleteUndoAndRedo()
        Start({"MA 100", "H"})
        Ed.Select(0, 2)
        Act(F.cut)                          'Ctrl+X
        Assert.Equal(" 100" & vbLf & "H" & vbLf, Ed.Text)
        ' Offset 5 is the start of the line "H", after " 100" and its line feed, so each paste
        ' puts "MA" before H.
        Ed.Select(5, 0)
        Act(F.tsbtnPaste)
        Act(F.mnuGen_Paste)
        Assert.Equal({" 100", "MAMAH", ""}, Ed.Lines)
        Act(F.selall)                       'Ctrl+A
        Act(F.tsbtnCopy)
        Act(F.mnuGen_Delete)
        Assert.Equal("", Ed.Text)
        Assert.Equal(" 100" & vbLf & "MAMAH" & vbLf, Clipboard.GetText)
        Act(F.undo)                         'Ctrl+Z: the text is back, with its colours
        Assert.Equal({" 100", "MAMAH", ""}, Ed.Lines)
        ' Offset 9 is the H of "MAMAH" (5 + 4).
        Ed.Select(9, 1)
        Assert.Equal(EditorView.RColor.ToArgb, Ed.SelectionColor.ToArgb)
        ' These two undos take back the two pastes, one at a time; redo then puts one back.
        Act(F.undo)
        Act(F.undo)
        Assert.Equal({" 100", "H", ""}, Ed.Lines)
        Act(F.redo)                         'Ctrl+Y
        Assert.Equal({" 100", "MAH", ""}, Ed.Lines)
        ' The " *" after the file name marks the program as changed.
        Assert.Equal("p1.mxt *", NE(1).Text)
    End Sub

    <Fact>
    Public Sub DelRemovesTheCharacterAfterTheCaretAndNothingAtTheEnd()
        Start({"SL 5"})
        Ed.Select(0, 0)
        Act(F.delete)                       'Del
        ' With the caret at 0, only the S goes.
        Assert.Equal("L 5" & vbLf, Ed.Text)
        ' At the end nothing follows the caret, so the text stays the same.
        Ed.Select(Ed.TextLength, 0)
        Act(F.delete)
        Assert.Equal("L 5" & vbLf, Ed.Text)
    End Sub

    Private Function Find(strMode As String) As frmFind
        If strMode = "replace" Then F.replace.PerformClick() Else F.find.PerformClick()
        ' Single throws if a find form from an earlier test were still open; EachTestAlone
        ' disposes those before each test.
        Return Application.OpenForms.OfType(Of frmFind).Single
    End Function

    <Fact>
    Public Sub FindSelectsWholeWordsAndReplaceAndReplaceAllChangeThem()
        Start({"MA 100", "MAX = 1", "ma 5", "MA 0"})
        Ed.Select(0, 0)
        Dim D = Find("replace")
        D.cboFind.Text = "MA"
        D.cboReplace.Text = "MR"
        D.btnFind.PerformClick()
        ' MA at offset 0 is a whole word; the MA inside MAX is not.
        Assert.Equal(0, Ed.SelectionStart)
        Assert.Equal(2, Ed.SelectionLength)
        D.btnReplace.PerformClick()         'replaces the match and selects the next whole word
        Assert.Equal("ma", Ed.SelectedText)
        ' The two answers go to the two boxes in the order they open; msgs(1) is the second box's
        ' text.
        answers.Enqueue("Yes") : answers.Enqueue("No")
        D.btnReplaceAll.PerformClick()      'goes on from there, then from the top
        Assert.Equal({"MR 100", "MAX = 1", "MR 5", "MR 0", ""}, Ed.Lines)
        Assert.Equal("Replaced 2 occurances of ""MR""." & vbCrLf & "Continue from begining?", msgs(1))
        ' Selects "100", which is not the text searched for.
        Ed.Select(3, 3)
        D.btnReplace.PerformClick()         'a selection that is not the text searched for stays
        Assert.Equal("MR 100", Ed.Lines(0))
    End Sub

    <Fact>
    Public Sub MatchCaseFindsOnlyTheSameCaseAndTheEndAsksToStartAgain()
        Start({"ma 1", "MA 2"})
        Ed.Select(0, 0)
        Dim D = Find("find")
        D.ckbMatchCase.Checked = True
        D.cboFind.Text = "MA"
        D.btnFind.PerformClick()
        ' With match case set, "ma" at 0 is passed over and MA is found at 5, after "ma 1" and its
        ' line feed.
        Assert.Equal(5, Ed.SelectionStart)
        answers.Enqueue("Yes")
        D.btnFind.PerformClick()
        Assert.Equal("At end of program, continue from begining?", msgs.Single)
        ' The queue is empty now, so any further box gets OK, and the selection stays on the only
        ' match at 5.
        D.btnFind.PerformClick()
        Assert.Equal(5, Ed.SelectionStart)
        D.btnCancel.PerformClick()
        Ed.Select(0, 0)
        ' Starting again from 0, Find Next keeps match case, so it again skips "ma" and lands on
        ' 5.
        F.findnext.PerformClick()           'Ctrl+N searches as the last search did
        Assert.Equal(5, Ed.SelectionStart)
    End Sub

    <Fact>
    Public Sub FindListsEarlierSearchesAndFindNextGoesOnOrAsksAtTheEnd()
        Start({"H 1", "E", "H 2"})
        Ed.Select(0, 0)
        Dim D = Find("find")
        ' After E is selected, the search for H goes on from there to "H 2".
        D.cboFind.Text = "E" : D.btnFind.PerformClick()
        D.cboFind.Text = "H" : D.btnFind.PerformClick()
        D.btnCancel.PerformClick()
        Ed.Select(0, 0)
        D = Find("find")
        ' The newest search comes first in the list.
        Assert.Equal({"H", "E"}, D.cboFind.Items.Cast(Of String))
        D.cboFind.SelectedIndex = 1 : D.btnFind.PerformClick()     'picked from the list, not typed
        ' "H 1" and its line feed take 4 characters, so E starts at 4.
        Assert.Equal(4, Ed.SelectionStart)
        D.btnCancel.PerformClick()
        answers.Enqueue("Yes")
        F.findnext.PerformClick()           'Ctrl+N: no "E" after the selected one, so it asks
        Assert.Single(msgs)
        Assert.Equal(4, Ed.SelectionStart)
    End Sub

    <Fact>
    Public Sub WindowMenuTilesCascadesAndBringsThePickedWindowForward()
        Start({"H"}, {"E"})
        MouseUp(F.mnuTileVert)
        Assert.Equal(NE(1).Top, NE(2).Top)
        ' Side by side: the second window's left edge lies one width from the first's.
        Assert.Equal(NE(1).Width, Math.Abs(NE(2).Left - NE(1).Left))
        MouseUp(F.mnuTileHoriz)
        Assert.Equal(NE(1).Left, NE(2).Left)
        ' One above the other: the second window's top lies one height from the first's.
        Assert.Equal(NE(1).Height, Math.Abs(NE(2).Top - NE(1).Top))
        MouseUp(F.mnuCascade)
        Assert.NotEqual(NE(1).Top, NE(2).Top)
        ' The item is looked up by its Name key, the number of the window.
        F.mnuWindow.DropDownItems("1").PerformClick()
        Application.DoEvents()
        Assert.Same(NE(1), F.ActiveMdiChild)
        Assert.Equal(1, iActiveDoc)
        F.mnuWindow.DropDownItems("2").PerformClick()
        Application.DoEvents()
        Assert.Same(NE(2), F.ActiveMdiChild)
        CTLe(1).rtbEditor.Focus()            'a click into the other program makes it the one edited
        Application.DoEvents()
        Assert.Equal(1, iActiveDoc)
    End Sub

    <Fact>
    Public Sub UtilitiesStartTheProgramInTheSiblingFolderAndCANopenStaysOff()
        'A script stands in for the program beside the test build (build/tests/LMDxP, where the
        'LMDxP tests keep a copy of it, set aside meanwhile); Mono runs what the path names
        Dim strExe = Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "..", "LMDxP", "LexiumMDriveLMDxP.exe")
        ' The script writes this file, the proof that it ran.
        Dim strRan = Path.Combine(dir, "ran")
        Directory.CreateDirectory(Path.GetDirectoryName(strExe))
        ' A file already there is set aside in the test folder and put back by Finally.
        If File.Exists(strExe) Then File.Move(strExe, Path.Combine(dir, "kept.exe"))
        Try
            ' A shell script; the marker path is in single quotes, so the shell takes it as one
            ' word.
            File.WriteAllText(strExe, "#!/bin/sh" & vbLf & "echo ran > '" & strRan & "'" & vbLf)
            ' Waits for chmod, so the script is executable before the menu starts it.
            Process.Start("chmod", "+x " & strExe).WaitForExit()
            Start()
            Assert.True(F.mnuUtilities.Available)
            Assert.False(F.mnuCANopen.Enabled)
            F.mnuPulseAndDir.PerformClick()
            ' The started process runs beside the test, so the marker is polled up to 50 times,
            ' 100 ms apart: about 5 seconds.
            For i As Integer = 1 To 50
                If File.Exists(strRan) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(File.Exists(strRan))
        Finally
            ' The script is removed before any kept file takes its place.
            File.Delete(strExe)
            If File.Exists(Path.Combine(dir, "kept.exe")) Then File.Move(Path.Combine(dir, "kept.exe"), strExe)
        End Try
    End Sub
End Class
