Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'The assistant panel and the shared machinery of its dialogs, driven from the program's start; a
'timer fills each dialog the panel opens and answers the message boxes
Public Class AssistantTests
    Implements IDisposable
    ''' <summary>
    ''' Each test's program files are written here; the constructor empties the folder first.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_assistant")
    ''' <summary>
    ''' The watcher hands each fill to a modal dialog that is open; a dialog that stays open after a
    ''' refused Set takes the next fill in the queue. Each fill is typed by its lambda, so a dialog
    ''' of another type makes the cast fail, and the catch closes that dialog.
    ''' </summary>
    Friend ReadOnly fills As New Queue(Of Action(Of Object))     'one per dialog shown, in turn
    ''' <summary>
    ''' The text of each message box the watcher answered, in order, along with the reports of
    ''' failed fills.
    ''' </summary>
    Friend ReadOnly msgs As New List(Of String)
    ''' <summary>
    ''' An empty queue, or any word but Yes, means the message box gets OK.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of String)                  'Yes for the next message boxes, then OK
    ''' <summary>
    ''' Set while a fill waits on the message loop, so the same dialog isn't handed a second fill
    ''' before the first one ends.
    ''' </summary>
    Private bFilling As Boolean
    Friend F As frmDalleTix
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, also inside a dialog's modal loop, which is
    ''' how it reaches dialogs that ShowDialog is still waiting on.
    ''' </summary>
    Private WithEvents watcher As New Timer With {.Interval = 50}

    Public Sub New()
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' These module-level values outlive one test in the same process, so each one is put back
        ' to its starting state.
        bDisposing = False : iActiveDoc = 0 : iActiveCom = 0 : ActiveWindow = New ACTIVEWIN : AssistantTypes = New ASSISTANT     'as in a fresh process
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If F IsNot Nothing AndAlso Not F.IsDisposed Then
            ' Marking each editor unchanged lets the main window close without unsaved edits
            ' holding it open.
            For i As Integer = 1 To iDoc_Ct : Doc_Win(i).Changed = False : CTLe(i).rtbEditor.Modified = False : Next
            F.Close()
        End If
        watcher.Dispose()
    End Sub

    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        For Each m As frmMDMsgBox In Application.OpenForms.OfType(Of frmMDMsgBox).ToList()
            msgs.Add(m.lblMsg.Text)
            ' Each open message box is answered on the same tick it is seen.
            If answers.Count > 0 AndAlso answers.Dequeue() = "Yes" Then m.btnYes.PerformClick() Else m.btnOK.PerformClick()
        Next
        If bFilling Then Exit Sub
        ' Only visible modal forms that are not message boxes get fills; with no fills left, the
        ' tick ends.
        For Each d As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not TypeOf x Is frmMDMsgBox).ToList()
            If fills.Count = 0 Then Exit Sub
            Dim Fill = fills.Dequeue()
            bFilling = True
            d.BeginInvoke(Sub()             'from the message loop, so that its message boxes get answered
                              Try
                                  Fill(d)
                              Catch ex As Exception     'a failed fill closes its dialog, so the test fails instead of waiting
                                  msgs.Add("Fill: " & ex.ToString) : d.Dispose()
                              End Try
                              bFilling = False
                          End Sub)
        Next
    End Sub

    'Starts the main window with one editor per program: its file name, drive type and lines
    Friend Sub Start(ParamArray progs()() As String)
        ' DocCt gives the number of Doc_n entries the program opens, counted from 1.
        Dim x = "<VALNOTRA_Terminal><Setup DocCt=""" & progs.Length & """/>"
        For i As Integer = 1 To progs.Length
            Dim strFile = Path.Combine(dir, progs(i - 1)(0))
            ' Item 0 is the file name, item 1 is the Device attribute, and the rest are the
            ' program's lines.
            File.WriteAllLines(strFile, progs(i - 1).Skip(2))
            ' The device text goes into the attribute unescaped, so a test can add a further
            ' attribute through an embedded quote.
            x &= "<Doc_" & i & " Name=""" & strFile & """ Device=""" & progs(i - 1)(1) & """/>"
        Next
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"), x & "</VALNOTRA_Terminal>")
        F = MyProject.Forms.frmDalleTix
        F.Show()
        Application.DoEvents()
    End Sub

    'Starts as Start does, then shows the assistant of the active program's drive type
    Friend Sub StartAssistant(ParamArray progs()() As String)
        Start(progs)
        F.mnuAssistant.PerformClick()
    End Sub

    Private Sub Activate(i As Integer)
        ' The Window menu's items are found by name, the editor's number as text.
        F.mnuWindow.DropDownItems(CStr(i)).PerformClick()
        Application.DoEvents()
    End Sub

    Friend Function Lines() As String()
        ' The lines of the active editor, with the empty last line an ending line break leaves.
        Return CTLe(iActiveDoc).rtbEditor.Lines
    End Function

    <Fact>
    Public Sub AssistantShowsThePanelOfTheDriveTypeHidesItAndAnotherTypeClosesItsForms()
        Start({"p1.mxt", "6", "H"}, {"p2.ixt", "7", "H"})
        Activate(1)
        F.mnuAssistant.PerformClick()
        Assert.True(F.pnlPgmmgAssistant.Visible)
        Assert.False(F.pnlConfigAssistant.Visible)
        Assert.True(F.gbProgram.Visible)
        Assert.False(F.gbVariables.Visible)
        Assert.Equal("Config. IO", F.btnConfigInputs.Text)
        ' Reading the default instance creates the form, so the assert below proves that switching
        ' the drive type disposes it.
        Dim D As Form = MyProject.Forms.frmGlobalUserVars
        Activate(2)
        Assert.False(F.pnlPgmmgAssistant.Visible)
        Assert.False(F.mnuAssistant.Checked)
        Assert.True(D.IsDisposed)
        F.mnuAssistant.PerformClick()
        Assert.True(F.pnlConfigAssistant.Visible)
        F.mnuAssistant.PerformClick()
        Assert.False(F.pnlConfigAssistant.Visible)
        Assert.False(F.mnuAssistant.Checked)
    End Sub

    <Fact>
    Public Sub EncoderButtonShowsAgainForADriveAfterOneWithoutAnEncoder()
        ' The doubled quotes close Device="1" and add LMD_Device="3" to the first editor only.
        Start({"p1.ixt", "1"" LMD_Device=""3", "H"}, {"p2.ixt", "1", "H"})      'an LMD type of the settings file
        Activate(1)
        F.mnuAssistant.PerformClick()
        Assert.False(F.btnEncoder.Visible)
        F.mnuAssistant.PerformClick()
        Activate(2)
        F.mnuAssistant.PerformClick()
        Assert.True(F.btnEncoder.Visible)
    End Sub

    <Fact>
    Public Sub StartProgrammingWritesPgAndLabelAndEndProgrammingEndAndReturnWriteTheirs()
        StartAssistant({"p1.mxt", "6", "VA GV = 1"})
        fills.Enqueue(Sub(d As frmStartPgmming)
                          d.txtLabel.Text = "main"
                          d.txtComment.Text = "main program"
                          d.btnSet.PerformClick()
                      End Sub)
        F.btnStartPgmming.PerformClick()
        Assert.Equal("End Programming", F.btnStartPgmming.Text)
        Assert.True(bPgmming(1))
        MakeLoad_Cmd("VA LV", "", True, False)
        F.btnReturn.PerformClick()
        F.btnStartPgmming.PerformClick()
        Assert.Equal("Start Programming", F.btnStartPgmming.Text)
        Assert.False(bPgmming(1))
        MakeLoad_Cmd("VA GW", "", True, False)
        F.btnEnd.PerformClick()
        ' The dialog writes the PG and LB lines, Return writes Rt, and a second press of the
        ' button writes the closing pg line.
        Assert.Equal({"VA GV = 1", "PG 100 'main program", "LB MAIN", "VA LV", "Rt", "pg 'End of Program", "VA GW", "e", ""}, Lines)
        With CTLe(1)
            Assert.Equal({"GV", "GW"}, .GlobalUV.Skip(1).Select(Function(u) u.UV_Name))
            Assert.Equal({"LV"}, .LocalUV.Skip(1).Select(Function(u) u.UV_Name))
            ' Labels hold their 1-based line number: LB MAIN is the third line.
            Assert.Equal("3", .ProgUV(1).UV_Value)
        End With
    End Sub

    <Fact>
    Public Sub StartProgrammingRefusesAUsedOrReservedLabelAndABadAddressAndCancelWritesNothing()
        StartAssistant({"p1.mxt", "6", "LB ONE"})
        Dim colours As New List(Of Color)
        ' "one" is already a label, whatever its case, "vm" is a reserved word, and "2x" starts
        ' with a digit, so each turns red as soon as it is typed and each Set is refused.
        For Each strTry As String In {"one", "vm", "2x"}
            Dim s = strTry
            fills.Enqueue(Sub(d As frmStartPgmming)
                              d.txtLabel.Text = s
                              colours.Add(d.txtLabel.ForeColor)
                              d.btnSet.PerformClick()
                          End Sub)
        Next
        ' A blank label with address 0 is the fourth refusal, and its message is the fourth entry
        ' in msgs.
        fills.Enqueue(Sub(d As frmStartPgmming)
                          d.txtLabel.Text = ""
                          d.txtAddress.Text = "0"
                          d.btnSet.PerformClick()
                      End Sub)
        ' After four refusals the same dialog is still open, so it takes this fill, and Cancel
        ' leaves the program as it was.
        fills.Enqueue(Sub(d As frmStartPgmming) d.btnCancel.PerformClick())
        F.btnStartPgmming.PerformClick()
        Assert.Equal({Color.Red, Color.Red, Color.Red}, colours)
        Assert.Equal(Enumerable.Repeat("One or more Values are Invalid!", 4), msgs)
        Assert.Equal({"LB ONE", ""}, Lines)
        Assert.Equal("Start Programming", F.btnStartPgmming.Text)
    End Sub

    <Fact>
    Public Sub UserVariablesRefusesAReservedWordAndSetWritesTheNewVariable()
        StartAssistant({"p1.mxt", "6", "VA GV = 1"})
        fills.Enqueue(Sub(d As frmGlobalUserVars)
                          Assert.Equal("GV", d.lvGlobalUV.Items(0).Text)
                          d.txtName.Text = "VM" : d.btnNew.PerformClick()
                          d.txtName.Text = "CNT" : d.txtValue.Text = "5" : d.txtComment.Text = "count"
                          ' New adds CNT with its value and comment; Set writes it to the program
                          ' as a VA line.
                          d.btnNew.PerformClick()
                          d.btnSet.PerformClick()
                      End Sub)
        F.btnUserVariables.PerformClick()
        Assert.Equal("Label exists as a RESERVED WORD. Choose another name!", msgs.Single)
        Assert.Equal({"VA GV = 1", "VA CNT = 5 'count", ""}, Lines)
        Assert.Equal("5", CTLe(1).strReadSet_Var(True, "cnt"))
        Assert.Equal(2, CTLe(1).iGlobalUV_Ct)
        fills.Enqueue(Sub(d As frmGlobalUserVars)
                          ' Yes answers the overwrite question for GV; Cancel then drops the new
                          ' 9, so GV keeps 1.
                          answers.Enqueue("Yes")
                          d.txtName.Text = "GV" : d.txtValue.Text = "9" : d.btnNew.PerformClick()   'overwritten, then cancelled
                          d.btnCancel.PerformClick()
                      End Sub)
        F.btnUserVariables.PerformClick()
        Assert.Equal("Label already exists. Overwrite?", msgs.Last)
        Assert.Equal("1", CTLe(1).strReadSet_Var(True, "gv"))
    End Sub

    <Fact>
    Public Sub MamPrintWritesThePrLineOfThePickedAndTypedVariables()
        StartAssistant({"p1.ixt", "7", "H"})
        fills.Enqueue(Sub(d As frmMAMPrint)
                          d.cboVariable.SelectedItem = "VM"
                          d.cboVariable.Text = "XY"
                          For Each k In {Keys.Y, Keys.Enter}
                              ' The key handler is private and takes the combo box as sender; Y
                              ' and then Enter go through it as typed keys would.
                              d.GetType().GetMethod("cboVariable_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, {d.cboVariable, New KeyEventArgs(k)})
                          Next
                          d.btnSet.PerformClick()
                      End Sub)
        F.btnMAM_Print.PerformClick()
        Assert.Equal({"H", "Pr VM, XY", ""}, Lines)
    End Sub

    <Fact>
    Public Sub EncoderAndMdiIoSettingsShowTheProgramsCurrentValues()
        ' PM = x leaves ckbPM unchecked, and the S1 line fills the first IO row.
        StartAssistant({"p1.mxt", "6", "EE = 1", "DB = 5", "SF = 20 'stall", "S1 = 16, 1, 1", "PM = x"})
        Dim shown As New List(Of Object)
        fills.Enqueue(Sub(d As frmEncoder)
                          shown.AddRange({d.ckbEncEnable.Checked, d.nudEncDeadBand.Value, d.nudStallFactor.Value, d.ckbPM.Checked})
                          d.btnCancel.PerformClick()
                      End Sub)
        fills.Enqueue(Sub(d As frmGlobalMDIIOSettings)
                          shown.AddRange({d.cboType1.Text, d.cboActive1.SelectedIndex, d.cboSrcSnk1.SelectedIndex, d.cboType2.Text})
                          d.btnCancel.PerformClick()
                      End Sub)
        ' Both fills are queued before either click, so each dialog, shown in turn, takes the one
        ' of its own type.
        F.btnEncoder.PerformClick()
        F.btnGlobal_IO.PerformClick()
        Assert.Equal({True, 5D, 20D, False, "USER OUTPUT", 1, 1, "USER INPUT"}, shown)
        Assert.True(F.Enabled)                          'after dialogs that dispose themselves
    End Sub

    <Fact>
    Public Sub FindLabelNamesTheTableAndPlaceOfEachKindOfName()
        Start({"p1.mxt", "6", "VA GV", "PG 100", "LB MAIN", "VA LV", "PG"})
        ' The fixed 6 matches p1.mxt's drive type.
        Dim L = Function(s As String, b As Boolean, UV() As USER_VAR, iDoc As Integer) wFindLabel(s, b, UV, 6, iDoc)
        Dim Own = {New USER_VAR, New USER_VAR("NEW")}
        ' Tables 1 to 3 are the global variables, the local variables and the labels, each
        ' searched without regard to case; table 4 is the drive type's own words.
        Assert.Equal(New FNDLBL With {.Table = 1, .TblLoc = 1}, L("gv", True, DummyUV, 1))
        Assert.Equal(New FNDLBL With {.Table = 2, .TblLoc = 1}, L("LV", True, DummyUV, 1))
        Assert.Equal(New FNDLBL With {.Table = 3, .TblLoc = 1}, L("MAIN", True, DummyUV, 1))
        Dim W = L("vm", True, DummyUV, 1)
        Assert.Equal(4, W.Table)
        Assert.Equal("VM", CTLe(1).DVFs(W.TblLoc).CODE)
        Assert.Equal(W, L("VM", True, DummyUV, 0))          'a terminal: the drive type's words
        ' The array passed in stands for the globals: NEW at index 1 is found at TblLoc 1, and
        ' index 0 is unused.
        Assert.Equal(New FNDLBL With {.Table = 1, .TblLoc = 1}, L("new", True, Own, 1))
        Assert.Equal(New FNDLBL, L("MAIN", False, Own, 1))
        ' A name found nowhere gives the empty FNDLBL, and reading it as a variable gives "Error".
        Assert.Equal(New FNDLBL, L("XYZ", True, DummyUV, 1))
        Assert.Equal("Error", CTLe(1).strReadSet_Var(True, "XYZ"))
        Assert.Equal("3", CTLe(1).strReadSet_Var(True, "main"))
    End Sub

    <Fact>
    Public Sub TestLabelTakesOnlyALetterThenLettersDigitsOrUnderscoreAndNoReservedWord()
        Start()
        Assert.True(bTestLabel("A_1"))
        Assert.False(bTestLabel("1A"))
        Assert.False(bTestLabel("A-1"))
        Assert.False(bTestLabel(""))
        Assert.False(bTestLabel("PR"))
    End Sub

    <Fact>
    Public Sub MakeLoadKeepsLabelLinesAndValuesAndAnEmptyProgramStartsAfresh()
        Start({"p1.mxt", "6", "LB TOP", "VM = 5000", "VI = VM", "S13 = 61, 1", "LB END"})
        Dim Ed = CTLe(1)
        ' The caret sits after "VM", so the inserted command splits the line there.
        Ed.rtbEditor.Select(Ed.rtbEditor.GetFirstCharIndexFromLine(1) + 2, 0)     'inside the second line
        MakeLoad_Cmd("H", "", True, False)
        Assert.Equal({"LB TOP", "VM", "H", " = 5000", "VI = VM", "S13 = 61, 1", "LB END", ""}, Ed.rtbEditor.Lines)
        Assert.Equal({"1", "7"}, {Ed.ProgUV(1).UV_Value, Ed.ProgUV(2).UV_Value})
        Assert.Equal({"5000", "1000", "61", "1"}, {Ed.strReadSet_Var(True, "VM"), Ed.strReadSet_Var(True, "VI"), Ed.mcRead_MCodeVar("S13").VAL, Ed.mcRead_MCodeVar("S13").VAL2})
        Ed.rtbEditor.Text = ""
        MakeLoad_Cmd("VA X", "", True, False)
        ' An empty program clears the labels and the tables, leaving only the new VA X as a
        ' global, with VM back at its 768000.
        Assert.Equal({0, 1, 0}, {Ed.iProgUV_Ct, Ed.iGlobalUV_Ct, UBound(Ed.ProgUV)})
        Assert.Equal("768000", Ed.strReadSet_Var(True, "VM"))
    End Sub
End Class
