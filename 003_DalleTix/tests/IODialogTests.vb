Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix

'The assistant's I/O dialogs, each opened from its panel button over a program of a drive type, filled
'and set, as AssistantTests starts and answers them
Public Class IODialogTests
    Implements IDisposable
    ''' <summary>
    ''' One AssistantTests per test instance supplies the main window F, the queue of dialog
    ''' fillers, the program's lines and the message texts that every test here reads; Dispose
    ''' passes the cleanup on to it.
    ''' </summary>
    Private ReadOnly A As New AssistantTests

    Public Sub Dispose() Implements IDisposable.Dispose
        A.Dispose()
    End Sub

    'Starts the assistant over one program of drive type strDrvTyp, then opens the dialog of a button and
    'fills it in turn with each of fills
    Private Sub Run(ByVal strDrvTyp As String, ByVal strLines() As String, ByVal btn As Func(Of frmDalleTix, Button), ParamArray fills() As Action(Of Object))
        ' The array holds the program's file name first, the drive type second and then the lines,
        ' which is the shape StartAssistant takes here and in MotionDialogTests; the .ixt name is
        ' used for every drive type.
        A.StartAssistant({"p1.ixt", strDrvTyp}.Concat(strLines).ToArray)
        ' The fillers are queued before the click because the dialog is opened and answered within
        ' PerformClick, as the asserts right after it rely on; each filler's typed parameter makes
        ' a dialog of another form type fail with a cast error rather than be filled wrongly.
        For Each Fill In fills : A.fills.Enqueue(Fill) : Next
        btn(A.F).PerformClick()
    End Sub

    Private Function RowTexts(ByVal d As IODialog) As String()
        ' Each row reads as its type text and active text joined by a space, for example "HOME
        ' LOW" for the row of IS = 2, 1, 0.
        Return d.Rows.Select(Function(R) R.cboType.Text & " " & R.cboActive.Text).ToArray
    End Function

    <Fact>
    Public Sub GlobalIOShowsTheProgramsInputsAnalogAndOutputsAndSetWritesTheChangedOnesWithTheirComments()
        Dim shown() As String = Nothing
        ' Rows 0 to 3 show inputs 1 to 4, row 4 shows the analog input 5 and rows 5 to 7 show
        ' outputs 1 to 3, as the expected texts and written lines below match them.
        Run("1", {"IS = 2, 1, 0", "IS = 5, 10, 1", "OS = 1, 17, 0"}, Function(F) F.btnGlobal_IO, Sub(d As frmGlobalIOSettings)
                                                                                 shown = RowTexts(d)
                                                                                 d.Rows(0).cboType.Text = "GO"
                                                                                 d.Rows(0).txtComment.Text = "start"
                                                                                 ' Row 7 is output 3, which shows USER OUTPUT HIGH
                                                                                 ' though the program never sets it; index 0 of its
                                                                                 ' active box is LOW and is written as the final 0.
                                                                                 d.Rows(7).cboActive.SelectedIndex = 0
                                                                                 d.btnSet.PerformClick()
                                                                             End Sub)
        ' IS = 2, 1, 0 shows as HOME LOW, IS = 5, 10, 1 as Current 4-20 mA and OS = 1, 17, 0 as
        ' MOVING LOW; the other points show their defaults.
        Assert.Equal({"USER INPUT HIGH", "HOME LOW", "USER INPUT HIGH", "USER INPUT HIGH", "Current 4-20 mA", "MOVING LOW", "USER OUTPUT HIGH", "USER OUTPUT HIGH"}, shown)
        ' Set appends only the changed points after the existing lines, which stay as they were;
        ' the comment goes on the line of row 0, whose type GO is written as 4 with HIGH as 1, and
        ' output 3 becomes 16 (USER OUTPUT) with 0.
        Assert.Equal({"IS = 2, 1, 0", "IS = 5, 10, 1", "OS = 1, 17, 0", "IS = 1, 4, 1 'start", "OS = 3, 16, 0", ""}, A.Lines)
        ' The type code 4 written for GO is also left in GlobalIO1.IO_Type after Set.
        Assert.Equal(4, GlobalIO1.IO_Type)
    End Sub

    <Fact>
    Public Sub MamIOWithoutSetChangesOnlyWritesEveryPoint()
        Run("7", {"H"}, Function(F) F.btnMAM_IO, Sub(d As frmGlobalMAMIOSettings)
                                           ' With the box cleared, Set writes all eight points
                                           ' whether they changed or not.
                                           d.ckbSetChangesOnly.Checked = False
                                           d.btnSet.PerformClick()
                                       End Sub)
        ' Points the program never set are written with their defaults: inputs 1 to 4 as type 0
        ' with active 1, analog input 5 as 9 with 0, and outputs 1 to 3 as 16 with 1.
        Assert.Equal({"H", "IS = 1, 0, 1", "IS = 2, 0, 1", "IS = 3, 0, 1", "IS = 4, 0, 1", "IS = 5, 9, 0", "OS = 1, 16, 1", "OS = 2, 16, 1", "OS = 3, 16, 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub ConfigInputRefusesAFunctionAnotherPointHoldsAndWritesTheLabelWithTheComment()
        Dim colours As New List(Of Color)
        Run("2", {"IS = 2, 1, 0", "PG 100"}, Function(F) F.btnConfigInputs, Sub(d As frmConfigInput)
                                                                      ' Input 2 already holds HOME through IS = 2, 1, 0,
                                                                      ' so row 0 turns red when it takes HOME, and the
                                                                      ' first Set is refused with one message and writes
                                                                      ' nothing.
                                                                      d.Rows(0).cboType.Text = "HOME"
                                                                      colours.Add(d.Rows(0).cboType.ForeColor)
                                                                      d.btnSet.PerformClick()
                                                                      ' LIMIT PLUS is held by no other point and turns
                                                                      ' blue; the label vm stays red until it is replaced
                                                                      ' by limits.
                                                                      d.Rows(0).cboType.Text = "LIMIT PLUS"
                                                                      colours.Add(d.Rows(0).cboType.ForeColor)
                                                                      d.txtLabel.Text = "vm"
                                                                      colours.Add(d.txtLabel.ForeColor)
                                                                      d.txtLabel.Text = "limits"
                                                                      d.txtComment.Text = "limit input"
                                                                      ' The second Set is accepted, so only the first
                                                                      ' refusal adds to A.msgs.
                                                                      d.btnSet.PerformClick()
                                                                  End Sub)
        Assert.Equal({Color.Red, Color.Blue, Color.Red}, colours)
        Assert.Equal("One or more Values are Invalid!", A.msgs.Single)
        ' The label comes first, upper-cased and carrying the dialog's comment; input 1 follows as
        ' type 2 (LIMIT PLUS) with active 1 and has no comment of its own.
        Assert.Equal({"IS = 2, 1, 0", "PG 100", "LB LIMITS 'limit input", "IS = 1, 2, 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub ConfigOutputWritesTheOutputsTypeAndCancelWritesNothing()
        Run("4", {"H"}, Function(F) F.btnConfigOutputs, Sub(d As frmConfigOutput)
                                                  d.Rows(1).cboType.Text = "ATTNOUT"
                                                  ' Cancel writes nothing, so the program keeps only H
                                                  ' and the trailing empty line.
                                                  d.btnCancel.PerformClick()
                                              End Sub)
        Assert.Equal({"H", ""}, A.Lines)
        ' A filler is queued again because the button opens a fresh dialog on each click.
        A.fills.Enqueue(Sub(d As frmConfigOutput)
                            d.Rows(1).cboType.Text = "ATTNOUT"
                            d.btnSet.PerformClick()
                        End Sub)
        A.F.btnConfigOutputs.PerformClick()
        ' Row 1 is output 2; ATTNOUT is written as 29, and active keeps its default of 1.
        Assert.Equal({"H", "OS = 2, 29, 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub ConfigIOOffersTheTypesOfTheDriveTypeAndWritesTypeActiveAndSourceSink()
        Dim items As New List(Of Object)
        Run("6", {"S9 = 17, 1, 0"}, Function(F) F.btnConfigInputs, Sub(d As frmConfigIO)
                                                             ' The type list of drive type 6 is read before any
                                                             ' change is made: ten input types followed by five
                                                             ' output types.
                                                             items.AddRange(d.Rows(0).cboType.Items.Cast(Of Object))
                                                             d.Rows(4).cboType.Text = "USER OUTPUT"
                                                             ' Row 4 edits point 9, the point the program's S9
                                                             ' line sets; index 1 of the source/sink box is
                                                             ' written as the third field.
                                                             d.Rows(4).cboSrcSnk.SelectedIndex = 1
                                                             d.btnSet.PerformClick()
                                                         End Sub)
        Assert.Equal({"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", _
                      "USER OUTPUT", "MOVING", "ERROR", "VCHG", "MVGPOS"}, items)
        ' The new S9 line keeps active 1 from the old line, changes type 17 to 16 (USER OUTPUT)
        ' and changes source/sink from 0 to 1.
        Assert.Equal({"S9 = 17, 1, 0", "S9 = 16, 1, 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub ConfigAnalogOfDriveType6SetsS5AndItsRangesFollowTheType()
        Dim ranges As New List(Of Object)
        Run("6", {"H"}, Function(F) F.btnConfigAnalog, Sub(d As frmConfigAnalog)
                                                 ' The active box lists the ranges of the row's type:
                                                 ' first the voltage ranges, then the current ranges
                                                 ' once the type is set to Current.
                                                 ranges.AddRange(d.Rows(0).cboActive.Items.Cast(Of Object))
                                                 d.Rows(0).cboType.Text = "Current"
                                                 ranges.AddRange(d.Rows(0).cboActive.Items.Cast(Of Object))
                                                 d.Rows(0).cboActive.SelectedIndex = 1
                                                 d.btnSet.PerformClick()
                                             End Sub)
        Assert.Equal({"5 Volts", "10 Volts", "0-20 mA", "4-20 mA"}, ranges)
        ' Current with range index 1, which is 4-20 mA, is written as S5 = 10, 1, the same code
        ' pair that IS = 5, 10, 1 shows in the global dialog.
        Assert.Equal({"H", "S5 = 10, 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub MamAnalogSetsTheAnalogInputWithIS()
        Run("7", {"H"}, Function(F) F.btnMAM_Analog, Sub(d As frmConfigMAMAnalog)
                                               ' Index 1 of the analog row is written as active 1
                                               ' on an IS line for input 5, with the type 9 that a
                                               ' cleared SetChangesOnly also writes.
                                               d.Rows(0).cboActive.SelectedIndex = 1
                                               d.btnSet.PerformClick()
                                           End Sub)
        Assert.Equal({"H", "IS = 5, 9, 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub SetOutputsSwitchesOnlyUserOutputsAndWritesTheChangedOnes()
        Dim enabled As New List(Of Boolean)
        Run("1", {"OS = 2, 17, 1", "O1 = 1"}, Function(F) F.btnSetOutputs, Sub(d As frmSetOutputs)
                                                                     ' Output 2 is MOVING through OS = 2, 17, 1, so its
                                                                     ' box is disabled while outputs 1 and 3 stay
                                                                     ' enabled; output 1 starts checked because of O1 =
                                                                     ' 1.
                                                                     enabled.AddRange(d.Outputs.Select(Function(C) C.Enabled))
                                                                     enabled.Add(d.Outputs(0).Checked)
                                                                     d.Outputs(0).Checked = False
                                                                     d.Outputs(2).Checked = True
                                                                     d.btnSet.PerformClick()
                                                                 End Sub)
        Assert.Equal({True, False, True, True}, enabled)
        ' Only the two switched outputs are written, each on its own O line; output 2 is left out.
        Assert.Equal({"OS = 2, 17, 1", "O1 = 1", "O1 = 0", "O3 = 1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub MdiSetOutputsWritesTheMaskOfTheUserOutputs()
        Dim enabled As New List(Of Boolean)
        Run("6", {"S1 = 16, 0, 0", "S9 = 16, 0, 0", "OT = 1"}, Function(F) F.btnSetOutputs, Sub(d As frmSet_MDI_MAI_Outputs)
                                                                                      ' Of the eight boxes, only boxes 0 and 4 are
                                                                                      ' enabled, matching the two lines that make points
                                                                                      ' USER OUTPUT (16); box 0 starts checked because of
                                                                                      ' OT = 1.
                                                                                      enabled.AddRange(d.Outputs.Select(Function(C) C.Enabled))
                                                                                      enabled.Add(d.Outputs(0).Checked)
                                                                                      d.Outputs(4).Checked = True
                                                                                      d.btnSet.PerformClick()
                                                                                  End Sub)
        Assert.Equal({True, False, False, False, True, False, False, False, True}, enabled)
        ' Box 4 is bit 4, so the 1 from OT = 1 plus 16 gives the mask 17, written as one OT line
        ' after the three program lines.
        Assert.Equal("OT = 17", A.Lines(3))
    End Sub

    <Fact>
    Public Sub AttentionOutRefusesAMaskOutOfRangeAndItsBoxesSwitchTheirBits()
        Dim shown As New List(Of Object)
        Run("1", {"AO = 4096"}, Function(F) F.btnAttenOut, Sub(d As frmAttenOut)
                                                     ' Of the three boxes, only the second is checked by
                                                     ' 4096.
                                                     shown.AddRange(d.Outputs.Select(Function(C) C.Checked).Cast(Of Object))
                                                     ' 70000 turns the text red, and the Set that follows
                                                     ' is refused with the test's one message.
                                                     d.txtAO.Text = "70000"
                                                     shown.Add(d.txtAO.ForeColor)
                                                     d.btnSet.PerformClick()
                                                     d.txtAO.Text = "4096"
                                                     ' Box 0 adds 1 to the mask, so 4096 becomes 4097
                                                     ' both in the text box and in the written AO line.
                                                     d.Outputs(0).Checked = True
                                                     shown.Add(d.txtAO.Text)
                                                     d.btnSet.PerformClick()
                                                 End Sub)
        Assert.Equal({False, True, False, Color.Red, "4097"}, shown)
        Assert.Equal("One or more Values are Invalid!", A.msgs.Single)
        Assert.Equal({"AO = 4096", "AO = 4097", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub MdiGlobalIORefusesATypeTheDriveLacksAndSendsS7AndS8()
        Dim colour As Color
        Run("6", {"H"}, Function(F) F.btnGlobal_IO, Sub(d As frmGlobalMDIIOSettings)
                                              ' ENCAOUT is red on drive type 6; the refused Set
                                              ' leaves the dialog open for Cancel.
                                              d.cboType2.Text = "ENCAOUT"
                                              colour = d.cboType2.ForeColor
                                              d.btnSet.PerformClick()
                                              d.btnCancel.PerformClick()
                                          End Sub)
        ' Opened again and set without changes, the dialog writes both S7 and S8 with their
        ' default 33, 0.
        A.fills.Enqueue(Sub(d As frmGlobalMDIIOSettings) d.btnSet.PerformClick())
        A.F.btnGlobal_IO.PerformClick()
        Assert.Equal(Color.Red, colour)
        Assert.Equal("One or more Values are Invalid!", A.msgs.Single)
        ' Only the S7 and S8 lines are compared, whatever else Set writes.
        Assert.Equal({"S7 = 33, 0", "S8 = 33, 0"}, A.Lines.Where(Function(s) s.StartsWith("S7") Or s.StartsWith("S8")))
        A.fills.Enqueue(Sub(d As frmGlobalMDIIOSettings)
                            d.txt1.Text = "start"
                            d.btnSet.PerformClick()
                        End Sub)
        A.F.btnGlobal_IO.PerformClick()
        A.F.mnuAssistant.PerformClick() : A.F.mnuAssistant.PerformClick()     'the assistant opened again reads the program anew
        Dim strComment As String = Nothing
        A.fills.Enqueue(Sub(d As frmGlobalMDIIOSettings)
                            strComment = d.txt1.Text                 'a comment is typed for one Set only
                            d.btnCancel.PerformClick()
                        End Sub)
        A.F.btnGlobal_IO.PerformClick()
        Assert.Equal("", strComment)
        A.fills.Enqueue(Sub(d As frmGlobalMDIIOSettings)
                            d.cboType2.Text = "ENCAOUT"
                            d.cboType2.Text = "USER INPUT"          'put right before Set
                            d.btnSet.PerformClick()
                            ' Cancel is clicked only if Set left the dialog open, so the filler
                            ' never ends with the dialog still showing.
                            If Not d.IsDisposed Then d.btnCancel.PerformClick()
                        End Sub)
        A.F.btnGlobal_IO.PerformClick()
        ' A red value that is put right before Set does not cause a refusal, so the earlier
        ' refusal stays the only message.
        Assert.Single(A.msgs)
    End Sub
End Class
