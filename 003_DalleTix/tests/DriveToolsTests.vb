Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'The drive tools of the View menu from the start of frmDalleTix in factory mode, against the stand-in drive of
'TerminalTests (COM7), whose watcher answers the message boxes and dialogs. Printing needs stubs/pdfprinter.sh.
Public Class DriveToolsTests
    Implements IDisposable
    ''' <summary>
    ''' A TerminalTests instance lends its drive on COM7, its watcher and its helpers; its Dispose
    ''' closes the program too.
    ''' </summary>
    Private ReadOnly T As New TerminalTests
    Private F As frmDalleTix

    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
        ' Both flags are shared, and later tests expect them at these values.
        bFactory = False : iActiveCom = 0        'as other tests expect: no terminal
    End Sub

    'The program in factory mode with one terminal on the stand-in drive of the given type
    Private Sub Start(iDevice As Integer)
        T.StartDrive()
        ' Set before T.Start, so the program starts in factory mode.
        bFactory = True
        T.Start({"Port=""7"" Device=""" & iDevice & """"})
        F = T.F
    End Sub

    'Waits for a PDF of the stand-in printer, newer than dtFrom, whose text (pdftotext) matches; that text, or Nothing
    Private Function strPrinted(dtFrom As Date, match As Func(Of String, Boolean)) As String
        ' The printer writes its PDFs to ~/PDF; only files newer than dtFrom count.
        Dim strOut = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"), strText As String = Nothing
        ' Any stops at the first match, so on success strText holds that file's text; T.Wait is
        ' given 60000 as its limit.
        Dim bFound = T.Wait(Function() Directory.Exists(strOut) AndAlso Directory.GetFiles(strOut, "*.pdf").Where(Function(strPdf) File.GetLastWriteTime(strPdf) > dtFrom).Any(
            Function(strPdf)
                ' pdftotext with "-" writes the text to standard output.
                Using P = Process.Start(New ProcessStartInfo("pdftotext", """" & strPdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    strText = P.StandardOutput.ReadToEnd()
                End Using
                Return match(strText)
            End Function), 60000)
        Return If(bFound, strText, Nothing)
    End Function

    <Fact>
    Public Sub RamViewerShowsTheDriveMemoryPrintsAndPreviewsIt()
        Start(8)
        F.mnuRamViewer.PerformClick()
        ' Device 8 is refused with a message, and the viewer stays closed.
        Assert.Equal({"Ram Viewer not available for Lynx/uLynx Drives"}, T.msgs)
        Assert.False(F.mnuRamViewer.Checked)
        ' With the device changed to 1, two commands are sent first, so the drive memory has
        ' content to show.
        ANSI_Win(1).Device = 1
        T.Cmd(1, "PG 100")
        T.Cmd(1, "PG")
        F.mnuRamViewer.PerformClick()
        Dim dg = MyProject.Forms.frmRamViewer.dgRamViewer
        ' 64 rows, with the last at address 03F0, since 63 × 16 = 1008 = 0x3F0.
        Assert.Equal(64, dg.Rows.Count)
        Assert.Equal("0000 50 47 20 31 30 30 0D 50 47 0D 00 00 00 00 00 00", String.Join(" ", dg.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))
        Assert.True(F.mnuPrintRamViewer.Available And F.mnuPrintRamVwrPreview.Available)
        Dim iPages As New List(Of Integer)
        T.act = Sub(d)
                    If Not TypeOf d Is PrintPreviewDialog Then Exit Sub
                    Dim ctl = d.Controls.OfType(Of PrintPreviewControl).First
                    ' The page list is a private field of the preview control; it stays Nothing
                    ' until the pages are laid out.
                    Dim pages = ctl.GetType().GetField("page_infos", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ctl)
                    If pages Is Nothing Then Exit Sub       'not laid out yet
                    iPages.Add(pages.Length)
                    d.Close()
                End Sub
        T.Click(F.mnuGraphicPreview)
        T.Click(F.mnuTextPreview)
        ' The graphic preview lays out one page and the text preview two.
        Assert.Equal({1, 2}, iPages)
        ' One second back, so a PDF whose write time falls in the current second still counts.
        Dim dtStart = Date.Now.AddSeconds(-1)
        T.Click(F.mnuGraphic)
        T.Click(F.mnuText)
        ' pdftotext turns a page with no text into a lone form feed.
        Assert.NotNull(strPrinted(dtStart, Function(s) s = vbFormFeed))     'the picture, no text
        Dim strText = strPrinted(dtStart, Function(s) s.Contains("03F0"))
        Assert.StartsWith("Addr" & vbLf & "0000" & vbLf, strText)
        ' Each address from 0000 to 03F0 ends in 0, and the pattern counts one match for each.
        Assert.Equal(64, System.Text.RegularExpressions.Regex.Matches(strText, "\b0[0-3][0-9A-F]0\b").Count)    'each row once, the last too
        Assert.Empty(T.msgs.Skip(1))
        F.mnuRamViewer.PerformClick()
        Assert.False(F.mnuPrintRamViewer.Available Or F.mnuRamViewer.Checked)
    End Sub

    <Fact>
    Public Sub DriveSettingsTakeTheColoursFrmColorsAccepts()
        Start(1)
        F.mnuDriveSettings.PerformClick()
        Dim ds = MyProject.Forms.frmDriveSettings
        Assert.Contains("Serial:   COM7 9600,N,8,1", ds.lblSettings.Text)
        Dim colours = {Color.Red, Color.Yellow}
        ' The lambda reads colours each time it runs, so the new array set before the second click
        ' reaches the second dialog.
        T.act = Sub(d)
                    Dim c = TryCast(d, frmColors)
                    If c Is Nothing Then Exit Sub
                    c.txtSample.ForeColor = colours(0)
                    c.txtSample.BackColor = colours(1)
                    If colours(0) = Color.Red Then c.btnAccept.PerformClick() Else c.btnCancel.PerformClick()
                End Sub
        ds.btnColors.PerformClick()
        colours = {Color.Blue, Color.Green}
        ds.btnColors.PerformClick()
        ' The second pair was cancelled, so the accepted red on yellow stays.
        Assert.Equal({Color.Red, Color.Yellow}, {ds.lblSettings.ForeColor, ds.lblSettings.BackColor})
        F.mnuDriveSettings.PerformClick()
        Assert.True(ds.IsDisposed)
        Assert.False(F.mnuDriveSettings.Checked)
    End Sub

    <Fact>
    Public Sub MotorPWMSettingsReadAndSetTheDrivesValues()
        Start(4)
        F.mnuMotorPWMSettings.PerformClick()
        Dim pwm = MyProject.Forms.frmPWM_Settings
        Assert.Equal({20D, 80D}, {pwm.nudFreq.Value, pwm.nudDuty.Value})
        Assert.True(F.mnuMotorPWMSettings.Checked)
        pwm.nudFreq.Value = 32
        pwm.nudDuty.Value = 65
        pwm.btnSet.PerformClick()
        Assert.Equal("Set", pwm.lblStatus.Text)
        ' The drive answers with the command's echo, the value and its prompt, each on its own
        ' line.
        Assert.Equal("PR PWMD" & vbLf & "65" & vbLf & ">", T.Cmd(1, "PR PWMD"))
        F.mnuMotorPWMSettings.PerformClick()
        Assert.False(F.mnuMotorPWMSettings.Checked)
    End Sub

    <Fact>
    Public Sub MotorPWMSettingsCloseWhenNoDriveAnswers()
        Start(4)
        ' After this signal to the drive, the dialog's first reads go unanswered.
        T.Signal("STOP")
        F.mnuMotorPWMSettings.PerformClick()
        Assert.True(bPWM_BadComm)
        Assert.Equal({"No answer from the drive"}, T.msgs)
        Assert.Empty(Application.OpenForms.OfType(Of frmPWM_Settings))
        Assert.False(F.mnuMotorPWMSettings.Checked)
    End Sub

    <Fact>
    Public Sub EncoderRemapSwapsTheChannelsOnTheDrive()
        Start(1)
        Dim strReport As String = Nothing
        T.act = Sub(d)
                    ' The first dialog shown is taken to be the remap dialog.
                    Dim r As frmReMapDrive = d
                    r.cboMap.SelectedIndex = 1
                    r.btnRemap.PerformClick()
                    strReport = r.lblDrive.Text
                    r.btnClose.PerformClick()
                End Sub
        F.mnuRemapDrive.PerformClick()
        Assert.Equal("The drive reports: Channels A, B swapped", strReport)
        ' Index 1, the swap of channels A and B, is read back from the drive as 1.
        Assert.Equal("PR EMAP" & vbLf & "1" & vbLf & ">", T.Cmd(1, "PR EMAP"))
    End Sub
End Class
