Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'The simulator opened from View > Simulator beside an editor holding a program of the test's own,
'driven through its toolbar, console and lists; and View > Error List. A timer answers the dialogs.
Public Class SimulatorTests
    Implements IDisposable
    ''' <summary>
    ''' Files written here stay between tests, and Start overwrites the ones it uses.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dalletix_sim")
    ''' <summary>
    ''' These are the texts of the message boxes the watcher answered.
    ''' </summary>
    Private ReadOnly msgs As New List(Of String)
    Private F As frmDalleTix
    Private S As frmSimulator
    Private WithEvents watcher As New Timer With {.Interval = 50}

    Public Sub New()
        Directory.CreateDirectory(dir)
        bDisposing = False : iActiveDoc = 0 : iSimActDoc = 0 : iActiveCom = 0 : ActiveWindow = New ACTIVEWIN      'as in a fresh process
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        watcher.Dispose()
        ' TerminalTests.StopDrive runs after every test here, whether or not that test started the
        ' drive.
        TerminalTests.StopDrive()
    End Sub

    'Message boxes are read and answered OK; a watch dialog takes the value the test set in strAnswer
    Private strAnswer As String = ""
    ''' <summary>
    ''' Unlike a watch edit, a message box is answered without waiting for it to be shown;
    ''' frmAddWatch is set to an input named by strAnswer and then added.
    ''' </summary>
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

    Private bDrive As Boolean           'a terminal on the stand-in drive (TerminalTests.StartDrive) opens first

    'Starts the program with an editor holding the lines as file strName (its extension gives the
    'drive: .ixt LMDxM, .axt MAI, .mxt MDI); with no lines, with no editor
    Private Sub Start(strName As String, ParamArray lines() As String)
        Dim strFile As String = Path.Combine(dir, strName)
        ' With no lines, no program file is written and the settings file lists no document.
        If lines.Length > 0 Then File.WriteAllLines(strFile, lines)
        ' CInt(True) is -1 in VB, so -CInt(bDrive) gives a CommCt of 1 with the drive and 0
        ' without; Math.Min makes DocCt 1 or 0; Device is the extension's index in the list (.ixt
        ' 1, .axt 5, .mxt 6), so j1.ixt opens with Device="1".
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"),
            "<VALNOTRA_Terminal><Setup CommCt=""" & -CInt(bDrive) & """ DocCt=""" & Math.Min(lines.Length, 1) & """/><Comm_1 Port=""7""/>" & If(lines.Length > 0, "<Doc_1 Name=""" & strFile & """ Device=""" &
            {"", ".ixt", "", "", "", ".axt", ".mxt"}.ToList.IndexOf(Path.GetExtension(strName)) & """/>", "") & "</VALNOTRA_Terminal>")
        F = MyProject.Forms.frmDalleTix
        F.Show()
        Application.DoEvents()
    End Sub

    'Opens View > Simulator (on the active program) and picks the start label
    Private Sub Open(Optional iLabel As Integer = 0)
        Application.DoEvents()
        F.mnuSimulator.PerformClick()
        S = MyProject.Forms.frmSimulator
        ' Index 0 is the prompt item "start at label...", so label 1 is the program's first label.
        S.tscboSelectProgram.SelectedIndex = iLabel
    End Sub

    'Pumps the program's messages until bDone holds (at most 60 s)
    Private Sub WaitFor(bDone As Func(Of Boolean))
        Dim t As Date = Now.AddSeconds(60)
        ' The 5 ms sleep between pumps keeps the loop from spinning; bDone is checked once more
        ' after the loop, so a timeout fails the test.
        Do Until bDone() OrElse Now > t
            Application.DoEvents() : Threading.Thread.Sleep(5)
        Loop
        Assert.True(bDone(), "timed out")
    End Sub

    'Raises a control's On<Event> as the mouse or the keyboard would
    Private Shared Sub Raise(target As Object, strOn As String, e As EventArgs)
        ' The method is looked up by the exact runtime type of e, so e must be of the type the On
        ' method declares or the lookup finds nothing.
        target.GetType().GetMethod(strOn, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    'Types into the simulator's console
    Private Sub Keys(strText As String)
        For Each c As Char In strText
            ' Each character goes in as one key press; a vbCr ends a console line and runs it.
            Raise(S.txtPrintConsole, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    'The editor's marks on line i (from 1): its background and, as Mono draws no background, its style
    Private Function Marks(i As Integer) As String
        With CTLe(1).rtbEditor
            ' Line i counts from 1 while GetFirstCharIndexFromLine counts from 0; one character is
            ' selected to read its marks, which moves the editor's selection.
            .Select(.GetFirstCharIndexFromLine(i - 1), 1)
            Dim iBack As Integer = .SelectionBackColor.ToArgb
            ' First throws if the background is none of White, Yellow and LightCoral, so an
            ' unexpected mark fails the test.
            Return {Color.White, Color.Yellow, Color.LightCoral}.First(Function(C) C.ToArgb = iBack).Name & " " & .SelectionFont.Style.ToString
        End With
    End Function

    <Fact>
    Public Sub OpensBesideTheEditorListsTheLabelsAndDoneClearsItsMarks()
        ' With no lines there is no editor, so the simulator refuses to open and shows one
        ' message.
        Start("none")
        F.mnuSimulator.PerformClick()
        Assert.Equal({"Active window is not an Editor"}, msgs)
        Assert.False(F.mnuSimulator.Checked)
        F.Close()
        Start("j1.ixt", "LB START ' begin", "VA N = 1", "LB AGAIN", "IC N", "E", "")
        CTLe(1).rtbEditor.Select(CTLe(1).rtbEditor.TextLength, 0)
        CTLe(1).rtbEditor.SelectedText = "LB TYPED" & vbLf       'labels follow the text as it is typed
        Open()
        Assert.True(F.mnuSimulator.Checked)
        Assert.Equal(NE(1).Right, S.Left)
        Assert.Equal(NE(1).Top, S.Top)
        ' Each label is listed with its comment's text, and TYPED is included from the line just
        ' typed.
        Assert.Equal({"start at label...", "START begin", "AGAIN", "TYPED"}, S.tscboSelectProgram.Items.Cast(Of String))
        S.tscboSelectProgram.SelectedIndex = 2
        ' Picking AGAIN marks its line, the third, yellow and bold.
        Assert.Equal("Yellow Bold", Marks(3))
        CTLe(1).rtbEditor.Select(CTLe(1).rtbEditor.GetFirstCharIndexFromLine(3), 0)
        Raise(CTLe(1).rtbEditor, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
        Assert.True(CTLe(1).toggleBP.Enabled)
        F.mnuGeneral.Items("toggleBP").PerformClick()               'from the editor's right-click menu
        Assert.Equal("LightCoral Underline", Marks(4))
        ' Done closes the simulator, unchecks its menu item, disables the breakpoint item and
        ' clears both marks.
        S.btnDone.PerformClick()
        Assert.True(S.IsDisposed)
        Assert.False(F.mnuSimulator.Checked)
        Assert.False(CTLe(1).toggleBP.Enabled)
        Assert.Equal({"White Regular", "White Regular"}, {Marks(3), Marks(4)})
        Assert.Equal("j1.ixt *", NE(1).Text)                    'changed by the typed line only
        Open()                                                      'its breakpoints come back with it
        Assert.Equal("LightCoral Underline", Marks(4))
    End Sub

    <Fact>
    Public Sub RunExecutesTheProgramFromTheChosenLabelAndTheConsoleAnswersAndCommands()
        Start("j2.ixt", "' counts, calls and prints", "LB START", "VA N = 0", "VA X = 0", "VA R = SQ 16 + 1", "OE ERRH", "LB LOOP", "IC N",
              "BR LOOP, N < 3", "CL SHOW", "VA Q = 7 / 0", "PR ""N="", N, "" R="", R", "IV X", "H 1500", "PR ""X="", X", "E", "PR ""not run""",
              "LB SHOW", "PR ""N is "";", "PR N", "RT", "LB ERRH", "PR ""error "", ER", "RT", "")
        ' Label 1 is START, and ERRH is set as the error handler before the loop.
        Open(1)
        S.tsbtnRun.PerformClick()
        WaitFor(Function() bInputPending)
        Keys("42" & vbCr)
        WaitFor(Function() CTLe(1).bPgmStopped)
        ' In this trace, the loop raises N to 3; SHOW prints "N is " and its ";" keeps the line
        ' open for the 3; 7 / 0 jumps to ERRH, which prints error 2 and returns to the next line;
        ' R is SQ 16 + 1 = 5; and IV X takes the typed 42.
        Assert.Equal("N is 3" & vbCrLf & "error 2" & vbCrLf & "N=3 R=5" & vbCrLf & "X=42" & vbCrLf, S.txtPrintConsole.Text)
        Keys("X = X + R" & vbCr & "PR ""X="", X" & vbCr)              'immediate commands
        ' X = X + R gives 42 + 5 = 47.
        Assert.EndsWith("X=47" & vbCrLf, S.txtPrintConsole.Text)
        S.tsbtnRun.PerformClick()
        ' Paused right after Run, the current line stays put through 300 ms of pumping, and one
        ' step moves it on by exactly one line.
        S.tsbtnPause.PerformClick()
        Dim iLine As Integer = CTLe(1).iPgmCurLine
        Threading.Thread.Sleep(300) : Application.DoEvents()
        Assert.Equal(iLine, CTLe(1).iPgmCurLine)
        S.tsbtnStepInto.PerformClick()
        Assert.Equal(iLine + 1, CTLe(1).iPgmCurLine)
        S.tsbtnStop.PerformClick()
        ' Stop leaves the program stopped and not running, so the next Run starts it again from
        ' the label.
        Assert.True(CTLe(1).bPgmStopped)
        Assert.False(CTLe(1).bPgmRunning)
        S.tsbtnRun.PerformClick()
        WaitFor(Function() bInputPending)
        Keys("-" & vbCr)                                        'no number: 0
        WaitFor(Function() CTLe(1).bPgmStopped)
        Assert.EndsWith("X=0" & vbCrLf, S.txtPrintConsole.Text)
    End Sub

    <Fact>
    Public Sub MovesArePlayedIntoPositionVelocityAndTheGraphOfEachType()
        Start("j2m.ixt", "LB GO", "MR 1500", "H", "MA 1000", "H", "E", "LB SLEW", "SL 20000, 1", "LB RAMP", "BR RAMP, VC", "SL 0", "H", "E", "LB THERE", "MA 1000", "H", "E", "")
        Open()
        ' Pts gathers the points of every series, taking X values when i is 0 and the first Y
        ' values otherwise.
        Dim Pts = Function(i As Integer) S.Chart1.Series.Cast(Of DataVisualization.Charting.Series).SelectMany(Function(Sr) Sr.Points).Select(Function(P) If(i = 0, P.XValue, P.YValues(0))).ToList
        Dim dMax() As Double = {0, 1500, 20000, 1000}           'the graph's largest X (position), Y (velocity), Y (position)
        For iGraph As Integer = 1 To 3                          'velocity against position, against time, position against time
            S.cboGraphType.SelectedIndex = iGraph
            Assert.True(S.pnlGraph.Visible)
            ' By index, the labels are 1 GO, 2 SLEW and 4 THERE; RAMP, at index 3, is reached by
            ' falling through from SLEW.
            S.tscboSelectProgram.SelectedIndex = {0, 1, 2, 4}(iGraph)
            S.tsbtnRun.PerformClick()
            WaitFor(Function() CTLe(1).bPgmStopped)
            ' Graph 1 takes the largest X, the 1500 of MR 1500; graph 2 takes the largest
            ' velocity, 20000 from SL 20000; graph 3 takes the largest position, 1000 from MA
            ' 1000.
            Assert.Equal(dMax(iGraph), Pts(If(iGraph = 1, 0, 1)).Max)
            Assert.Equal("0", S.txtVelocity.Text)
            If iGraph <> 2 Then Assert.Equal("1000", CTLe(1).strReadSet_Var(True, "p")) 'an absolute move goes to its target
        Next
        ' The last run, THERE, ends its position graph at 1000, and the position box shows the
        ' same value.
        Assert.Equal(1000.0, Pts(1).Last)
        Assert.Equal("1000", S.txtPosition.Text)
    End Sub

    <Fact>
    Public Sub InputsOutputsTripsAndHomingFollowTheBoxes()
        Start("j2io.ixt", "LB START", "IS = 2, 0, 1", "O1 = 1", "TI = 2, ITRIP", "TE = 1", "LB WAIT", "BR WAIT", "LB ITRIP",
              "PR ""I2="", I2, "" IN="", IN, "" I5="", I5", "TT = 100, TTRIP", "TE = 8", "H 1000", "E", "LB TTRIP", "PR ""time""", "RT",
              "LB HOME", "IS = 1, 1, 1", "IS = 3, 3, 1", "HM 1", "LB HOMING", "BR HOMING", "")
        Open(1)
        S.tsbtnRun.PerformClick()
        WaitFor(Function() CTLe(1).iPgmCurLine = 7)
        Assert.Equal(CheckState.Indeterminate, S.ckbO1.CheckState)     'an output that is on
        Assert.Equal("I2: USER INPUT, High", S.ckbI2.Text)
        S.nudAnalogIn.Value = 2.5D                              'volts: counts of 4095 at 5 V
        Raise(S.ckbI2, "OnClick", EventArgs.Empty)                                  'the input trip
        WaitFor(Function() CTLe(1).bPgmStopped)
        ' I2 is 1 and IN is 2 with only input 2 on; 2.5 V gives 2.5 / 5 * 4095 = 2047.5, which
        ' reads as 2048; TE = 8 then lets the timer trip print time before E.
        Assert.Equal("I2=1 IN=2 I5=2048" & vbCrLf & "time" & vbCrLf, S.txtPrintConsole.Text)
        ' Index 5 is HOME, which makes input 1 HOME and input 3 type 3 before HM 1.
        S.tscboSelectProgram.SelectedIndex = 5
        S.tsbtnRun.PerformClick()
        WaitFor(Function() iHoming_Status = 1 AndAlso lCurVel < 0) 'towards the home switch at VM
        Raise(S.ckbI3, "OnClick", EventArgs.Empty)                                  'a limit first: turned round
        Assert.Equal(&H91, iHoming_Status)
        Raise(S.ckbI3, "OnClick", EventArgs.Empty)
        Raise(S.ckbI1, "OnClick", EventArgs.Empty)                                  'found: back at VI
        Assert.Equal(&H92, iHoming_Status)                      'the limit's flags kept
        WaitFor(Function() lCurVel > 0)
        Raise(S.ckbI1, "OnClick", EventArgs.Empty)                                  'left again: home
        Assert.Equal(0, iHoming_Status)
        Assert.Equal("0", CTLe(1).strReadSet_Var(True, "v"))
        ' P is read once the status is 0, and it must not move over the next half second.
        Dim strP = CTLe(1).strReadSet_Var(True, "p"), tHomed = Now.AddMilliseconds(500)
        WaitFor(Function() Now > tHomed)
        Assert.Equal(strP, CTLe(1).strReadSet_Var(True, "p"))  'homed: P stays put
        S.tsbtnStop.PerformClick()
        Keys("IS = 5, 3" & vbCr)                                'the analog input takes 9 or 10 only
        Assert.EndsWith("Trying to set Analog In to Illegal Type", S.txtErrorMsg.Text)
    End Sub

    <Fact>
    Public Sub BreakpointsWatchesStackAndErrorLogFollowTheRun()
        Start("j3.ixt", "LB START", "VA N = 0", "CL SUB", "N = N + 1", "E", "LB SUB", "IC N", "Q = 1", "RT", "")
        Open(1)
        Dim Ed As RTBExVB.RichTextBoxEx = CTLe(1).rtbEditor
        Ed.Select(Ed.GetFirstCharIndexFromLine(6), 0)
        Assert.True(CTLe(1).toggleBP.Enabled)
        CTLe(1).toggleBP.PerformClick()                         'the editor's right-click item
        S.tsbtnRun.PerformClick()
        WaitFor(Function() CTLe(1).bPgmPaused)
        Assert.Equal(7, CTLe(1).iPgmCurLine)                    'stopped before the breakpoint's line
        Ed.Select(Ed.GetFirstCharIndexFromLine(1) + 3, 1)
        S.tsbtnAddWatch.PerformClick()                          'the selected name
        strAnswer = "I1"
        S.addwatch.PerformClick()                               'a name picked in frmAddWatch
        Dim Watches = Function() S.lvWatchList.Items.Cast(Of ListViewItem).Select(Function(I) I.Text & "=" & I.SubItems(1).Text)
        ' The watch taken from the selection comes first, then I1 from frmAddWatch.
        Assert.Equal({"N=0", "I1=0"}, Watches())
        S.tsbtnStackViewer.PerformClick()
        Assert.Equal({"3/0", "0/1"}, MyProject.Forms.frmStackViewer.lvStackViewer.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text & "/" & I.SubItems(2).Text))
        S.lvWatchList.Items(0).Selected = True
        strAnswer = "5"
        Raise(S.lvWatchList, "OnDoubleClick", EventArgs.Empty)  'frmWatchEdit: the value goes into the program
        Assert.Equal("5", CTLe(1).strReadSet_Var(True, "N"))
        S.lvWatchList.Items(0).Selected = False : S.lvWatchList.Items(1).Selected = True
        Raise(S.lvWatchList, "OnAfterLabelEdit", New LabelEditEventArgs(1, "I2"))  'renamed in the list
        S.lvWatchList.Items(1).Text = "I2"
        ' WatchList counts from 1, hence Skip(1); the renamed watch appears there as I2.
        Assert.Equal({"N", "I2"}, Doc_Win(1).WatchList.Skip(1).Select(Function(W) W.Name))
        ' delwatch removes the selected I2, leaving only N.
        S.delwatch.PerformClick()
        S.tsbtnRun.PerformClick()
        WaitFor(Function() CTLe(1).bPgmStopped)
        Assert.Equal({"N=7"}, Watches())
        S.tsbtnErrorLog.PerformClick()
        Assert.Equal("00008: [1] - Unknown Label or User Variable" & vbCrLf, S.txtPrintConsole.Text)
        Assert.True(S.Enabled)
    End Sub

    <Fact>
    Public Sub AProgramsErrorsAreShownLoggedAndSetER()
        Start("j4.ixt", "LB START", "Q = 5", "V = 5", "= 5", "TE = 1", "ER = 99", "SL -3000000", "ER = 0", "E", "")
        Open(1)
        ' The first step runs LB START with no error; each later step is checked against one
        ' expected message.
        S.tsbtnStepInto.PerformClick()
        For Each strMsg As String In {"", "00002: [1] - Unknown Label or User Variable", "00003: [3] - Variable or Flag is Read Only",
                                      "00004: [1] - Unknown Label or User Variable", "00005: [2] - Trip Not Defined", "00006: [99] - Unknown error",
                                      "00007: [9] - Trying to SL at a rate > 3000 RPM", ""}
            S.tsbtnStepInto.PerformClick()
            Assert.Equal(strMsg, S.txtErrorMsg.Text)
        Next
        Assert.Equal(Color.Black, S.txtErrorMsg.ForeColor)      'ER = 0 clears the error
        Assert.Equal({"0", "0"}, {CTLe(1).strReadSet_Var(True, "er"), CTLe(1).strReadSet_Var(True, "ef")})
        ' ErLog counts from 1, and ER = 0 logs a 0 after the six errors.
        Assert.Equal({1, 3, 1, 2, 99, 9, 0}, CTLe(1).ErLog.Skip(1).Select(Function(L) L.Er))     'the log, ER = 0 too
    End Sub

    <Fact>
    Public Sub ConsoleLinesAreReadFieldByFieldAndEvaluatedLeftToRight()
        Start("r.ixt", "E", "")
        Open()
        Keys("VA N = 2 + 3 * 4 - 6 / 2" & vbCr)                  'no precedence: ((2 + 3) * 4 - 6) / 2
        Keys("VA I = 1" & vbCr & "VA A(3) = 5" & vbCr)          'A0, A1 and A2
        Keys("VA B(0) = 1" & vbCr)                              'B0 alone
        Assert.Equal("1", CTLe(1).strReadSet_Var(True, "B0"))
        Keys("A(I) = 7 & 3 | 8 ^ 1 ! 8 ' bits" & vbCr)         'A(I) names A1; a comment ends the line
        Keys("F1 = 3.14159" & vbCr)
        S.txtPrintConsole.Clear()
        ' Doubled quotes print one quote, and the final ";" keeps that line open; F1 prints with
        ' six decimals.
        Keys("PR ""say """"hi"""" "", N, "" "", A1, "" "", A2;" & vbCr & "PR F1" & vbCr)
        ' N is (20 - 6) / 2 = 7, A1 holds the 2 left by the bit chain, and A2 keeps the 5 from VA
        ' A(3).
        Assert.Equal(vbCrLf & "say ""hi"" 7 2 5" & vbCrLf & "  3.141590" & vbCrLf, S.txtPrintConsole.Text)
    End Sub

    <Fact>
    Public Sub MdiInputsAreNamedByTheirNumberAndItsAnalogBoxCountsTo1023()
        Start("io.mxt", "E", "")
        Open()
        Raise(S.ckbIO10, "OnClick", EventArgs.Empty)
        ' One click on box 10 sets I10, leaves I1 at 0 and makes IN 32.
        Assert.Equal({"1", "0", "32"}, {"I10", "I1", "IN"}.Select(Function(V) CTLe(1).strReadSet_Var(True, V)))
        Raise(S.ckbIO6, "OnClick", EventArgs.Empty)                 'the index input is none of inputs 9 to 12
        Assert.Equal("2", CTLe(1).strReadSet_Var(True, "IH"))
        ' 2.5 in the analog box reads as 512 of its 1023 counts.
        S.nudIO5.Value = 2.5D
        S.AddToWatchArray("I5")
        S.lvWatchList.Items(0).Selected = True
        strAnswer = "0"
        Raise(S.lvWatchList, "OnDoubleClick", EventArgs.Empty)  '"I5=0" reads the analog box
        Assert.Equal("512", CTLe(1).strReadSet_Var(True, "I5"))
        ' S5 = 3, 1 is refused, leaving S5 at 10, 1 as the print shows.
        Keys("S5 = 10, 1" & vbCr & "S5 = 3, 1" & vbCr & "TB 7" & vbCr)
        Assert.EndsWith("Trying to set Analog In to Illegal Type", S.txtErrorMsg.Text)
        S.txtPrintConsole.Clear()
        Keys("PR S5, "" "", TB, "" "", PN" & vbCr)
        ' PN names the drive "MDI Simulator" for a .mxt program.
        Assert.Equal("10, 1, 0 7 MDI Simulator" & vbCrLf, S.txtPrintConsole.Text.TrimStart)
    End Sub

    <Fact>
    Public Sub DrvModeSendsTheLinesToTheDriveAndReadsItsMotionBack()
        TerminalTests.StartDrive()
        ' bDrive must be set before Start so the settings file counts the Comm_1 entry and a
        ' terminal opens first.
        bDrive = True
        Start("d.ixt", "LB GO", "VM = 20000", "MR 4000", "H", "SL -5000", "H 200", "SL 0", "E", "")
        Open(1)
        S.cboGraphType.SelectedIndex = 1                        'velocity against position
        S.tsbtnMotor.PerformClick()                             'DRV (its button is hidden in the designer)
        S.tsbtnRun.PerformClick()
        WaitFor(Function() CTLe(1).bPgmStopped)
        Dim Pts = S.Chart1.Series.Cast(Of DataVisualization.Charting.Series).SelectMany(Function(Sr) Sr.Points)
        ' At least one point between 0 and 4000 has the velocity 20000 set by VM, read back from
        ' the drive while MR 4000 runs.
        Assert.Contains(Pts, Function(P) P.XValue > 0 And P.XValue < 4000 And P.YValues(0) = 20000)  'polled on the way
        Dim iPos As Integer = CInt(S.txtPosition.Text)
        Assert.InRange(iPos, 1, 3000)                           'and back a while
        Assert.Equal({CStr(iPos), "0"}, {CTLe(1).strReadSet_Var(True, "p"), S.txtVelocity.Text})
        ' Asked directly, the drive reports the same position between a line feed and a carriage
        ' return.
        Assert.Contains(vbLf & iPos & vbCr, NT(1).CTLt.strQuery("PR P", 2000))
    End Sub

    <Fact>
    Public Sub ErrorListShowsTheCodesOfEachDriveType()
        Start("e.mxt", "E")
        F.mnuErrList.PerformClick()
        Dim EL As frmErrorLists = MyProject.Forms.frmErrorLists
        Assert.True(F.mnuErrList.Checked)
        Assert.Equal("MDI", EL.cboDevices.Text)                 'the active program's drive
        ' The MDI list has 14 codes, and the eighth is code 8.
        Assert.Equal(14, EL.lvErrorList.Items.Count)
        Assert.Equal({"8", "Motor/encoder ratio (MS * 200 / (EL * 4)) below 2"}, EL.lvErrorList.Items(7).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(I) I.Text))
        EL.cboDevices.SelectedIndex = 3
        ' Index 3 in the device box lists only codes 1 to 3.
        Assert.Equal({"1", "2", "3"}, EL.lvErrorList.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
        ' The toolbar button closes the open list and unchecks its menu item.
        F.tsbtnErrorList.PerformClick()
        Assert.True(EL.IsDisposed)
        Assert.False(F.mnuErrList.Checked)
    End Sub

    <Fact>
    Public Sub APositionGraphRampsWithTheAccelerationOfTheMove()
        ' GO and STEEP differ only in D.
        Start("g.ixt", "LB GO", "A = 20000", "D = 20000", "SL 5000", "H 200", "SL 0", "H", "E",
              "LB STEEP", "A = 20000", "D = 20000000", "SL 5000", "H 200", "SL 0", "H", "E", "")
        Open()
        S.cboGraphType.SelectedIndex = 3                        'position against time
        ' Ramp runs the label and returns the first six positions, each taken relative to the
        ' first.
        Dim Ramp = Function(iLabel As Integer)
                       S.tscboSelectProgram.SelectedIndex = iLabel
                       S.tsbtnRun.PerformClick()
                       WaitFor(Function() CTLe(1).bPgmStopped)
                       Dim Ys = S.Chart1.Series.Cast(Of DataVisualization.Charting.Series).SelectMany(Function(Sr) Sr.Points).Select(Function(P) P.YValues(0)).Take(6).ToList
                       Return Ys.Select(Function(Y) Y - Ys(0)).ToList
                   End Function
        Assert.Equal(Ramp(1), Ramp(2))                          'the deceleration has no part in the ramp up
    End Sub
End Class
