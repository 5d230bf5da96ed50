''' <summary>
''' Guides the user through setting a drive's shaft-flat offset over the serial port or TCP link of
''' a chosen terminal, driven by iStage. Stage 0 retries the connection. Stage 1 sends de=0. Stage 2
''' sends a chain of commands, polls until motion stops, reads c1, writes the derived fs value and
''' checks it by reading it back. Every command goes through bSendComm, which clears strSF_Response
''' first; replies are appended by the serial DataReceived handler, the socket Receive handler or
''' the polling inside Delay_MSec. The terminal's own link is closed while this form holds the port
''' and is restored to its earlier state (bConnected) on Done or on a terminal change.
''' </summary>
Public Class frmSetShaftFlat

    ''' <summary>
    ''' Wizard step read by btnNext_Click: 0 = not connected, 1 = connected, 2 = shaft positioned by
    ''' hand, 3 = offset written and verified.
    ''' </summary>
    Private iStage As Integer
    Private iActCom As Integer
    Private iVM As Integer
    Private iMS As Integer
    Private iEE As Integer
    ''' <summary>
    ''' True while the stage-2 polling loop keeps waiting for the drive to report that motion has
    ''' ended.
    ''' </summary>
    Private bMV As Boolean = False
    Private iC1 As Integer
    Private iFS As Integer
    Private iShaftFlat As Integer
    Private strVer As String = ""
    Private strCmd As String = ""
    Private iInpMd As Integer
    ''' <summary>
    ''' Caret position in rtbFindFlat where the next progress dot is inserted; it moves one place
    ''' per poll.
    ''' </summary>
    Private iMovingPos As Integer
    Private iDelay As Integer
    ''' <summary>
    ''' Set by Timer3_Tick or btnDone_Click; it ends the wait loop inside Delay_MSec.
    ''' </summary>
    Private bDelayDone As Boolean
    ''' <summary>
    ''' Accumulates every reply received since the last bSendComm call, which empties it before each
    ''' send.
    ''' </summary>
    Private strSF_Response As String = ""
    ''' <summary>
    ''' Maps a comm index (1 to iComm_Ct) to its entry in cboCurrentTerminal; 0 means that terminal
    ''' is not listed.
    ''' </summary>
    Private iPtrArray(StartUpModule.iComm_Ct) As Integer
    ''' <summary>
    ''' The terminal's Connected state captured before this form takes over the link, so it can be
    ''' restored later.
    ''' </summary>
    Private bConnected As Boolean = False
    Private WithEvents SFSock As New modEthernet.ClientSocket
    Private EndPt As System.Net.IPEndPoint

    Private Sub frmSetShaftFlat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iActCom = iActiveCom
        With cboCurrentTerminal
            .Items.Clear()
            .Items.Add("select terminal...")
            Dim ptr As Integer = 0
            ' Only devices of type 1, 2 or 4 are listed; ptr counts them, so entry 0 stays the
            ' prompt. For example, if terminals 1 and 3 qualify, iPtrArray(1) = 1 and iPtrArray(3)
            ' = 2.
            For i = 1 To iComm_Ct
                iPtrArray(i) = 0
                If ANSI_Win(i).Device = 1 Or ANSI_Win(i).Device = 2 Or ANSI_Win(i).Device = 4 Then
                    ptr = ptr + 1
                    .Items.Add(ANSI_Win(i).Window.Name)
                    iPtrArray(i) = ptr
                End If
            Next
            ' Setting SelectedIndex raises SelectedIndexChanged, but iActCom already equals the
            ' matched terminal, so that handler does not reconnect.
            If iPtrArray(iActCom) <> 0 Then
                .SelectedIndex = iPtrArray(iActCom)
            Else
                .SelectedIndex = 0
            End If
        End With
        With spShaftFlat
            .PortName = "COM" & CStr(ANSI_Win(iActCom).Port)
            ' Val takes the leading number of the Settings text as the baud rate.
            .BaudRate = Val(ANSI_Win(iActCom).Settings)
            .Parity = IO.Ports.Parity.None
            .DataBits = 8
            .StopBits = IO.Ports.StopBits.One
        End With
        btnNext.Enabled = False
        With rtbFindFlat
            If cboCurrentTerminal.SelectedIndex = 0 Then
                iStage = 0
                .SelectionColor = Color.DarkRed
                .SelectedText = "Select Terminal to Use."
            Else
                iStage = 1
                If bEstablish_Connection() = False Then
                    .SelectionColor = Color.Red
                    .SelectedText = "Failed to Connect" & vbCrLf & vbCrLf
                    .SelectionColor = Color.Black
                    .SelectedText = "Select another Terminal"
                    iStage = 0
                Else
                    .SelectedText = "Connected" & vbCrLf & vbCrLf
                    .SelectedText = "Press ""Next"""
                    btnNext.Enabled = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Shows the IP address for TCP terminals, otherwise the port number and baud rate, in the
    ''' status strip.
    ''' </summary>
    Private Sub ShowSettings()
        If ANSI_Win(iActCom).TCPIPEnabled Then
            tsslPortSettings.Text = ANSI_Win(iActCom).IPAddress
        Else
            tsslPortSettings.Text = ANSI_Win(iActCom).Port.ToString & " : " & spShaftFlat.BaudRate.ToString
        End If
    End Sub
    ''' <summary>
    ''' Saves the terminal's connection state, releases the terminal's own link and waits one
    ''' second, then opens this form's link. Returns False without trying when no terminal is active
    ''' (iActCom = 0).
    ''' </summary>
    Private Function bEstablish_Connection() As Boolean
        rtbFindFlat.SelectionColor = Color.DarkBlue
        rtbFindFlat.SelectedText = "Establishing connection..."
        bEstablish_Connection = False
        If iActCom > 0 Then
            With NT(iActCom).CTLt
                bConnected = ANSI_Win(iActCom).Connected
                .Connect_Comm(False)
                .Delay_MSec(1000)
            End With
            If ANSI_Win(iActCom).TCPIPEnabled Then
                ' The per-command wait used by every later bSendComm call; TCP gets 200 ms, serial
                ' 50 ms.
                iDelay = 200
            Else
                iDelay = 50
            End If
            ShowSettings()
            bEstablish_Connection = bConnect_Comm(True)

        End If
    End Function
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim bOK As Boolean = False
        ' Each branch below re-enables the button only on the path where the user may continue.
        btnNext.Enabled = False
        With rtbFindFlat
            Select Case iStage
                Case 0
                    iStage = 1
                    If bEstablish_Connection() = False Then
                        .SelectionColor = Color.Red
                        .SelectedText = "Failed to Connect" & vbCrLf & vbCrLf
                        .SelectionColor = Color.Black
                        .SelectedText = "Select another Terminal" & vbCrLf & vbCrLf
                        iStage = 0
                    End If
                    btnNext.Enabled = True
                    .SelectedText = "Press ""Next"""
                    .ScrollToCaret()
                Case 1
                    ' If the send fails, iStage stays 1 and btnNext stays disabled.
                    If bSendComm("de=0" & vbCr, iDelay) Then
                        .SelectionColor = Color.Black
                        .SelectedText = vbCrLf & vbCrLf & "The drive is now disabled" & vbCrLf
                        .SelectedText = "(shaft should rotate freely)" & vbCrLf & vbCrLf
                        .SelectionColor = Color.Blue
                        .SelectedText = "Manually Rotate Shaft-Flat to the desired" & vbCrLf
                        .SelectionColor = Color.Blue
                        .SelectedText = "Position" & vbCrLf & vbCrLf
                        btnNext.Enabled = True
                        .SelectionColor = Color.Black
                        .SelectedText = "Press ""Next"" when ready"
                        .ScrollToCaret()
                        iStage = 2
                    Else
                        .SelectionColor = Color.Red
                        .SelectedText = vbCrLf & vbCrLf & "Communication Failed!" & vbCrLf & vbCrLf
                    End If
                Case 2
                    .SelectionColor = Color.Blue
                    .SelectedText = vbCrLf & vbCrLf & "The drive will now rotate to the Index!" & vbCrLf
                    .SelectionColor = Color.Blue
                    .SelectedText = "DO NOT TOUCH SHAFT!" & vbCrLf & vbCrLf
                    .ScrollToCaret()
                    With NT(iActCom).CTLt
                        ' Each command runs only if the previous one succeeded, so the first
                        ' failure skips all the rest and leaves iStage at 2.
                        If bSendComm("ee=0" & vbCr, iDelay) Then
                            If bSendComm("ms=256" & vbCr, iDelay) Then
                                If bSendComm("vm=100000" & vbCr, iDelay) Then
                                    If bSendComm("c1=0" & vbCr, iDelay) Then
                                        If bSendComm("de=1" & vbCr, iDelay) Then
                                            If bSendComm("hi 3" & vbCr, iDelay) Then
                                                rtbFindFlat.SelectionColor = Color.Red
                                                rtbFindFlat.SelectedText = "Moving   "
                                                ' Records the caret just after "Moving   " so the
                                                ' progress dots are inserted there rather than after
                                                ' the following blank lines.
                                                iMovingPos = rtbFindFlat.SelectionStart
                                                rtbFindFlat.SelectedText = vbCrLf & vbCrLf
                                                rtbFindFlat.ScrollToCaret()
                                                'Wait until done moving!
                                                bMV = True
                                                ' Polls "pr mv" every 300 ms until the reply reads
                                                ' 0, or until bSendComm returns False. Press Done to
                                                ' leave the loop.
                                                Do While bMV
                                                    If IsDisposed Then Exit Sub     'Done was pressed
                                                    iMovingPos = iMovingPos + 1
                                                    rtbFindFlat.SelectionColor = Color.Red
                                                    rtbFindFlat.SelectionStart = iMovingPos
                                                    rtbFindFlat.SelectedText = "•"
                                                    If bSendComm("pr mv" & vbCr, 300) Then
                                                        ' The value is read from the text after the first
                                                        ' CR; with no CR, InStr gives 0 and the whole reply
                                                        ' is parsed. Val returns 0 for empty or non-numeric
                                                        ' text, so a missing reply also ends the loop.
                                                        bMV = Val(Mid(strSF_Response, InStr(strSF_Response, vbCr) + 1)) <> 0
                                                    Else
                                                        bMV = False     'the link is lost
                                                    End If
                                                Loop
                                                If bSendComm("pr c1" & vbCr, iDelay) Then
                                                    iC1 = Val(Mid(strSF_Response, InStr(strSF_Response, vbCr) + 1))
                                                    ' Readings above 25600 give 51200 - c1, all others
                                                    ' -c1. For example, c1 = 30000 gives 21200, and c1 =
                                                    ' 1000 gives -1000.
                                                    If iC1 > 25600 Then
                                                        iShaftFlat = 51200 - iC1
                                                    Else
                                                        iShaftFlat = 0 - iC1
                                                    End If
                                                    txtFindFlat.Text = iShaftFlat.ToString
                                                    ' A longer 1000 ms wait follows this write before
                                                    ' the value is read back.
                                                    If bSendComm("fs=" & iShaftFlat.ToString & vbCr, 1000) Then
                                                        If bSendComm("pr fs" & vbCr, iDelay) Then
                                                            iFS = Val(Mid(strSF_Response, InStr(strSF_Response, vbCr) + 1))
                                                            ' Stage 3 is reached only when the drive answered and
                                                            ' its read-back matches exactly what was written. Any
                                                            ' break in the chain leaves iStage at 2 with btnNext
                                                            ' disabled.
                                                            If iFS = iShaftFlat And strSF_Response.Length > 0 Then
                                                                iStage = 3
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End With
                    ' Both outcomes leave btnNext disabled, so the only way forward from here is
                    ' Done.
                    If iStage = 3 Then
                        .SelectionColor = Color.Blue
                        .SelectedText = vbCrLf & vbCrLf & "Shaft-Flat to Index Offset Set and Saved." & vbCrLf
                        .SelectionColor = Color.Blue
                        .SelectedText = "Use the Home to shaft Flat (HF <type>)" & vbCrLf & vbCrLf
                        .SelectionColor = Color.Black
                        .SelectedText = "Press Done"
                        rtbFindFlat.ScrollToCaret()
                    Else
                        .SelectionColor = Color.Red
                        .SelectedText = vbCrLf & vbCrLf & "Communication Failed!" & vbCrLf & vbCrLf
                    End If
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Closes this form's link, returns the terminal's link to the state it had before this form
    ''' took it, stops the timers, then closes the form.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        bConnect_Comm(False)
        Delay_MSec(1000)
        If iActCom > 0 Then
            With NT(iActCom).CTLt
                .Connect_Comm(bConnected)
                .Delay_MSec(1000)
            End With
            Timer3.Stop()
            Timer4.Stop()
            Timer5.Stop()
            ' Releases any Delay_MSec wait still running inside the Next handler's loop, so that
            ' loop can reach its IsDisposed check.
            bDelayDone = True
        End If
        Application.DoEvents()
        Close()     'FormClosed disposes it; on Mono a plain Dispose leaves the main window disabled
    End Sub

    Private Sub frmSetShaftFlat_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    ''' <summary>
    ''' Appends whatever serial text is waiting to strSF_Response and marks the receive indicator.
    ''' </summary>
    Private Sub spRamViewer_DataReceived(ByVal sender As Object, ByVal e As IO.Ports.SerialDataReceivedEventArgs) Handles spShaftFlat.DataReceived
        tsslRx.Text = "•"
        With spShaftFlat
            If .IsOpen Then
                If .BytesToRead > 0 Then
                    Dim strMsg As String = .ReadExisting
                    strSF_Response = strSF_Response & strMsg
                End If
            End If
        End With
    End Sub
    '*****************************************
    Private Sub SFSock_DataArrival1(ByVal bytComm() As Byte) Handles SFSock.Receive
        tsslRx.Text = "•"
        strSF_Response = strSF_Response & strByteArray_To_String(bytComm, 0)
    End Sub
    Delegate Sub WriteRXDelegate(ByVal strMsg As String)
    ''' <summary>
    ''' When called from a non-UI thread, re-invokes itself on the form's thread through Invoke
    ''' before setting the receive indicator.
    ''' </summary>
    Private Sub Write_RX(ByVal strMsg As String)
        If Me.ssShaftFlat.InvokeRequired Then
            Dim d As New WriteRXDelegate(AddressOf Write_RX)
            Me.Invoke(d, New Object() {strMsg})
        Else
            tsslRx.Text = strMsg
        End If
    End Sub
    ''' <summary>
    ''' Clears the receive indicator on each tick, so the dot set on arrival only flashes.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Write_RX("")
    End Sub
    Delegate Sub WriteTXDelegate(ByVal strMsg As String)
    ''' <summary>
    ''' Same marshalling as Write_RX, for the transmit indicator.
    ''' </summary>
    Private Sub Write_TX(ByVal strMsg As String)
        If Me.ssShaftFlat.InvokeRequired Then
            Dim d As New WriteTXDelegate(AddressOf Write_TX)
            Me.Invoke(d, New Object() {strMsg})
        Else
            tsslTx.Text = strMsg
        End If
    End Sub
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Write_TX("")
    End Sub
    ''' <summary>
    ''' Opens or closes this form's link for the active terminal. Returns True when no exception
    ''' occurs; on an exception it shows the error message and returns False.
    ''' </summary>
    Private Function bConnect_Comm(ByVal bConnect As Boolean) As Boolean
        bConnect_Comm = False
        Try
            If bConnect Then
                Timer4.Start()
                Timer5.Start()
                If ANSI_Win(iActCom).TCPIPEnabled Then
                    ' TCP mode first releases the serial port and any earlier socket, then binds
                    ' to the terminal's NIC address with port 0 so the system picks the local
                    ' port.
                    If spShaftFlat.IsOpen Then spShaftFlat.Close()
                    SFSock.Disconnect(False)
                    EndPt = New Net.IPEndPoint(Net.IPAddress.Parse(ANSI_Win(iActCom).NICIPAddress), 0)
                    SFSock.Bind(EndPt)
                    ' The remote end is the terminal's IP address on port 503.
                    EndPt = New Net.IPEndPoint(Net.IPAddress.Parse(ANSI_Win(iActCom).IPAddress), 503)
                    SFSock.Connect(EndPt)
                    SFSock.SynchronizingObject = Me
                    Application.DoEvents()
                Else
                    If Not spShaftFlat.IsOpen Then
                        spShaftFlat.Open()
                    End If
                End If
            Else
                ' Stopping Timer4 and Timer5 is why both indicators are cleared by hand here.
                Timer4.Stop()
                Timer5.Stop()
                tsslRx.Text = ""
                tsslTx.Text = ""
                If ANSI_Win(iActCom).TCPIPEnabled Then
                    SFSock.Disconnect(False)
                Else
                    spShaftFlat.Close()
                End If
            End If
            bConnect_Comm = True
        Catch ex As Exception
            If Err.Number > 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Information)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends one command and waits so the reply can arrive in strSF_Response. Returns True unless
    ''' an exception is raised. The iDelay parameter hides the field of the same name; callers pass
    ''' the field in explicitly.
    ''' </summary>
    Private Function bSendComm(ByVal strMsg As String, Optional ByVal iDelay As Integer = 50) As Boolean
        bSendComm = False
        ' Clearing here means anything parsed after the call belongs to this command only.
        strSF_Response = ""
        Try
            bSendComm = True
            If ANSI_Win(iActCom).TCPIPEnabled Then
                ' TCP sends the whole string at once, encoded with the system's default code page,
                ' then waits iDelay.
                SFSock.Send(System.Text.Encoding.GetEncoding(0).GetBytes(strMsg))
                Delay_MSec(iDelay)
            Else
                Dim t As String
                ' Serial mode writes one character at a time and pauses only after a CR or Chr(3);
                ' the commands here all end in vbCr, so the wait comes once, after the full
                ' command.
                For i As Integer = 1 To Len(strMsg)
                    tsslTx.Text = "•"
                    t = Mid(strMsg, i, 1)
                    spShaftFlat.Write(t)
                    If t = vbCr Then
                        If iDelay > 0 Then Delay_MSec(iDelay)
                    ElseIf t = Chr(3) Then
                        If iDelay > 0 Then Delay_MSec(iDelay)
                    End If
                Next
            End If
        Catch ex As Exception
            If Err.Number > 0 Then
                bSendComm = False
                MDMsgBox("Lost Communications!", MsgBoxStyle.Information, "Lost Comm", False, "")
            End If
        End Try
    End Function
    ''' <summary>
    ''' Waits without blocking the UI: it starts Timer3 and pumps messages until the tick sets
    ''' bDelayDone. Clicks and other handlers can run during the wait. A value of 0 or less returns
    ''' at once.
    ''' </summary>
    Private Sub Delay_MSec(ByVal lMSec As Long)
        If lMSec > 0 Then
            bDelayDone = False
            Timer3.Interval = lMSec
            Timer3.Enabled = True
            Do While Not bDelayDone
                Application.DoEvents()
                If spShaftFlat.IsOpen AndAlso spShaftFlat.BytesToRead > 0 Then strSF_Response &= spShaftFlat.ReadExisting     'Mono raises no DataReceived
            Loop
        End If
    End Sub
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Stopping the timer makes it fire only once per Delay_MSec call.
        Timer3.Stop()
        bDelayDone = True
    End Sub

    ''' <summary>
    ''' Finds the comm index whose list entry matches the selection; the prompt at entry 0 matches
    ''' none, so choosing it does nothing.
    ''' </summary>
    Private Sub cboCurrentTerminal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCurrentTerminal.SelectedIndexChanged
        Dim tempActCom As Integer = 0
        For i As Integer = 1 To iComm_Ct
            If iPtrArray(i) > 0 AndAlso iPtrArray(i) = cboCurrentTerminal.SelectedIndex Then tempActCom = i
        Next
        If tempActCom > 0 Then
            If iActCom <> tempActCom Then
                rtbFindFlat.Text = ""
                Application.DoEvents()
                bConnect_Comm(False)
                Delay_MSec(1000)
                ' Must run before iActCom is reassigned, so the previous terminal gets its own
                ' link back in its saved state.
                NT(iActCom).CTLt.Connect_Comm(bConnected)
                iActCom = tempActCom
                Delay_MSec(1000)
                With spShaftFlat
                    ' The serial port is reconfigured from the new terminal's settings before
                    ' bEstablish_Connection opens it.
                    .PortName = "COM" & CStr(ANSI_Win(iActCom).Port)
                    .BaudRate = Val(ANSI_Win(iActCom).Settings)
                    .Parity = IO.Ports.Parity.None
                    .DataBits = 8
                    .StopBits = IO.Ports.StopBits.One
                End With
                With rtbFindFlat
                    If bEstablish_Connection() = False Then
                        .SelectionColor = Color.Red
                        .SelectedText = "Failed to Connect" & vbCrLf & vbCrLf
                        .SelectionColor = Color.Black
                        .SelectedText = "Select another Terminal" & vbCrLf
                        iStage = 0
                        btnNext.Enabled = False
                    Else
                        .SelectedText = "Connected" & vbCrLf & vbCrLf
                        .SelectedText = "Press ""Next"""
                        btnNext.Enabled = True
                        iStage = 1
                    End If
                End With
            End If
        End If

    End Sub
End Class
