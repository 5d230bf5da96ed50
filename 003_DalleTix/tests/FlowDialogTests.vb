Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix

'The assistant's Program and Variables dialogs, each opened from its panel button over a program of an
'MDI, filled and answered as AssistantTests does
Public Class FlowDialogTests
    Implements IDisposable
    Private ReadOnly A As New AssistantTests

    Public Sub Dispose() Implements IDisposable.Dispose
        A.Dispose()
    End Sub

    Private ReadOnly colours As New List(Of Color)

    'A control of a dialog (a Friend member, out of reach of late binding)
    Private Shared Function Field(d As Object, strName As String) As Object
        Return d.GetType().GetProperty(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)
    End Function

    'Starts the assistant over the program's lines, clicks the button, fills the dialog it opens and
    'answers Set; gives the program's lines
    Private Function Run(Of T)(btn As Func(Of frmDalleTix, Button), prog() As String, fill As Action(Of T)) As String()
        A.StartAssistant(New String() {"p1.mxt", "6"}.Concat(prog).ToArray)
        A.fills.Enqueue(Sub(d)
                            fill(d)
                            Field(d, "btnSet").PerformClick()
                        End Sub)
        btn(A.F).PerformClick()
        Return A.Lines
    End Function

    <Fact>
    Public Sub BranchToWritesBrToALabel()
        Assert.Equal({"LB TOP", "BR TOP 'again", ""}, Run(Of frmBranchTo)(Function(F) F.btnBranchTo, {"LB TOP"},
            Sub(d)
                d.cboTarget.Text = "top" : d.txtComment.Text = "again"
            End Sub))
    End Sub

    <Fact>
    Public Sub BranchIfWritesTheLineLabelThenBrWithTheCondition()
        Dim strLines = Run(Of frmBranchToIf)(Function(F) F.btnBranchIf, {"PG 100", "LB TOP", "VA N = 1"},
            Sub(d)
                d.txtLabel.Text = "chk" : d.cboTarget.Text = "TOP" : d.cboVariable.Text = "n"
                d.cboCompare.SelectedItem = ">=" : d.cboValue.Text = "2" : d.txtComment.Text = "c"
            End Sub)
        Assert.Equal({"PG 100", "LB TOP", "VA N = 1", "LB CHK", "BR TOP, N >= 2 'c", ""}, strLines)
        Assert.Equal("4", CTLe(1).strReadSet_Var(True, "CHK"))
    End Sub

    <Fact>
    Public Sub CallSubWritesClToALabel()
        Assert.Equal({"LB SUB", "CL SUB", ""}, Run(Of frmCallSub)(Function(F) F.btnCallSub, {"LB SUB"}, Sub(d) d.cboTarget.SelectedItem = "SUB"))
    End Sub

    <Fact>
    Public Sub CallSubIfWritesClWithACondition()
        Assert.Equal({"LB SUB", "CL SUB, I1 = 1", ""}, Run(Of frmCallSubIf)(Function(F) F.btnCallIf, {"LB SUB"},
            Sub(d)
                d.cboTarget.Text = "sub" : d.cboVariable.SelectedItem = "I1" : d.cboValue.Text = "1"
            End Sub))
    End Sub

    <Fact>
    Public Sub HoldWritesHOrATimedH()
        Assert.Equal({"H", "H 250", ""}, Run(Of frmHold)(Function(F) F.btnHold, {"H"},
            Sub(d)
                d.cboHold.SelectedIndex = 1
                Assert.True(d.txtTime.Enabled)
                d.txtTime.Text = "250"
            End Sub))
    End Sub

    <Fact>
    Public Sub PrintWritesPrOfTheQuotedTextAndVariablesAdded()
        Assert.Equal({"PR ""Pos """"x"""""", P", ""}, Run(Of frmPrint)(Function(F) F.btnPrint, {},
            Sub(d)
                d.txtText.Text = "Pos ""x""" : d.btnAddText.PerformClick()
                d.cboVariable.Text = "p" : d.btnAddVar.PerformClick()
            End Sub))
    End Sub

    <Fact>
    Public Sub DeclareVariableInAProgramWritesVaOfALocalVariable()
        Assert.Equal({"PG 100", "VA CNT = 5 'count", ""}, Run(Of frmLocalUserVar)(Function(F) F.btnDeclareVar, {"PG 100"},
            Sub(d)
                d.txtName.Text = "cnt" : d.txtValue.Text = "5" : d.txtComment.Text = "count"
            End Sub))
        Assert.Equal("CNT", CTLe(1).LocalUV(1).UV_Name)
    End Sub

    <Fact>
    Public Sub SetVariableWritesTheVariableEqualToAnOperation()
        Assert.Equal({"VA N = 1", "N = N + 1", ""}, Run(Of frmMath)(Function(F) F.btnSetVar, {"VA N = 1"},
            Sub(d)
                d.cboVariable.Text = "n" : d.cboOperand1.SelectedItem = "N"
                d.cboOperator.SelectedItem = "+" : d.cboOperand2.Text = "1"
            End Sub))
    End Sub

    <Fact>
    Public Sub InputToVariableWritesIv()
        Assert.Equal({"VA N", "IV N", ""}, Run(Of frmInp2Var)(Function(F) F.btnInpVar, {"VA N"}, Sub(d) d.cboVariable.Text = "n"))
    End Sub

    'A new name is no label, reserved word or variable, and not empty; each refused turns Red and
    'Cancel writes nothing
    <Fact>
    Public Sub DeclareVariableRefusesAUsedReservedOrEmptyNameAndCancelWritesNothing()
        A.StartAssistant({"p1.mxt", "6", "LB TOP", "VA N"})
        For Each strName In {"top", "vm", "n", ""} : Refuse(A.F.btnDeclareVar, "txtName", strName) : Next
        Assert.Equal(Enumerable.Repeat(Color.Red, 4), colours)
        Assert.Equal(4, A.msgs.Count)
        Assert.Contains("One or more Values are Invalid!", A.msgs)
        Assert.Equal({"LB TOP", "VA N", ""}, A.Lines)
    End Sub

    'A target is a label, not a variable; a variable set is writable, a value known; a timed hold has
    'its time; a variable printed is known
    <Fact>
    Public Sub TargetsSetVariablesValuesTimesAndPrintedVariablesAreRefusedOutsideTheirRules()
        A.StartAssistant({"p1.mxt", "6", "LB TOP", "VA N"})
        Refuse(A.F.btnBranchTo, "cboTarget", "N")
        Refuse(A.F.btnSetVar, "cboVariable", "I1", "cboOperand1", "1")
        Refuse(A.F.btnSetVar, "cboVariable", "N", "cboOperand1", "X")
        Refuse(A.F.btnSetVar, "cboVariable", "N", "cboOperand1", "1", "cboOperator", "*")
        Refuse(A.F.btnHold, "cboHold", "Time Elapses")
        Refuse(A.F.btnInpVar, "cboVariable", "XY")
        Refuse(A.F.btnPrint, "cboVariable", "XY")
        Assert.Equal(7, A.msgs.Count)
        Assert.Equal({"LB TOP", "VA N", ""}, A.Lines)
    End Sub

    'Opens the dialog of the button, gives its fields (name, text, ...), answers Set (Print: Add), keeps
    'the first field's colour, then Cancel
    Private Sub Refuse(btn As Button, ParamArray fields() As String)
        A.fills.Enqueue(Sub(d)
                            For i = 0 To fields.Length - 1 Step 2 : Field(d, fields(i)).Text = fields(i + 1) : Next
                            Field(d, If(TypeOf d Is frmPrint, "btnAddVar", "btnSet")).PerformClick()
                            colours.Add(Field(d, fields(0)).ForeColor)
                            Field(d, "btnCancel").PerformClick()
                        End Sub)
        btn.PerformClick()
    End Sub
End Class
