Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Xunit
Imports prjLexiumLMDxE
Imports prjLexiumLMDxE.My

'Drives frmMain and frmTFTP as the program joins them, with curl as the TFTP client of a device.
Public Class TftpTests
    Implements IDisposable
    ''' <summary>
    ''' Filled by watcher_Tick; tests assert it is empty when no dialog should appear, or read its
    ''' entries by index in the order the boxes were closed.
    ''' </summary>
    Private ReadOnly msgs As New List(Of String)     'texts of the message boxes closed by the watcher
    ''' <summary>
    ''' Temp folder for the served and downloaded files; CreateDirectory in New leaves an existing
    ''' folder in place.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "lmdxe_tests")
    ''' <summary>
    ''' A Windows Forms timer, so its ticks run on the UI thread whenever Pump, DoEvents or a
    ''' message box's own loop processes messages.
    ''' </summary>
    Private WithEvents watcher As New Timer With {.Interval = 50}

    ''' <summary>
    ''' Resets the module's file and address globals so a file set by one test is not served in the
    ''' next, then shows the main form whose buttons open frmTFTP.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        strTftpd_path = ""
        strTftpd_file = ""
        netRemoteIP = Nothing
        MyProject.Forms.frmMain.Show()
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watcher.Dispose()
        ' ToList copies the list because closing a form removes it from OpenForms during the loop.
        For Each f In Application.OpenForms.OfType(Of frmTFTP).ToList()
            f.Close()
        Next
    End Sub

    'Closes every message box and keeps its text
    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Only a modal form counts, so frmMain and frmTFTP, opened with Show, stay open.
            If f.Modal Then
                'Mono's message box draws its text itself and keeps it in msgbox_text
                msgs.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f) & f.Text)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' PerformClick runs cmdTFTP_Click, which sets blnUpgInProg from the button and shows the
    ''' default frmTFTP; DoEvents lets the form's pending messages run before the caller reads its
    ''' controls.
    ''' </summary>
    Private Function OpenTftp(upgrade As Boolean) As frmTFTP
        If upgrade Then MyProject.Forms.frmMain.cmdUpgrade.PerformClick() Else MyProject.Forms.frmMain.cmdTFTP.PerformClick()
        Application.DoEvents()
        Return MyProject.Forms.frmTFTP
    End Function

    ''' <summary>
    ''' Runs the message loop for up to ms milliseconds and stops early once until returns True; for
    ''' example, Pump(500, Function() blnUpgACK) returns at the first pass after the flag is set,
    ''' and Sleep(1) keeps the loop from spinning a core.
    ''' </summary>
    Private Sub Pump(ms As Integer, Optional until As Func(Of Boolean) = Nothing)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms AndAlso (until Is Nothing OrElse Not until())
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
    End Sub

    ''' <summary>
    ''' Pumping instead of blocking on the process keeps the form's message loop running while curl
    ''' talks to it; 25 s outlasts curl's own 20 s limit, and exit code 0 means the download
    ''' succeeded.
    ''' </summary>
    Private Function Curl(name As String, outFile As String) As Integer
        Dim p = Process.Start(New ProcessStartInfo("curl", "-s --max-time 20 -o """ & outFile & """ tftp://127.0.0.1/" & name) With {.UseShellExecute = False})
        Pump(25000, Function() p.HasExited)
        Return p.ExitCode
    End Function

    ''' <summary>
    ''' Binding succeeds only while no socket holds the port; ListenUDP sets ExclusiveAddressUse, so
    ''' this returns False while the server listens.
    ''' </summary>
    Private Shared Function PortFree(port As Integer) As Boolean
        Try
            Using u As New UdpClient(port)
            End Using
            Return True
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one raw datagram from an ephemeral port, then pumps 300 ms so the form has handled it
    ''' before the caller reads txtMessage.
    ''' </summary>
    Private Sub SendTo69(ParamArray bytes As Byte())
        Using u As New UdpClient()
            u.Send(bytes, bytes.Length, "127.0.0.1", 69)
        End Using
        Pump(300)
    End Sub

    <Fact>
    Public Sub ServerOpensFromMainFormAndListensOnPort69()
        ' The status label of the server form is expected to echo this text from the main form.
        MyProject.Forms.frmMain.txtConnectBox.Text = "10.1.1.1 : 502"
        Dim f = OpenTftp(False)
        Assert.Equal("TFTP Server", f.Text)
        Assert.Equal("OK", f.Tag)
        Assert.Equal("10.1.1.1 : 502", f.sslblConnInfo.Text)
        ' Quit must release port 69, and Assert.Empty(msgs) checks that no message box came up.
        Assert.False(PortFree(69))
        f.cmdQuit.PerformClick()
        Assert.True(PortFree(69))
        Assert.Empty(msgs)
    End Sub

    ''' <summary>
    ''' 300 fits in one 512-byte TFTP block; 1024 is an exact multiple, which by the TFTP standard
    ''' must end with an empty block; 75000 spans many blocks.
    ''' </summary>
    <Theory>
    <InlineData(300)>
    <InlineData(1024)>
    <InlineData(75000)>
    Public Sub ServesTheChosenFileByteForByte(size As Integer)
        Dim data(size - 1) As Byte
        ' Each byte depends on its position; for example, i = 300 gives (2100 + 1) Mod 256 = 53,
        ' so a block sent twice or out of order changes the file.
        For i = 0 To size - 1 : data(i) = CByte((i * 7 + i \ 256) Mod 256) : Next
        strTftpd_path = Path.Combine(dir, "fw.S19")
        strTftpd_file = "fw.S19"
        File.WriteAllBytes(strTftpd_path, data)
        Dim f = OpenTftp(False)
        Dim got = Path.Combine(dir, "got.S19")
        Assert.Equal(0, Curl("fw.S19", got))
        ' Waits for the "Transfer complete" box, which may come after curl has exited.
        Pump(2000, Function() msgs.Count > 0)
        Assert.Equal(data, File.ReadAllBytes(got))
        Assert.Equal(100, f.sspbFlood.Value)
        Assert.Contains("Transfer complete", msgs.Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub RejectsWrongNameAndUnservedRequests()
        strTftpd_file = "fw.S19"
        Dim f = OpenTftp(False)
        ' Each packet is checked by the line it leaves in the log: a write request (opcode 2),
        ' opcode 0, a read request in a mode other than octet, and a packet shorter than four
        ' bytes.
        SendTo69(0, 2, 65, 0, 111, 99, 116, 101, 116, 0)
        Assert.StartsWith("WRQ's are not allowed", f.txtMessage.Text)
        SendTo69(0, 0, 65, 0)
        Assert.StartsWith("Opcode #0", f.txtMessage.Text)
        SendTo69(0, 1, 102, 119, 46, 83, 49, 57, 0, 110, 101, 116, 97, 115, 99, 105, 105, 0)
        Assert.StartsWith("Only octet requests accepted.", f.txtMessage.Text)
        SendTo69(0, 1, 0)
        Assert.Contains("Packet < 4 Bytes", f.txtMessage.Text)
        ' After refusing the unknown name, the form no longer holds port 69, though it is still
        ' open.
        Assert.NotEqual(0, Curl("other.S19", Path.Combine(dir, "none")))
        Assert.StartsWith("File requested by device doesn", f.txtMessage.Text)
        Assert.True(PortFree(69))
        f.Close()
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub LogsErrorPacketFromDevice()
        Dim f = OpenTftp(False)
        ' Opcode 5 with error code bytes 0 2 and a text; the log is expected to show both.
        SendTo69(0, 5, 0, 2, 68, 105, 115, 107, 0)
        Assert.StartsWith("Error Opcode received.", f.txtMessage.Text)
        Assert.Contains("Error packet: 0 2 , Disk, 0", f.txtMessage.Text)
        Assert.Equal("No connection.", f.sslblConnInfo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub UpgradeModeTakesAcknowledgeAndSwapsToTypedAddress()
        ' SwapXfer is expected to send to the typed address; the test's UdpClient on port 503
        ' stands for the device.
        MyProject.Forms.frmMain.cboIPAddy.Text = "127.0.0.1"
        Dim f = OpenTftp(True)
        Assert.Equal("Ethernet Stack Firmware Upgrade", f.Text)
        Using device As New UdpClient(New IPEndPoint(IPAddress.Loopback, 503))
            f.SwapXfer(New Byte() {1, 2, 3})
            Dim from As New IPEndPoint(IPAddress.Any, 0)
            Assert.Equal(New Byte() {1, 2, 3}, device.Receive(from))
            ' The datagram must come from netRemotePort, so the device's replies go back to the
            ' listener there.
            Assert.Equal(netRemotePort, from.Port)
            ' These four bytes must set blnUpgACK; any other four-byte datagram, as sent next,
            ' must make the form free netRemotePort.
            device.Send(New Byte() {181, 85, 71, 6}, 4, from)
            Pump(500, Function() blnUpgACK)
            Assert.True(blnUpgACK)
            device.Send(New Byte() {1, 2, 3, 4}, 4, from)
            Pump(500, Function() PortFree(netRemotePort))
            Assert.True(PortFree(netRemotePort))
        End Using
        f.Close()
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub ClearHelpAndReopen()
        Dim f = OpenTftp(False)
        f.txtMessage.Text = "x"
        f.cmdClearText.PerformClick()
        Assert.Equal("", f.txtMessage.Text)
        ' The help file exists beside the assembly, but strInstDir points at the temp folder, so
        ' cmdHelp can't find it and shows a message box.
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(frmTFTP).Assembly.Location), "firewall.pdf")))
        strInstDir = dir
        f.cmdHelp.PerformClick()
        Pump(1000, Function() msgs.Count > 0)
        Assert.Contains("Requires Adobe Reader or File not Found.", msgs.Single())
        'F1: Mono raises the help request on the focused control only, not on the form
        GetType(Control).GetMethod("OnHelpRequested", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.txtMessage, {New HelpEventArgs(Drawing.Point.Empty)})
        ' The second box, msgs(1), holds the text that F1 on the form shows.
        Pump(1000, Function() msgs.Count > 1)
        Assert.Contains("ports: 68,69, 502, 503 and 504", msgs(1))
        f.cmdQuit.PerformClick()
        ' After cmdQuit the default instance is gone, so My.Forms builds a new frmTFTP, which
        ' NotSame and the fresh Tag confirm.
        Dim g = OpenTftp(False)
        Assert.NotSame(f, g)
        Assert.Equal("OK", g.Tag)
        g.Close()
    End Sub
End Class
