Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix

'The assistant's motion dialogs, each opened from its panel button with an editor active (the start,
'the dialog filler and the message box answers of AssistantTests)
Public Class MotionDialogTests
    Implements IDisposable
    ''' <summary>
    ''' Each test builds its own AssistantTests, whose start, filler queue, lines and messages Run
    ''' and the asserts use.
    ''' </summary>
    Private ReadOnly A As New AssistantTests

    Public Sub Dispose() Implements IDisposable.Dispose
        A.Dispose()
    End Sub

    'Starts one program with the assistant, fills the one dialog the button opens, returns the lines
    Private Function Run(Of T)(prog() As String, btn As Func(Of frmDalleTix, Button), Fill As Action(Of T)) As String()
        ' prog holds the file name, then the drive type, then the program's lines.
        A.StartAssistant(prog)
        ' The wrapper lets a filler typed for T join the queue; the opened dialog is converted to
        ' T when the wrapper calls it.
        A.fills.Enqueue(Sub(d) Fill(d))
        btn(A.F).PerformClick()
        ' The lines are read after the click returns, so they include whatever the dialog's Set
        ' wrote.
        Return A.Lines
    End Function

    <Fact>
    Public Sub MotionVariablesShowsTheProgramsValuesAndSetWritesTheChangedOnesWithTheComment()
        Dim shown As New List(Of Object)
        Assert.Equal({"VM = 5000", "A = 20000", "MS = 128 'fast", "VM = 100000", ""}, Run({"p1.mxt", "6", "VM = 5000", "A = 20000"}, Function(F) F.btnMotionVariables, _
            Sub(d As frmGlobalMotionVars)
                ' MS shows 256 though the program never sets it, while A and VM show the program's
                ' own values.
                shown.AddRange({d.cboMS.Text, d.txtA.Text, d.txtVM.Text})
                d.cboMS.SelectedItem = 128
                d.txtVM.Text = "100000"
                shown.Add(d.txtVM.ForeColor)
                d.txtComment.Text = "fast"
                ' Only MS and VM changed, so A is not written; the comment goes on the first
                ' written line.
                d.btnSet.PerformClick()
            End Sub))
        Assert.Equal({"256", "20000", "5000", Color.Blue}, shown)
        ' Set also stores the new VM, which reads back through the active editor as 100000.
        Assert.Equal("100000", CTLe(1).strReadSet_Var(True, "VM"))
    End Sub

    <Fact>
    Public Sub MamMotionVariablesRefusesAnInvalidValueOrAUsedLabelInRedAndCancelWritesNothing()
        Dim colours As New List(Of Color)
        Assert.Equal({"PG 100", "LB TOP", ""}, Run({"p1.ixt", "7", "PG 100", "LB TOP"}, Function(F) F.btnMAMMotionVariables, _
            Sub(d As frmGlobalMotionVars)
                ' VI and VM turn red together, because each of the pair is checked against the
                ' other.
                d.txtVI.Text = "800000"                 'above VM
                colours.AddRange({d.txtVI.ForeColor, d.txtVM.ForeColor})
                d.btnSet.PerformClick()
                d.txtVI.Text = "1000"
                ' TOP is already a label of the program, so top turns red even though VI is now
                ' black, and this Set is refused too.
                d.txtLabel.Text = "top"
                colours.AddRange({d.txtVI.ForeColor, d.txtLabel.ForeColor})
                d.btnSet.PerformClick()
                ' After the two refusals, Cancel leaves the lines unchanged.
                d.btnCancel.PerformClick()
            End Sub))
        Assert.Equal({Color.Red, Color.Red, Color.Black, Color.Red}, colours)
        Assert.Equal(Enumerable.Repeat("One or more Values are Invalid!", 2), A.msgs)
    End Sub

    <Fact>
    Public Sub MoveToStartsAtThePositionAndWritesARelativeMoveWithTheReportFlag()
        Dim shown As String = ""
        Assert.Equal({"P = 250", "MR -500, 1", ""}, Run({"p1.mxt", "6", "P = 250"}, Function(F) F.btnMovToPos, _
            Sub(d As frmMoveTo)
                ' The position box starts from the program's P = 250.
                shown = d.txtPosition.Text
                d.rbtnRelative.Checked = True
                d.txtPosition.Text = "-500"
                d.ckbReport.Checked = True
                ' Relative gives MR, the signed position is kept, and the report box adds the ",
                ' 1".
                d.btnSet.PerformClick()
            End Sub))
        Assert.Equal("250", shown)
    End Sub

    <Fact>
    Public Sub SlewAtTakesOnlyAVelocityWithinTheMicrostepRange()
        Dim colours As New List(Of Color)
        Assert.Equal({"MS = 2", "SL -20000", ""}, Run({"p1.mxt", "6", "MS = 2"}, Function(F) F.btnSlew, _
            Sub(d As frmSlewAt)
                colours.Add(d.txtVelocity.ForeColor)    'VM, 768000: above 10000 full steps a second
                ' At MS = 2, a velocity of 20000 is 20000 / 2 = 10000 full steps a second, which
                ' is just within range, so it turns blue; its sign does not count.
                d.txtVelocity.Text = "-20000"
                colours.Add(d.txtVelocity.ForeColor)
                d.btnSet.PerformClick()
            End Sub))
        Assert.Equal({Color.Red, Color.Blue}, colours)
    End Sub

    <Fact>
    Public Sub SetPositionCounterWritesTheLabelThenTheCounterWithTheComment()
        Assert.Equal({"PG 100", "LB HERE", "P = 100 'zero", ""}, Run({"p1.mxt", "6", "PG 100"}, Function(F) F.btnSetPosition, _
            Sub(d As frmSetPosition)
                ' The label is written upper-cased on its own line before the P line, and only the
                ' P line carries the comment.
                d.txtLabel.Text = "here"
                d.txtPosition.Text = "100"
                d.txtComment.Text = "zero"
                d.btnSet.PerformClick()
            End Sub))
        ' After Set, the new label HERE can be read through the editor and gives 2.
        Assert.Equal("2", CTLe(1).strReadSet_Var(True, "HERE"))
    End Sub

    <Fact>
    Public Sub SetCountersWritesBothCountersWhenSetChangesOnlyIsCleared()
        Assert.Equal({"C1 = 5", "C1 = 5", "C2 = 0", ""}, Run({"p1.ixt", "7", "C1 = 5"}, Function(F) F.btnMAM_Counters, _
            Sub(d As frmSetMAMPosition)
                ' With the box cleared, Set writes C1 even though it is unchanged, and C2 with its
                ' 0.
                d.ckbSetChangesOnly.Checked = False
                d.btnSet.PerformClick()
            End Sub))
    End Sub

    <Fact>
    Public Sub HomingShowsTheVelocitiesAndWritesTheHomeCommandWithItsType()
        Dim shown As String = ""
        Assert.Equal({"VM = 5000", "HI 3", ""}, Run({"p1.mxt", "6", "VM = 5000"}, Function(F) F.btnHoming, _
            Sub(d As frmHoming)
                ' VI = 1000 is shown even though the program sets only VM.
                shown = d.lblVelocities.Text
                d.cboHome.SelectedIndex = 1
                ' The two chosen indexes together make up the single HI 3 command.
                d.cboType.SelectedIndex = 2
                d.btnSet.PerformClick()
            End Sub))
        Assert.Equal("Slews at VM = 5000, creeps off the switch at VI = 1000", shown)
    End Sub

    <Fact>
    Public Sub EncoderWritesItsLabelWithTheLabelsComment()
        Assert.Equal({"PG 100", "Lb ENC 'setup", "Ee = 1 'on", ""}, Run({"p1.mxt", "6", "PG 100"}, Function(F) F.btnEncoder, _
            Sub(d As frmEncoder)
                ' txtPgmComment goes on the label line, and txtComment goes on the Ee line.
                d.txtLabel.Text = "ENC"
                d.txtPgmComment.Text = "setup"
                d.ckbEncEnable.Checked = True
                d.txtComment.Text = "on"
                d.btnSet.PerformClick()
            End Sub))
    End Sub
End Class
