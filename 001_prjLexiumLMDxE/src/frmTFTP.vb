' Acts as a small read-only TFTP server that hands one chosen firmware file to an Ethernet device,
' and in a second mode watches UDP replies during a firmware upgrade. ClientSocket listens for UDP
' and raises Receive, which ProcReceive handles. A read request sends block 1, and each ACK then
' reopens the file to read and send the next 512-byte block. strServerTagStat carries the state
' across packets: "Null" when idle, "Send" while more full blocks remain, "Check end" once the
' last block has gone out. When blnUpgInProg is set, incoming packets are only checked for a fixed
' header, and SwapXfer sends data to port 503.
Imports System.Threading
Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports prjLexiumLMDxE.modEthernet.ClientSocket


Public Class frmTFTP

    'Variables holding socket information
    Dim ucByteER1() As Byte = {0, 5, 0, 1, 70, 105, 108, 101, 32, 110, 111, 116, 32, 102, 111, 117, 110, 100, 0}
    Dim iLenOfFile As Integer = Nothing
    ''' <summary>
    ''' Transfer state shared across Receive events: "Null" accepts a new read request, "Send" means
    ''' the next ACK gets another block, "Check end" means the next ACK finishes the transfer and
    ''' resets the state to "Null".
    ''' </summary>
    Dim strServerTagStat As String = "Null"
    Dim iBlock As Integer = Nothing
    Dim iNumOfBytes As Integer = Nothing
    ''' <summary>
    ''' Total file length, set on the read request and used as the denominator of the progress
    ''' percentage.
    ''' </summary>
    Dim iByteCount As Integer = Nothing

    Private l_EndPoint As New IPEndPoint(3232243969, 503)
    Private l_LocalEP As New IPEndPoint(0, 0)

    ''' <summary>
    ''' ProcReceive's parameter of the same name hides this field, so the handler reads the event's
    ''' buffer, not this one.
    ''' </summary>
    Public ucRcvBuf(1023) As Byte                           'Byte array to hold received data
    Private WithEvents csSockServer As New ClientSocket()    'Object from clientsocket.vb 

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub


    ''' <summary>
    ''' Exceptions from disconnecting or disposing are shown, not rethrown, so the form still
    ''' closes; DoEvents then processes pending window messages.
    ''' </summary>
    Private Sub frmTFTP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Close socket
            csSockServer.Disconnect(True)
            csSockServer.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Application.DoEvents()
    End Sub

    Private Sub frmTFTP_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested, txtMessage.HelpRequested, cboTFTPpath.HelpRequested, _
        cmdBrowse.HelpRequested, cmdClearText.HelpRequested, cmdHelp.HelpRequested, cmdQuit.HelpRequested, chkChinese.HelpRequested
        ' Marking the event handled stops it from also reaching parent controls, so F1 shows one
        ' help box.
        hlpevent.Handled = True     'Mono raises F1 on the focused control only
        MsgBox("Be sure that any firewall/antivirus security utilities on the local machine" & ControlChars.CrLf & _
        "allow for exceptions for this executable to ports: 68,69, 502, 503 and 504.", MsgBoxStyle.Information, "Help")
    End Sub

    Private Sub frmTFTP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Tag reports the outcome of setup: it stays "OK" unless binding the listener throws,
            ' in which case the catch sets "ERROR".
            Me.Tag = "OK"
            ' Plain TFTP mode talks to the device IP on the standard TFTP port 69 and offers
            ' strTftpd_path, while upgrade mode uses netRemotePort and strDownloadFile and falls
            ' back to the main form's IP box when no remote IP is set yet.
            If Not blnUpgInProg Then
                Me.Text = "TFTP Server"
                netRemoteIP = System.Net.IPAddress.Parse(strDeviceIP)
                netRemoteTFTPport = 69
                ' The form is handed to the socket as its synchronizing object before ListenUDP,
                ' so it is in place before any packet can arrive.
                csSockServer.SynchronizingObject = CType(Me, System.ComponentModel.ISynchronizeInvoke)
                csSockServer.ListenUDP()
                cboTFTPpath.Items.Add(strTftpd_path)
            Else
                Me.Text = "Ethernet Stack Firmware Upgrade"
                'If remote IP available then use or else use default
                If netRemoteIP Is Nothing Then
                    netRemoteIP = System.Net.IPAddress.Parse(frmMain.cboIPAddy.Text)
                End If
                netRemoteTFTPport = netRemotePort
                csSockServer.SynchronizingObject = CType(Me, System.ComponentModel.ISynchronizeInvoke)
                csSockServer.ListenUDP()
                cboTFTPpath.Items.Add(strDownloadFile)
            End If

            ' Exactly one item was just added in either branch, so index 0 selects it.
            cboTFTPpath.SelectedIndex = 0
            sslblConnInfo.Text = frmMain.txtConnectBox.Text
        Catch ex As System.Exception
            If Not blnUpgInProg Then
                MsgBox("Verify no other open application is listening to port 69 or a firewall is blocking this application from listening to port 69 and try again.", MsgBoxStyle.Critical, _
          "Can't bind socket.   UDP")
            Else

                MsgBox(ex.ToString)
            End If
            Me.Tag = "ERROR"

        End Try

    End Sub

    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        ' Close raises FormClosed, which disconnects and disposes the socket again, and any
        ' exception there is shown in a message box.
        csSockServer.Dispose()
        Me.Close()
    End Sub

    'Send socket UDP data
    Private Function send_socket(ByVal buf() As Byte, ByVal display As Integer) As Integer
        ' Returns the byte count reported by Send_UDP, or 0 when sending throws; display = 1 also
        ' shows the exception.
        Dim retbyte As Integer = 0

        'Need to create a end point.
        Try

            'wait prior to send to keep sequence.
            frmMain.msDelay(1)
            Dim r_RemEP As New IPEndPoint(netRemoteIP, 1025)

            '
            'Need to see how to send this within same port as listen.
            '

            retbyte = csSockServer.Send_UDP(r_RemEPxfer, buf)

        Catch e As System.Exception
            If display = 1 Then MsgBox(e.ToString)
        End Try

        Return retbyte

    End Function


    'Send socket UDP data
    Private Sub BlockProc(ByVal buf() As Byte)
        ' Define a UdpClient on port 1025.
        Dim receivingUdpClient As New UdpClient(1025)
        receivingUdpClient.Send(buf, buf.Length)
    End Sub

    Dim receivingUdpClient As UdpClient
    Dim RemoteIpEndPoint As New IPEndPoint(IPAddress.Any, 0)
    ''' <summary>
    ''' Dispatches on the TFTP opcode, whose low byte is buffer index 1 (byte 0 is not examined): 1
    ''' starts a transfer, 4 advances it, 5 reports a device error, while 2 and 0 are only logged
    ''' and 3 is ignored.
    ''' </summary>
    Private Sub ProcReceive(ByVal ucRcvBuf() As Byte) Handles csSockServer.Receive

        Dim strRcvData As String = ""
        Dim strStringToRec As String = ""
        Dim strStringRq As String = ""
        Dim strStringErr As String = ""
        Dim iCount As Integer = Nothing
        Dim iLenCopy As Integer = Nothing
        Dim iNumData As Integer = Nothing
        Dim ByteBuf As Byte()
        Dim strErrorCode As String = ""
        Dim iBlockPrefix As Integer
        Dim FileWrite As Integer = 1

        Dim iNextBlockNumHigh As Integer
        Dim iNextBlockNumLow As Integer


        'RRQ:[0] 01,[1] file name, [2] 0 term,[2] "octet",  [3] 0 term
        Dim iIndexFileName(1) As Integer
        Dim iIndexModeName(1) As Integer

        'DAT:[0] 03,[1] block no, [2] block no,[2]  data<0-512bytes>, [3] 0 term
        Dim iBlockNum(1) As Integer


        'ACK:[0] 04,[1] high block numb byte, [2] low block numb byte

        'ERR:[0] 05 [1]<2bytes> [2] msg<string> [3] 0 term


        'WRQ: [0] 02,[1] desired file name, 0, "octet",0

        Try

            'if min size packet
            If Not blnUpgInProg Then
                ' An empty buffer is ignored silently; anything shorter than 4 bytes, too small
                ' for an opcode plus two fields, is only logged below.
                If ucRcvBuf.Length < 1 Then Exit Sub

                'If data is less than 4 bytes then iNumData isn't passed correctly.
                iNumData = ucRcvBuf.Length

                'search for opcode
                'Parse options
                'WRQ - Write Request
                If iNumData < 4 Then
                    txtMessage.Text = "Request error. Data: " & strRcvData & ControlChars.CrLf & _
                    "Packet < 4 Bytes" & ControlChars.CrLf
                    Exit Sub
                End If

                'variables copied into a storeage byte
                Dim ucByteRcvd(2) As Byte
                ucByteRcvd(0) = ucRcvBuf(0)
                ucByteRcvd(1) = ucRcvBuf(1)

                If ucByteRcvd(1) = 2 Then

                    txtMessage.Text = "WRQ's are not allowed in this version. Data: " & strRcvData & ControlChars.CrLf

                ElseIf ucByteRcvd(1) = 0 Then
                    txtMessage.Text = "Opcode #0 is not a valid opcode. Data: " & strRcvData & ControlChars.CrLf


                ElseIf ucByteRcvd(1) = 1 Then '"RRQ - Read Request" 01,[1] file name, [2] 0 term,[2] "octet",  [3] 0 term

                    'search for file name 
                    For iCount = 2 To iNumData - 1
                        If ucRcvBuf(iCount) = 0 Then
                            ' Records the index of the last file-name character, so the mode
                            ' string starts two bytes later, after the zero terminator. Example:
                            ' 0,1,'a','b',0,'o',... gives 3, and the mode scan starts at index 5.
                            iIndexFileName(1) = iCount - 1
                            Exit For
                        Else
                            strStringRq = strStringRq & Chr(ucRcvBuf(iCount)).ToString
                        End If
                    Next

                    iLenCopy = Len(strStringRq)

                    txtMessage.Text = strStringHoldingREG1


                    txtMessage.Text = "CAUTION: Do not cycle power while Ethernet firmware is updating." & ControlChars.CrLf & _
               "Failure to complete Ethernet firmware update can result in a non-functioning" & ControlChars.CrLf & _
               "unit and will require an upgrade restart." & ControlChars.CrLf & txtMessage.Text

                    txtMessage.Text = "RRQ Detected" & ControlChars.CrLf & txtMessage.Text
                    ' A request that arrives while a transfer is running (state not "Null") is
                    ' logged but not served.
                    If strServerTagStat <> "Null" Then Exit Sub

                    'search for data string "octet"
                    For iCount = iIndexFileName(1) + 2 To iNumData - 1
                        If ucRcvBuf(iCount) = 0 Then
                            iIndexModeName(1) = iCount - 1
                            Exit For
                        Else
                            strStringToRec = strStringToRec & Chr(ucRcvBuf(iCount)).ToString
                        End If
                    Next

                    'if octet request
                    If strStringToRec = ("octet") Then

                        ' The name the device asks for must equal the file name picked with
                        ' Browse, but the bytes served come from the full path strTftpd_path.
                        If (Not strStringRq = strTftpd_file) Then
                            'giving visible access to file names used
                            txtMessage.Text = "Requested file by Ethernet device: " & strStringRq & " | File selected with this interface: " & strTftpd_file & ControlChars.CrLf & txtMessage.Text
                            txtMessage.Text = "File requested by device doesn’t match file name selected by TFTP server interface." & ControlChars.CrLf & txtMessage.Text
                            sslblConnInfo.Text = "No connection."
                            ' After the mismatch the fixed ucByteER1 packet is sent and the socket
                            ' disposed, so this form handles no further packets.
                            send_socket(ucByteER1, 1)
                            csSockServer.Dispose()

                            Exit Sub

                        End If

                        'Open binary file for reading.
                        FileWrite = FreeFile()
                        FileOpen(FileWrite, strTftpd_path, OpenMode.Binary)

                        'gets file length
                        iLenOfFile = LOF(FileWrite)
                        iNumOfBytes = iLenOfFile

                        ' Nothing has been read yet right after FileOpen, so this is the whole
                        ' file length. A file under 512 bytes fits in one short block and goes
                        ' straight to "Check end"; otherwise block 1 is a full 512 bytes and the
                        ' state becomes "Send".
                        If ((iLenOfFile - Loc(FileWrite)) < 512) Then
                            'populate packet with small amount of bytes.
                            strStringErr = Space((iLenOfFile - Loc(FileWrite)))
                            strServerTagStat = "Check end"
                            iByteCount = iLenOfFile - Loc(FileWrite)
                            iNumOfBytes = iByteCount
                        Else
                            'populate packet with 512 bytes.
                            strStringErr = Space(512)
                            strServerTagStat = "Send"

                            'pre increments iNumOfBytes to improve speed. Removes 1 block count.
                            iByteCount = iLenOfFile - Loc(FileWrite)
                            iNumOfBytes = 512
                        End If

                        'Read 512 bytes into stringstream
                        FileGet(FileWrite, strStringErr)

                        'add block data
                        strStringErr = (Chr(0) & Chr(3) & Chr(0) & Chr(1) & strStringErr)

                        ByteBuf = System.Text.Encoding.GetEncoding(1252).GetBytes(strStringErr)

                        ' Only block 1 is sent here; each later block is sent from the ACK branch
                        ' when the device acknowledges the previous one.
                        send_socket(ByteBuf, 1)

                        ' FileClose takes file numbers as a parameter array, so the handle is
                        ' wrapped in a one-element array.
                        Dim iFileWrite() As Integer = {1}
                        iFileWrite(0) = FileWrite

                        'Close file
                        FileClose(iFileWrite)

                    Else

                        'Only octet requests are used in TFTP
                        txtMessage.Text = "Only octet requests accepted." & ControlChars.CrLf & txtMessage.Text
                        sslblConnInfo.Text = "No connection."
                        Exit Sub

                    End If

                ElseIf ucByteRcvd(1) = 3 Then '"DATA" iRRQ,iNumOfBytes,iDat 


                ElseIf ucByteRcvd(1) = 4 Then ' "ACK" iRRQ,iNumOfBytes,iDat

                    ' The ACK for the last block ends the transfer: the listener thread is
                    ' stopped, the socket disposed and the state returned to "Null". The block
                    ' number in this final ACK is not checked.
                    If strServerTagStat = ("Check end") Then
                        'close thread
                        'close file

                        csSockServer.ThreadUDPstat(False)

                        txtMessage.Text = "Transfer complete. Connection closing. Click 'Close' to hide server form." & ControlChars.CrLf & txtMessage.Text
                        txtMessage.Text = "Cycle power on unit and connect to configure." & ControlChars.CrLf & txtMessage.Text
                        strServerTagStat = "Null"
                        sspbFlood.Value = 100
                        sspbFlood.ToolTipText = "100% Complete"
                        sslblConnInfo.Text = "No connection."
                        csSockServer.Dispose()
                        'Close file
                        Try
                            Dim iCloseFile() As Integer = {1}
                            iCloseFile(0) = FileWrite
                            ' Any error from closing the file is ignored so that completion is
                            ' still reported.
                            FileClose(iCloseFile)
                        Catch

                        End Try

                        MsgBox("Transfer complete. Connection closing. Click 'Close' to hide server form." & ControlChars.CrLf & _
                       "Cycle power on unit and connect to configure." & ControlChars.CrLf & _
                       "Unit will now be set to factory Ethernet defaults.", MsgBoxStyle.Information, _
                       "Complete")

                        Exit Sub

                    ElseIf strServerTagStat = "Send" Then

                        ' The acknowledged block number arrives big-endian in bytes 2 and 3, and
                        ' the next block is that number plus one with a carry into the high byte.
                        ' Example: ACK 0,255 gives next block high 1, low 0, which is block 256.
                        iNextBlockNumHigh = ucRcvBuf(2)
                        iNextBlockNumLow = ucRcvBuf(3)

                        iNextBlockNumLow += 1

                        If iNextBlockNumLow = 256 Then
                            iNextBlockNumLow = 0
                            iNextBlockNumHigh += 1
                        End If

                        iBlockNum(1) = iNextBlockNumHigh
                        iBlockNum(1) *= 256
                        iBlockNum(1) += iNextBlockNumLow
                        ' The file is reopened for every block; block n starts at 1-based position
                        ' n*512-511, so block 2 reads from byte 513. iBlockPrefix is the number of
                        ' bytes from that position to the end, minus one.
                        FileWrite = FreeFile()
                        FileOpen(FileWrite, strTftpd_path, OpenMode.Binary)
                        'calculate block num high nib and low nib.

                        iBlockPrefix = LOF(FileWrite) - (((iBlockNum(1) * 512) - 511))

                        sslblConnInfo.Text = "Ethernet application firmware update in progress! Do not close or remove power!"


                        ' Example with a 1300-byte file: block 2 has iBlockPrefix 787 and sends
                        ' 512 bytes, then block 3 has 275 and sends 276 bytes and switches to
                        ' "Check end". A 1024-byte file gets 511 for block 2, which is still a
                        ' full block, then -1 for block 3, which sends a data packet with no
                        ' payload as the final block.
                        If iBlockPrefix < 511 Then
                            'populate packet with small amount of bytes.
                            strStringErr = Space((iBlockPrefix + 1))
                            'Read data into stringstream
                            FileGet(FileWrite, strStringErr, ((iBlockNum(1) * 512) - 511))

                            'add block data
                            strStringErr = (Chr(0) & Chr(3) & Chr(iNextBlockNumHigh) & Chr(iNextBlockNumLow) & strStringErr)

                            'change the send to last pack
                            strServerTagStat = "Check end"
                        Else



                            'populate packet with 512 bytes.
                            strStringErr = Space(512)
                            'Read 512 bytes into stringstream
                            FileGet(FileWrite, strStringErr, ((iBlockNum(1) * 512) - 511))

                            'add block data
                            strStringErr = (Chr(0) & Chr(3) & Chr(iNextBlockNumHigh) & Chr(iNextBlockNumLow) & strStringErr)

                            strServerTagStat = "Send"

                        End If
                        'pre increments iNumOfBytes to improve speed. Removes 1 block count.
                        iNumOfBytes = iNumOfBytes + 512
                        ' iNumOfBytes grows by 512 per block sent, so the percentage can pass 100
                        ' on the last block; the bar is capped at 100. Example: 1300 bytes, after
                        ' block 2 it is 1024/1300, about 78.8 percent.
                        If CInt(100 * (iNumOfBytes / iByteCount)) < 100 Then
                            sspbFlood.Value = (100 * (iNumOfBytes / iByteCount))
                        Else
                            sspbFlood.Value = 100
                        End If

                        sspbFlood.ToolTipText = Format(100 * (iNumOfBytes / iByteCount), "0.0") & "% Complete"
                        ' Code page 1252 maps each character back to the byte that FileGet and Chr
                        ' read into the string.
                        ByteBuf = System.Text.Encoding.GetEncoding(1252).GetBytes(strStringErr)

                        send_socket(ByteBuf, 1)

                        Dim iFileWrite() As Integer = {1}
                        iFileWrite(0) = FileWrite

                        'Close file
                        FileClose(iFileWrite)


                    End If

                ElseIf ucByteRcvd(1) = 5 Then '"ERR"

                    ' The error packet is laid out as opcode, a two-byte error code in bytes 2 and
                    ' 3, then a message read from byte 4 up to its zero terminator; all three
                    ' parts are shown in the log.
                    sslblConnInfo.Text = "No connection."

                    'size does not meet minimum requirements
                    If iNumData < 4 Then
                        Exit Sub
                    End If
                    'search for error code
                    For iCount = 4 To iNumData - 1
                        If ucRcvBuf(iCount) = 0 Then
                            Exit For
                        Else
                            strErrorCode = strErrorCode & Chr(ucRcvBuf(iCount)).ToString
                        End If
                    Next

                    txtMessage.Text = "Error Opcode received. (Err code<2bytes>,msg<string>,0x0 term byte" & ControlChars.CrLf & "Error packet: " & ucRcvBuf(2).ToString & " " & ucRcvBuf(3).ToString & " , " & strErrorCode & ", " & ucRcvBuf(iNumData - 1).ToString & ControlChars.CrLf & txtMessage.Text

                    'close file for reading and writing
                    Try
                        Dim iCloseFile() As Integer = {1}
                        iCloseFile(0) = FileWrite
                        ' Closing is attempted in case a file is open, and any failure is ignored.
                        FileClose(iCloseFile)
                    Catch

                    End Try

                End If
            Else

                ' During an upgrade, replies are not parsed as TFTP: a packet starting with a
                ' fixed four-byte header sets blnUpgACK, and anything else of four or more bytes
                ' stops the listener thread and disposes the socket. Packets shorter than 4 bytes
                ' are ignored.
                iNumData = ucRcvBuf.Length
                If iNumData < 4 Then Exit Sub
                'check if image is EDP upgrade

                If ucRcvBuf(0) = 181 And ucRcvBuf(1) = 85 And ucRcvBuf(2) = 71 And ucRcvBuf(3) = 6 Then
                    blnUpgACK = True
                Else
                    csSockServer.ThreadUDPstat(False)
                    csSockServer.Dispose()
                End If


            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Public Sub SwapXfer(ByVal buf() As Byte)
        Try
            Dim bytretcnt As Integer = 0
            ' Uses the same socket as the listener but addresses the remote device on port 503,
            ' not the TFTP port.
            Dim l_RemoteEP As New IPEndPoint(netRemoteIP, 503)
            bytretcnt = csSockServer.Send_UDP(l_RemoteEP, buf)
        Catch ex As System.Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The full path is what a read request opens, and the bare file name is what the device's
    ''' requested name is compared against; each pick is appended to the combo box and selected.
    ''' </summary>
    Public Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        Try


            dlgOpenFileFirmware.Filter = "Ethernet upgrade files(*.S19)|*.S19;"
            dlgOpenFileFirmware.InitialDirectory = strTftpd_path
            If dlgOpenFileFirmware.ShowDialog = Windows.Forms.DialogResult.OK Then

                strTftpd_path = dlgOpenFileFirmware.FileName
                strTftpd_file = Path.GetFileName(dlgOpenFileFirmware.FileName)
                cboTFTPpath.Items.Add(strTftpd_path)
                cboTFTPpath.SelectedIndex = cboTFTPpath.Items.Count - 1
            End If
        Catch Excep As Exception
            MsgBox(Excep.ToString)
        End Try

    End Sub

    Private Sub cmdClearText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearText.Click
        txtMessage.Text = ""
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Dim strPDFpath As String
        strPDFpath = Path.Combine(strInstDir, "firewall.pdf")
        Try
            ' Process.Start opens the PDF through the shell's file association, so failure covers
            ' both a missing file and no registered viewer.
            Process.Start(strPDFpath)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, _
                   "Requires Adobe Reader or File not Found.")
        End Try
    End Sub


End Class
