Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports DalleTix
Imports DalleTix.My

'The motion analyzer opened from the main window's View menu, on a settings file of the test's own,
'and the simulator window on the chart stand-in (stubs/Charting.vb).
Public Class AnalyzerTests
    Implements IDisposable
    ''' <summary>
    ''' The main window's instance for the test; Dispose closes it, which ends any analyzer opened
    ''' from it.
    ''' </summary>
    Private F As frmDalleTix
    ''' <summary>
    ''' The analyzer window opened by Start from the main window's View menu, taken from the
    ''' project's default form instance.
    ''' </summary>
    Private MA As frmMotionAnalyzer
    ''' <summary>
    ''' The left click passed to Raise for a menu item's OnMouseUp, for the items that act on the
    ''' mouse-up event instead of on PerformClick.
    ''' </summary>
    Private Shared ReadOnly LeftClick As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' bStandAlone is shared program state, and the tweak test sets it to True, so it goes back
        ' to False before the next test starts.
        bStandAlone = False
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
    End Sub

    'Starts the program on a settings file whose analyzer section holds a fresh install's values
    'with the given key, value pairs put in, and opens View > Motion Analyzer
    Private Sub Start(ParamArray kv() As String)
        ' A fresh install's analyzer values, written as the MotionAnalyzer attributes; bSCurves
        ' and bTweaks sit in the same section.
        Dim S As New Dictionary(Of String, String) From {{"MA_VM", "768000"}, {"MA_VS", "0"}, {"MA_VI", "1000"}, {"MA_A", "1000000"},
            {"MA_D", "1000000"}, {"MA_S", "51200"}, {"MA_SA", "1.8"}, {"MA_STPS_REV", "51200"}, {"MA_MTRENC", "12.8"}, {"MA_SC", "False"},
            {"MA_ENCEN", "False"}, {"MA_COLOR", "False"}, {"MA_SEPS", "False"}, {"MA_AT", "1"}, {"MA_DT", "1"}, {"MA_AJ", "0"}, {"MA_DJ", "0"},
            {"MA_MS", "19"}, {"MA_ENCLINES", "1000"}, {"MA_LMMENCLINES", "1000"}, {"MA_UNITS", "0"}, {"MA_GRAPH", "0"}, {"MA_DRVTYP", "1"},
            {"MA_SS_Ct", "0"}, {"MA_SS_Ptr", "0"}, {"bSCurves", "False"}, {"bTweaks", "False"}}
        ' The arguments come in key, value pairs, so an odd count fails on kv(i + 1); a key
        ' already in the defaults is replaced, and a new key is added.
        For i As Integer = 0 To kv.Length - 1 Step 2
            S(kv(i)) = kv(i + 1)
        Next
        ' The settings file is written next to the program's assembly, so the program reads it at
        ' start; DocCt="0" starts it with no editors open.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(GetType(frmDalleTix).Assembly.Location), "DalleTix.ltmx"),
            "<VALNOTRA_Terminal><Setup DocCt=""0""/><MotionAnalyzer" & String.Concat(S.Select(Function(P) " " & P.Key & "=""" & P.Value & """")) & "/></VALNOTRA_Terminal>")
        ' The default instance is new whenever the last one was disposed, so each test gets its
        ' own main window on the file just written.
        F = MyProject.Forms.frmDalleTix
        F.Show()
        F.mnuMotionAnalyzer.PerformClick()
        MA = MyProject.Forms.frmMotionAnalyzer
        ' Lets the shown windows handle their pending messages before the test reads their
        ' controls.
        Application.DoEvents()
    End Sub

    'Raises a control's or menu item's On<Event> as the mouse or the keyboard would
    Private Shared Sub Raise(target As Object, strOn As String, e As EventArgs)
        ' On<Event> methods are Protected, hence the NonPublic lookup; the parameter type picks
        ' the overload, and a name that doesn't match leaves Nothing, so Invoke fails.
        target.GetType().GetMethod(strOn, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    <Fact>
    Public Sub OpensWithTheLastSettingsAndDoneKeepsThemForTheNextRun()
        Start("MA_S", "102400", "MA_GRAPH", "1")
        Assert.True(F.mnuMotionAnalyzer.Checked)
        Assert.Equal(102400D, MA.nudDist_Pos.Value)
        ' 320001 lies below the 768000 of MA_VM, so this move never reaches VM.
        Assert.Equal("320001", MA.txtVF.Text)
        Assert.Equal("0.638002", MA.txtTimeTotal.Text)
        Assert.Equal("Velocity vs Time", MA.chrtMotion.Titles("Title1").Text)
        Assert.Equal(514, MA.chrtMotion.Series(1).Points.Count)
        ' The new distance must outlive the window: Done and Exit store it, and GetSetupInfo reads
        ' it back.
        MA.nudDist_Pos.Value = 204800
        MA.btnDone.PerformClick()
        Assert.True(MA.IsDisposed)
        Assert.False(F.mnuMotionAnalyzer.Checked)
        F.mnuExit.PerformClick()
        ' Both values are cleared first, so the asserts below can only pass if GetSetupInfo reads
        ' them from the file written on Exit.
        MA_S = 0 : MA_GRAPH = 0
        GetSetupInfo()
        Assert.Equal(204800.0, MA_S)
        Assert.Equal(1, MA_GRAPH)
    End Sub

    <Fact>
    Public Sub EditingAValueRecomputesTheMoveAndMarksABadVelocity()
        Start("bSCurves", "True", "MA_SC", "True", "MA_AT", "2")
        ' 500 lies below VI, which is 1000 here, so it breaks the second half of the rule in the
        ' tooltip.
        MA.nudVM.Value = 500
        Assert.Equal(Color.Red, MA.nudVM.ForeColor)
        Assert.Equal("VM > 2560000 or VM <= VI", MA.TT.GetToolTip(MA.nudVM))
        MA.nudVM.Value = 768000
        Assert.Equal(Color.Black, MA.nudVM.ForeColor)
        MA.nudA.Value = 2000000
        MA.nudDist_Pos.Value = 1024000
        Assert.Equal("768000", MA.txtVF.Text)
        'the S-curve of type 2 with no jerk takes 2 times as long as a linear ramp, and its tweak more
        Assert.Equal((767000 / 2000000 * 2.0167).ToString("0.0#####"), MA.txtTimeAccel.Text)
        MA.nudAJ.Value = 127
        Assert.Contains("Jerk 127", MA.TT.GetToolTip(MA.nudAT))
        ' With jerk 127, the accel time falls back near the linear ramp's 0.3835 s instead of the
        ' doubled time without jerk.
        Assert.InRange(CDbl(MA.txtTimeAccel.Text), 0.3835, 0.395)
    End Sub

    <Fact>
    Public Sub AStartAboveVMSlowsToVMFirst()
        Start("MA_VS", "15000", "MA_VM", "10000", "MA_D", "100000")
        ' The 0.05 is (15000 − 10000) / 100000, the time to slow from VS to VM: 750 − 125 = 625.
        Assert.Equal("625", MA.txtDistAccel.Text)                  '15000 × 0.05 − 100000 × 0.05² / 2
        MA.mnuPosVsTime.PerformClick()
        Assert.Equal(625.0, MA.chrtMotion.Series(1).Points(256).YValues(0))       'the last point of the first ramp
    End Sub

    <Fact>
    Public Sub PositionAgainstTimeFollowsTheRampsOfTheMove()
        Start("MA_D", "4000000", "MA_GRAPH", "2")
        Dim Ys = MA.chrtMotion.Series(1).Points.Select(Function(P) P.YValues(0)).ToList     '0 is the point (1, 0) each graph starts with
        ' With a target of 51200 and D four times A, 4000000 against 1000000, the move splits as D
        ' : A does: 4/5 of 51200 is 40960, and 1/5 is 10240.
        Assert.Equal({"40960", "10240"}, {MA.txtDistAccel.Text, MA.txtDistDecel.Text})
        Assert.Equal(40960.0, Ys(256))                                  'the accel ramp's 256 points end at its distance
        Assert.Equal(2, Ys.LongCount(Function(Y) Y = 51200))              'the decel ramp reaches the target at its end only
    End Sub

    <Fact>
    Public Sub StoredSetsAreKeptBrowsedAndClearedBesideCalculateAndDefaults()
        Start()
        MA.nudDist_Pos.Value = 25600
        MA.btnStore.PerformClick()
        ' Clear empties the store at once: the label shows 0 of 0, and the shared count MA_SS_Ct
        ' drops to 0.
        MA.btnClear.PerformClick()
        Assert.Equal("0 / 0", MA.lblStore.Text)
        Assert.Equal(0, MA_SS_Ct)
        MA.btnStore.PerformClick()
        MA.nudDist_Pos.Value = 76800
        MA.btnStore.PerformClick()
        Assert.Equal("2 / 2", MA.lblStore.Text)
        ' A scroll from value 2 to value 1 browses back to the first stored set, and loading it
        ' recomputes the results as well.
        Raise(MA.hsbStored, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallDecrement, 2, 1))
        Assert.Equal("1 / 2", MA.lblStore.Text)
        Assert.Equal(25600D, MA.nudDist_Pos.Value)
        Assert.Equal("25600", MA.txtDistTotal.Text)
        MA.btnDefaults.PerformClick()
        ' Defaults brings back the 51200 of a fresh install, not the 25600 of the set just
        ' browsed.
        Assert.Equal(51200D, MA.nudDist_Pos.Value)
        MA.txtDistTotal.Text = ""
        MA.btnCalculate.PerformClick()
        Assert.Equal("51200", MA.txtDistTotal.Text)
        ' Closing the main window saves the stored sets with the rest, so clearing MA_SS_Ct and
        ' rereading the file proves both sets were kept, with the second at index 2.
        F.Close()
        MA_SS_Ct = 0
        GetSetupInfo()
        Assert.Equal(2, MA_SS_Ct)
        Assert.Equal(76800.0, MA_StoredSettings(2).S)
    End Sub

    <Fact>
    Public Sub MenusSetTheGraphUnitsMotorDriveAndDisplay()
        Start()
        MA.mnuPosVsTime.PerformClick()
        Assert.Equal("Position vs Time", MA.chrtMotion.Titles("Title1").Text)
        Assert.Equal(51200.0, MA.chrtMotion.Series(1).Points.Last.YValues(0))
        Raise(MA.mnuRevs, "OnMouseUp", LeftClick)
        ' In Revs, 51200 steps at MA_STPS_REV 51200 read as 1 rev.
        Assert.Equal(1D, MA.nudDist_Pos.Value)
        Assert.Equal("Revs", MA.lblDistUnits.Text)
        MA.cboStpsRev.SelectedIndex = 17
        Assert.Equal(1.28D, MA.nudDist_Pos.Value)
        MA.mnuLMM.PerformClick()
        Assert.True(MA.mnuStpAngle.Enabled)
        MA.txtStpAngle.Text = "."
        ' A text that is only a period must not turn red while the number is still being typed.
        Raise(MA.txtStpAngle.TextBox, "OnKeyUp", New KeyEventArgs(Keys.OemPeriod))    'a period typed first
        Assert.Equal(Color.Black, MA.txtStpAngle.ForeColor)
        MA.txtStpAngle.Text = "0.9"
        Raise(MA.txtStpAngle.TextBox, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
        Assert.Equal(80000.0, MA_STPS_REV)
        MA.txtEncLines.Text = "500"
        Raise(MA.txtEncLines.TextBox, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
        ' The result agrees with 80000 / (4 × 500), as the starting 12.8 agrees with 51200 / (4 ×
        ' 1000).
        Assert.Equal(40.0, MA_MTRENC)
        Raise(MA.mnuCts, "OnMouseUp", LeftClick)
        MA.mnuEncEn.PerformClick()
        Assert.True(MA_ENCEN)
        ' In counts, the 51200-step move divided by the 40 of MA_MTRENC gives 1280.
        Assert.Equal(1280D, MA.nudDist_Pos.Value)
        MA.mnuMDrive.PerformClick()
        Assert.Equal(512, MA_ENCLINES)
        MA.mnuThousands.PerformClick()
        Assert.True(MA.nudA.ThousandsSeparator)
        MA.mnuColorize.PerformClick()
        ' Colorizing puts more than the one starting point into Series(0).
        Assert.NotEmpty(MA.chrtMotion.Series(0).Points.Skip(1))
    End Sub

    <Fact>
    Public Sub CopyPasteTheChartPictureItsTooltipAndTheTweaks()
        Start("bSCurves", "True", "MA_SC", "True", "MA_AT", "2")
        ' The right mouse-down picks the results box that the context menu's Copy acts on; nudVI
        ' is picked the same way for Paste.
        Raise(MA.txtDistAccel, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
        MA.mnuResults.Show(MA.txtDistAccel, 1, 1)
        Raise(MA.mnuCopy, "OnMouseUp", LeftClick)
        Dim strCopied As String = MA.txtDistAccel.Text
        Assert.Equal(strCopied, Clipboard.GetText())
        Raise(MA.nudVI, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
        MA.mnuPaste.PerformClick()
        Assert.Equal(CDec(strCopied), MA.nudVI.Value)

        MA.mnuCopyChart.PerformClick()     'Mono's clipboard keeps no picture: read the one it is made from
        Dim M As New MemoryStream()
        MA.chrtMotion.SaveImage(M, Imaging.ImageFormat.Png)
        Dim B As New Bitmap(M)
        Assert.Equal(MA.chrtMotion.Size, B.Size)
        'the move's last point lies on the X axis: over it, the tooltip names that point
        Dim Pt As Point = Enumerable.Range(0, B.Width * B.Height).Select(Function(i) New Point(i Mod B.Width, i \ B.Width)) _
            .Last(Function(P) B.GetPixel(P.X, P.Y).ToArgb = Color.Blue.ToArgb)
        Dim strTip As String = ""
        ' The handler keeps the text the chart asks for when the mouse moves over the point.
        AddHandler MA.chrtMotion.GetToolTipText, Sub(o, e) strTip = e.Text
        Raise(MA.chrtMotion, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, Pt.X, Pt.Y, 0))
        Assert.StartsWith("0 : ", strTip)

        ' The tweak boxes open on a double-click of lblAT only with bStandAlone set; Dispose
        ' clears it again.
        bStandAlone = True
        Raise(MA.lblAT, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))
        Assert.True(bTweaks)
        Assert.True(MA.nudATweak.Visible)
        MA.nudATweak.Value = 0.5D
        Assert.Equal(0.5D, MA_ATweak(2))
        ' The S-curve type 2 plus the tweak of 0.5 gives the factor 2.5.
        Assert.Equal(2.5, dAFactor, 6)
    End Sub
End Class
