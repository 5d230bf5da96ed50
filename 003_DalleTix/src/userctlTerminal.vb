Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The terminal inside each frmTerm window (NT(i).CTLt): the screen and link to the drive (vellenoComm), the
''' ten function-key buttons of the terminal's current group (a click sends the key, a right click edits the
''' keys in frmFuncKeys, F1-F10 on the screen press them), capture to a file and the terminal settings dialog.
''' </summary>
Public Class userctlTerminal
    Inherits UserControl
    Friend WithEvents vellenoComm As New CommPort.ctlComm
    Friend iFunc_Index As Integer
    Friend iInputMode As Integer = 1       '1 received text shows on the screen, 5 it goes to strRunPgm_Response
    Friend strRunPgm_Response As String = ""
    Friend btnFunc(9) As Button
    Friend lblStatus As New Label With {.Dock = DockStyle.Bottom, .Height = 18}
    Private swCapture As StreamWriter
    Private swElapsed As Stopwatch

    'The same screen and port under its older name
    Friend ReadOnly Property imsComm As CommPort.ctlComm
        Get
            Return vellenoComm
        End Get
    End Property

    Public Sub New()
        Dim pnlKeys As New TableLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 30, .ColumnCount = 10}
        For k As Integer = 0 To 9
            pnlKeys.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 10))
            btnFunc(k) = New Button With {.Dock = DockStyle.Fill, .Tag = k + 1, .Text = "F" & (k + 1)}
            AddHandler btnFunc(k).MouseUp, AddressOf btnFunc_MouseUp
            pnlKeys.Controls.Add(btnFunc(k), k, 0)
        Next
        vellenoComm.Dock = DockStyle.Fill
        Controls.Add(vellenoComm)
        Controls.Add(pnlKeys)
        Controls.Add(lblStatus)
        AddHandler vellenoComm.rtbScreen.KeyDown, AddressOf Screen_KeyDown
    End Sub

    'Index of this terminal in NT and ANSI_Win (Close_Window renumbers the tables)
    Private Function iComNum() As Integer
        Dim i As Integer = Array.IndexOf(NT, ParentForm)
        Return If(i > 0, i, iActiveCom)
    End Function

    'Opens (True) or closes the link as ANSI_Win sets it and keeps ANSI_Win().Connected; True when it opened
    Friend Function Connect_Comm(ByVal bConnect As Boolean) As Boolean
        With ANSI_Win(iComNum())
            Dim strLink As String = If(.TCPIPEnabled, .IPAddress & ":503", "COM" & .Port & " " & .Settings)
            Try
                vellenoComm.Close_Link()
                If bConnect And .TCPIPEnabled Then vellenoComm.Open_TCP(.NICIPAddress, .IPAddress)
                If bConnect And Not .TCPIPEnabled Then vellenoComm.Open_Serial("COM" & .Port, Val(.Settings))
                lblStatus.Text = strLink & If(bConnect, " connected", " closed")
            Catch ex As Exception
                vellenoComm.Close_Link()
                lblStatus.Text = strLink & " not available: " & ex.Message
            End Try
            .Connected = vellenoComm.IsOpen
            Return .Connected
        End With
    End Function

    'Re-applies the terminal's settings (ANSI_Win(iCom), this terminal) and reconnects
    Friend Sub Set_New_Comm_Settings(ByVal iCom As Integer)
        Connect_Comm(True)
        Fill_Func_Keys()
    End Sub

    'Waits, keeping the window and the link alive
    Friend Sub Delay_MSec(ByVal iMSec As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            Application.DoEvents()
            vellenoComm.Poll()
            Threading.Thread.Sleep(1)
        Loop While sw.ElapsedMilliseconds < iMSec
    End Sub

    'Sends one command line and returns the drive's answer up to its prompt (">", or "?" for an error), kept
    'off the screen; "" when no full answer came within iTimeOut ms
    Friend Function strQuery(ByVal strCmd As String, ByVal iTimeOut As Integer) As String
        Dim iMode As Integer = iInputMode
        iInputMode = 5
        strRunPgm_Response = ""
        imsComm.Output = strCmd & vbCr
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until strRunPgm_Response.EndsWith(vbLf & ">") Or strRunPgm_Response.EndsWith(vbLf & "?") Or sw.ElapsedMilliseconds > iTimeOut
            Delay_MSec(2)
        Loop
        iInputMode = iMode
        Dim strAnswer As String = strRunPgm_Response
        strRunPgm_Response = ""
        Return If(sw.ElapsedMilliseconds > iTimeOut, "", strAnswer)
    End Function

    'Sends the lines one by one, each answered with the prompt, showing the progress; the number of the line
    'that got no answer or "?", or 0 when all went through
    Friend Function iSend_Lines(ByVal strLines As List(Of String), ByVal pb As ProgressBar) As Integer
        pb.Maximum = Math.Max(1, strLines.Count)
        For i As Integer = 0 To strLines.Count - 1
            If Not strQuery(strLines(i), 2000).EndsWith(">") Then Return i + 1
            pb.Value = i + 1
        Next
        Return 0
    End Function

    Private Sub vellenoComm_DataArrival(ByVal strData As String) Handles vellenoComm.DataArrival
        If iInputMode = 5 Then strRunPgm_Response &= strData Else vellenoComm.Display(strData)
        If bCapture_OK And swCapture IsNot Nothing Then swCapture.Write(strData)
    End Sub

    'Starts (True) writing everything received to strCAPT_FileName, or stops (False); the Transfer menu
    'shows Pause and Stop while it runs
    Friend Sub Set_Capture_Mode(ByVal bCapture As Boolean)
        If swCapture IsNot Nothing Then swCapture.Close()
        swCapture = Nothing
        If bCapture Then swCapture = New StreamWriter(strCAPT_FileName, False, System.Text.Encoding.GetEncoding(1252)) With {.AutoFlush = True}
        bCapture_OK = bCapture
        With frmDalleTix
            .mnuCapture.Visible = Not bCapture
            .mnuPauseCapture.Visible = bCapture
            .mnuPauseCapture.Text = "Pause Capture"
            .mnuStopCapture.Visible = bCapture
        End With
    End Sub

    'Pauses (True) or resumes (False) the capture
    Friend Sub Pause_Resume_Capture(ByVal bPause As Boolean)
        bCapture_OK = Not bPause
        frmDalleTix.mnuPauseCapture.Text = If(bPause, "Resume Capture", "Pause Capture")
    End Sub

    'Shows the captions of the terminal's current function-key group on the buttons
    Friend Sub Fill_Func_Keys()
        With ANSI_Win(iComNum())
            For k As Integer = 0 To 9
                Dim strCap As String = .FuncKey((.FuncGrp - 1) * 10 + k).Caption
                btnFunc(k).Text = If(String.IsNullOrEmpty(strCap), "F" & (k + 1), strCap)
            Next
        End With
    End Sub

    Private Sub btnFunc_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            iActiveCom = iComNum()
            iFunc_Index = sender.Tag
            My.Forms.frmFuncKeys.ShowDialog(frmDalleTix)
        Else
            Send_Func_Key(sender.Tag)
        End If
    End Sub

    Private Sub Screen_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F10 Then
            Send_Func_Key(e.KeyCode - Keys.F1 + 1)
            e.Handled = True
        End If
    End Sub

    'Sends function key n (1-10) of the current group with its control codes expanded: ^C ^G ^I ^J ^M ^[ are
    'the control characters; ^p and ^m pause 1 s and 50 ms, ^d<ms> the time given; ^c and ^o turn capture on
    'and off; ^f<n> sends key n, ^t<terminal>,<n> key n of another terminal; ^e1 starts the elapsed time and
    '^e0 shows it on the screen
    Friend Sub Send_Func_Key(ByVal n As Integer)
        Dim strData As String
        With ANSI_Win(iComNum())
            strData = .FuncKey((.FuncGrp - 1) * 10 + n - 1).Data & ""
        End With
        For Each M As Match In Regex.Matches(strData, "\^(e[01]|[df]\d*|t\d+,\d+|.)|[^^]+")
            Dim strArg As String = Mid(M.Value, 3)
            Select Case Microsoft.VisualBasic.Left(M.Value, 2)
                Case "^C", "^G", "^I", "^J", "^M", "^[" : imsComm.Output = Chr(Asc(M.Value(1)) - 64)
                Case "^p" : Delay_MSec(1000)
                Case "^m" : Delay_MSec(50)
                Case "^d" : Delay_MSec(Val(strArg))
                Case "^c" : Set_Capture_Mode(True)
                Case "^o" : Set_Capture_Mode(False)
                Case "^f" : If Val(strArg) >= 1 And Val(strArg) <= 10 Then Send_Func_Key(Val(strArg))
                Case "^t" : If Val(strArg) >= 1 And Val(strArg) <= iComm_Ct Then NT(Val(strArg)).CTLt.Send_Func_Key(Val(Mid(strArg, InStr(strArg, ",") + 1)))
                Case "^e"
                    If strArg = "1" Then swElapsed = Stopwatch.StartNew
                    If strArg = "0" And swElapsed IsNot Nothing Then vellenoComm.Display(vbLf & "Elapsed: " & swElapsed.ElapsedMilliseconds & " ms" & vbLf)
                Case Else : If Not M.Value.StartsWith("^") Then imsComm.Output = M.Value
            End Select
        Next
    End Sub

    'The terminal settings dialog: device, serial port and baud rate, or Ethernet with the drive's address and
    'the local card's; OK stores them in ANSI_Win and applies them through frmDalleTix.ApplyNewCommSettings
    Friend Sub Get_Set_Terminal_Settings(ByVal sender As Object)
        Dim i As Integer = iComNum()
        Dim dlg As New Form With {.Text = "Terminal Settings: " & ANSI_Win(i).Window.Name, .FormBorderStyle = FormBorderStyle.FixedDialog,
            .MaximizeBox = False, .MinimizeBox = False, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent,
            .ClientSize = New Size(320, 210)}
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}
        Dim cboDevice As New ComboBox With {.Name = "cboDevice", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 180}
        cboDevice.Items.AddRange({"LMDxM", "LMDAM", "LMDxP", "LMMxM", "MAI", "MDI", "MAMs", "LYNX/uLynx"})
        Dim nudPort As New NumericUpDown With {.Name = "nudPort", .Minimum = 1, .Maximum = 99}
        Dim cboBaud As New ComboBox With {.Name = "cboBaud", .DropDownStyle = ComboBoxStyle.DropDownList}
        cboBaud.Items.AddRange({"4800", "9600", "19200", "38400", "115200"})
        Dim ckbTCP As New CheckBox With {.Name = "ckbTCP", .Text = "Ethernet (TCP port 503)", .AutoSize = True}
        Dim txtIP As New TextBox With {.Name = "txtIP", .Width = 180}, txtNIC As New TextBox With {.Name = "txtNIC", .Width = 180}
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Height = 23}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Height = 23}
        With ANSI_Win(i)
            cboDevice.SelectedIndex = Math.Max(0, Math.Min(7, .Device - 1))
            nudPort.Value = Math.Max(1, Math.Min(99, .Port))
            cboBaud.SelectedItem = CStr(Val(.Settings))
            ckbTCP.Checked = .TCPIPEnabled
            txtIP.Text = .IPAddress
            txtNIC.Text = .NICIPAddress
        End With
        Dim strLabels() As String = {"Device", "Port (COM)", "Baud rate", "", "Drive address", "Local card", ""}
        Dim ctls() As Control = {cboDevice, nudPort, cboBaud, ckbTCP, txtIP, txtNIC, btnOK}
        For r As Integer = 0 To ctls.Length - 1
            tbl.Controls.Add(If(r = 6, CType(btnCancel, Control), New Label With {.Text = strLabels(r), .AutoSize = True}), 0, r)
            tbl.Controls.Add(ctls(r), 1, r)
        Next
        dlg.Controls.Add(tbl)
        dlg.AcceptButton = btnOK
        dlg.CancelButton = btnCancel
        If dlg.ShowDialog(frmDalleTix) = DialogResult.OK Then
            With ANSI_Win(i)
                .Device = cboDevice.SelectedIndex + 1
                .Port = nudPort.Value
                .Settings = cboBaud.Text & ",N,8,1"
                .TCPIPEnabled = ckbTCP.Checked
                .IPAddress = txtIP.Text
                .NICIPAddress = txtNIC.Text
            End With
            iActiveCom = i
            frmDalleTix.ApplyNewCommSettings(False)
            frmDalleTix.Configure_Main_Menu(2)
        End If
        dlg.Dispose()
    End Sub
End Class
