Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix

'The trip, trip enable and HMT dialogs of the assistant, opened from their panel buttons with a
'program of drive type 1 (LMDxM) or 4 (LMMxM), started as AssistantTests starts the program
Public Class TripDialogTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and disposes it afterwards, so every
    ''' test gets its own AssistantTests.
    ''' </summary>
    Private ReadOnly A As New AssistantTests

    Public Sub Dispose() Implements IDisposable.Dispose
        A.Dispose()
    End Sub

    'Starts with the assistant of a program of a drive type and the caret at the start of its line
    'iLine (from 0)
    Private Sub StartAt(ByVal strDevice As String, ByVal iLine As Integer, ParamArray strLines() As String)
        ' The first two strings are a file name and the drive type. Only the strings after them
        ' appear in A.Lines, which the tests below expect to end with one empty line.
        A.StartAssistant(New String() {"p1.ixt", strDevice}.Concat(strLines).ToArray)
        With CTLe(1).rtbEditor
            ' The dialogs write where this empty caret stands, so the new line goes in before line
            ' iLine. With iLine 3 and the lines LB L1, LB L2, a trip and H, it lands just above H.
            .Select(.GetFirstCharIndexFromLine(iLine), 0)
        End With
    End Sub

    Private Sub Click(ByVal strButton As String)
        CType(A.F.Controls.Find(strButton, True)(0), Button).PerformClick()
    End Sub

    <Theory>
    <InlineData("btnInputTrip", "TI = 3, L1", "3", "2", "TI = 2, L2")>
    <InlineData("btnPosTrip", "TP = -500, L1", "-500", "2000", "TP = 2000, L2")>
    <InlineData("btnTripOnTime", "TT = 250, L1", "250", "1000", "TT = 1000, L2")>
    <InlineData("btnTripOnCapture", "TC = L1", "", "", "TC = L2")>
    <InlineData("btnHybridTrip", "TA = 5, L1", "5", "31", "TA = 31, L2")>
    <InlineData("btnTripOnMainPwrLoss", "TM = L1", "", "", "TM = L2")>
    Public Sub EachTripShowsTheProgramsDefinitionAndWritesTheNewOneAtTheCaret(strButton As String, strLine As String, strShown As String, strValue As String, strWritten As String)
        StartAt("1", 3, "LB L1", "LB L2", strLine, "H")
        Dim shown As String() = Nothing
        ' The test relies on this queued handler being run on the dialog the button opens. It
        ' records what the dialog shows before changing anything.
        A.fills.Enqueue(Sub(d As frmTrip)
                            shown = {d.txtValue.Text, d.cboLabel.Text}
                            d.txtValue.Text = strValue
                            d.cboLabel.Text = "l2"
                            d.txtComment.Text = "trip"
                            d.btnSet.PerformClick()
                        End Sub)
        Click(strButton)
        Assert.Equal({strShown, "L1"}, shown)
        ' The old definition stays in place. The new one is written above H, with the typed l2 in
        ' upper case and the comment after an apostrophe.
        Assert.Equal({"LB L1", "LB L2", strLine, strWritten & " 'trip", "H", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub ATripRefusesAValueOutOfRangeALabelNotOfTheProgramAndAUsedNewLabelAndCancelWritesNothing()
        StartAt("1", 2, "PG 100", "LB L1")
        Dim reds As New List(Of Boolean())
        ' Four refused tries: value 5, a label VM that the program does not define, no label at
        ' all, and a new label l1 that repeats the existing L1.
        For Each strTry As String() In {({"5", "L1", ""}), ({"1", "VM", ""}), ({"1", "", ""}), ({"1", "L1", "l1"})}
            Dim s = strTry
            A.fills.Enqueue(Sub(d As frmInpTrip)
                                d.txtValue.Text = s(0) : d.cboLabel.Text = s(1) : d.txtLabel.Text = s(2)
                                d.btnSet.PerformClick()
                                ' All four handlers and the Cancel run on one dialog from a single
                                ' click, so a refused Set must leave the dialog open.
                                reds.Add({d.txtValue, d.cboLabel, d.txtLabel}.Select(Function(c) c.ForeColor = Color.Red).ToArray)
                            End Sub)
        Next
        A.fills.Enqueue(Sub(d As frmInpTrip) d.btnCancel.PerformClick())
        Click("btnInputTrip")
        Assert.Equal({({True, False, False}), ({False, True, False}), ({False, True, False}), ({False, False, True})}, reds)
        Assert.Equal(Enumerable.Repeat("One or more Values are Invalid!", 4), A.msgs)
        Assert.Equal({"PG 100", "LB L1", ""}, A.Lines)
        A.fills.Enqueue(Sub(d As frmInpTrip)
                            d.cboLabel.Text = "L1" : d.txtLabel.Text = "on1"
                            d.btnSet.PerformClick()
                        End Sub)
        Click("btnInputTrip")
        ' The value field keeps what the dialog filled in, which gives 1. The new label on1 is
        ' written as its own upper-case LB line before the trip.
        Assert.Equal({"PG 100", "LB L1", "LB ON1", "TI = 1, L1", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub TripEnablesShowsTheEnabledTripsOfTheDriveTypeAndWritesTheirSum()
        StartAt("4", 1, "TE = 9", "H")
        Dim shown As Boolean()() = Nothing
        A.fills.Enqueue(Sub(d As frmTripEnables)
                            shown = {d.ckbTrip.Select(Function(c) c.Checked).ToArray, d.ckbTrip.Select(Function(c) c.Enabled).ToArray}
                            d.ckbTrip(2).Checked = True
                            d.btnSet.PerformClick()
                        End Sub)
        Click("btnTripEnables")
        ' TE = 9 is 1 + 8, so the boxes at index 0 and 3 start checked, and checking index 2 adds
        ' 4, giving 13. The box at index 5 is disabled for drive type 4.
        Assert.Equal({({True, False, False, True, False, False, False}), ({True, True, True, True, True, False, True})}, shown)
        Assert.Equal({"TE = 9", "TE = 13", "H", ""}, A.Lines)
    End Sub

    <Fact>
    Public Sub HmtShowsTheHybridModeAndWritesItsChange()
        StartAt("1", 1, "AS = 1", "H")
        Dim bShown As Boolean
        A.fills.Enqueue(Sub(d As frmHMT)
                            bShown = d.ckbHybrid.Checked
                            d.ckbHybrid.Checked = False
                            d.txtComment.Text = "open loop"
                            d.btnSet.PerformClick()
                        End Sub)
        Click("btnHMT")
        Assert.True(bShown)
        ' AS = 1 showed as a checked box. Unchecking it writes AS = 0 with the comment, again
        ' above H.
        Assert.Equal({"AS = 1", "AS = 0 'open loop", "H", ""}, A.Lines)
    End Sub
End Class
