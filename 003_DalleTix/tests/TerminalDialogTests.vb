Imports System.Windows.Forms
Imports Xunit
Imports DalleTix

'The assistant's dialogs over a terminal of drive type 1 on the stand-in drive, started as TerminalTests
'starts it: Set sends their lines to the drive, which then reports the new values
Public Class TerminalDialogTests
    Implements IDisposable
    ''' <summary>
    ''' Borrows the setup, the dialog-answering watcher and the helpers of TerminalTests; disposing
    ''' that instance closes the main window and stops the drive process.
    ''' </summary>
    Private ReadOnly T As New TerminalTests

    Public Sub New()
        ' The drive process must be running before Start opens the main window from a settings
        ' file holding this one terminal.
        T.StartDrive()
        T.Start({"Port=""7"" Device=""1"""})
        NT(1).CTLt.vellenoComm.rtbScreen.Focus()        'the active window
        ' The assistant panel is opened while the terminal's screen has focus, so the lines its
        ' dialogs send go to terminal 1.
        T.F.mnuAssistant.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
    End Sub

    'Opens the dialog of a panel button, which fill answers
    Private Sub Run(btn As Button, fill As Action(Of Form))
        ' act is set before the click because the watcher timer hands any visible dialog that is
        ' not a message box or file dialog to act; it stays set afterwards, so a later dialog gets
        ' the same answer until Run is called again.
        T.act = fill
        btn.PerformClick()
    End Sub

    'Waits for the drive's answer to the last line sent; gives the terminal's screen
    Private Function Screen(strLast As String) As String
        ' Fails the test unless, within Wait's default 5000 ms, the screen ends with the last line
        ' sent, a newline and the prompt >.
        Assert.True(T.Wait(Function() NT(1).CTLt.vellenoComm.ctlText.EndsWith(strLast & vbLf & ">")))
        Return NT(1).CTLt.vellenoComm.ctlText
    End Function

    <Fact>
    Public Sub DeclareSetAndPrintVariablesOnTheDrive()
        Run(T.F.btnVarDeclareVar, Sub(d As frmLocalUserVar)
                                      d.txtName.Text = "cnt" : d.txtValue.Text = "5"
                                      d.btnSet.PerformClick()
                                  End Sub)
        Run(T.F.btnVarSetVar, Sub(d As frmMath)
                                  d.cboVariable.Text = "cnt" : d.cboOperand1.Text = "cnt"
                                  d.cboOperator.SelectedItem = "*" : d.cboOperand2.Text = "3"
                                  d.btnSet.PerformClick()
                              End Sub)
        Run(T.F.btnVarPrint, Sub(d As frmPrint)
                                 d.txtText.Text = "N=" : d.btnAddText.PerformClick()
                                 d.cboVariable.Text = "cnt" : d.btnAddVar.PerformClick()
                                 d.btnSet.PerformClick()
                             End Sub)
        ' Each dialog's line is echoed with the prompt after it; the names typed as cnt come back
        ' upper case, and N=15 is 5 times 3.
        Assert.Equal("VA CNT = 5" & vbLf & ">CNT = CNT * 3" & vbLf & ">PR ""N="", CNT" & vbLf & "N=15" & vbLf & ">", Screen("N=15"))
    End Sub

    <Fact>
    Public Sub MotionAndIODialogsSetTheDriveAndStartFromTheValuesSent()
        Run(T.F.btnMotionVariables, Sub(d As frmGlobalMotionVars)
                                        d.txtA.Text = "5000"
                                        d.btnSet.PerformClick()
                                    End Sub)
        Run(T.F.btnGlobal_IO, Sub(d As frmGlobalIOSettings)
                                  d.Rows(0).cboType.Text = "GO"
                                  d.btnSet.PerformClick()
                              End Sub)
        ' Waiting on the I/O dialog's line, which is sent last, ensures both dialogs' lines are on
        ' screen before the comparison.
        Assert.Equal("A = 5000" & vbLf & ">IS = 1, 4, 1" & vbLf & ">", Screen("IS = 1, 4, 1"))
        ' Cmd reads the values back from the drive itself, not from the dialogs.
        Assert.Equal("PR A" & vbLf & "5000" & vbLf & ">", T.Cmd(1, "PR A"))
        Assert.Equal("PR IS" & vbLf & "1, 4, 1" & vbLf & ">", T.Cmd(1, "PR IS"))
        Dim strA As String = ""
        ' Reopening the motion dialog and cancelling shows it fills A with 5000, the value sent
        ' before.
        Run(T.F.btnMotionVariables, Sub(d As frmGlobalMotionVars)
                                        strA = d.txtA.Text
                                        d.btnCancel.PerformClick()
                                    End Sub)
        Assert.Equal("5000", strA)
    End Sub
End Class
