Imports System.Net
Imports System.Net.Sockets
Imports System.Configuration

Module modEthernet

    'Mode of frmTFTP: False serves the firmware file over TFTP, True listens for the upgrade acknowledgement
    Public blnUpgInProg As Boolean = False
    Public blnUpgACK As Boolean = False

    'Device address (setting "DeviceIP", default 192.168.33.1) and ports
    Public strDeviceIP As String = If(ConfigurationManager.AppSettings("DeviceIP"), "192.168.33.1")
    Public netRemoteIP As IPAddress = Nothing
    Public netRemotePort As Integer = 504                   'local port for the upgrade acknowledgement
    Public netRemoteTFTPport As Integer = 69                'local port ListenUDP binds

    'Files
    Public strInstDir As String = System.Windows.Forms.Application.StartupPath
    Public strTftpd_path As String = ""                     'full path of the file served
    Public strTftpd_file As String = ""                     'file name a read request must ask for
    Public strDownloadFile As String = ""
    Public strStringHoldingREG1 As String = ""

    ''' <summary>
    ''' UDP listener or TCP client socket. Receive is raised once per datagram (or TCP read),
    ''' through SynchronizingObject when it is set.
    ''' </summary>
    Public Class ClientSocket
        Implements IDisposable

        Public Shared r_RemEPxfer As IPEndPoint            'sender of the last datagram
        Public SynchronizingObject As System.ComponentModel.ISynchronizeInvoke
        Public Event Receive(ByVal ucRcvBuf() As Byte)

        Private sock As Socket
        Private blnRun As Boolean

        Public Sub ListenUDP()
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            sock.ExclusiveAddressUse = True                 'Mono shares the port otherwise
            sock.Bind(New IPEndPoint(IPAddress.Any, netRemoteTFTPport))
            StartReceive()
        End Sub

        'TCP: Bind picks the local card, Connect joins the device and starts receiving
        Public Sub Bind(ByVal ep As IPEndPoint)
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sock.Bind(ep)
        End Sub

        Public Sub Connect(ByVal ep As IPEndPoint)
            sock.Connect(ep)
            StartReceive()
        End Sub

        Public Function Send(ByVal buf() As Byte) As Integer
            Return sock.Send(buf)
        End Function

        Private Sub StartReceive()
            blnRun = True
            Dim thr As New Threading.Thread(AddressOf ReceiveLoop)
            thr.IsBackground = True
            thr.Start(sock)
        End Sub

        Private Sub ReceiveLoop(ByVal s As Object)
            Dim udp As Socket = CType(s, Socket)
            Dim buf(65535) As Byte
            Try
                Do While blnRun
                    Dim ep As EndPoint = New IPEndPoint(IPAddress.Any, 0)
                    Dim n As Integer
                    If udp.SocketType = SocketType.Dgram Then
                        n = udp.ReceiveFrom(buf, ep)
                    Else
                        n = udp.Receive(buf)
                        If n = 0 Then Exit Do
                        ep = udp.RemoteEndPoint
                    End If
                    Dim data(n - 1) As Byte
                    Array.Copy(buf, data, n)
                    If SynchronizingObject Is Nothing Then
                        Deliver(CType(ep, IPEndPoint), data)
                    Else
                        SynchronizingObject.BeginInvoke(New Action(Of IPEndPoint, Byte())(AddressOf Deliver), New Object() {ep, data})
                    End If
                Loop
            Catch ex As Exception
                'socket closed
            End Try
        End Sub

        Private Sub Deliver(ByVal ep As IPEndPoint, ByVal data() As Byte)
            If Not blnRun Then Exit Sub
            r_RemEPxfer = ep
            RaiseEvent Receive(data)
        End Sub

        Public Function Send_UDP(ByVal ep As IPEndPoint, ByVal buf() As Byte) As Integer
            Return sock.SendTo(buf, ep)
        End Function

        Public Sub ThreadUDPstat(ByVal run As Boolean)
            blnRun = run
        End Sub

        Public Sub Disconnect(ByVal reuse As Boolean)
            blnRun = False
            If sock IsNot Nothing Then sock.Close()
            sock = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Disconnect(False)
        End Sub
    End Class

End Module
