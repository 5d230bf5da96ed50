Imports System.IO.Ports
Imports System.Net
Imports System.Text

'Terminal screen and its link to the drive (userctlTerminal.vellenoComm, also named imsComm): a serial port,
'polled because Mono never raises DataReceived, or a TCP connection to the drive's port 503 through
'modEthernet.ClientSocket. Text goes out and comes in as single bytes (code page 1252), so a checksum
'character of 128-255 stays one byte.
Namespace Global.CommPort
    Public Class ctlComm
        Inherits UserControl

        Public Event DataArrival(ByVal strData As String)
        Friend WithEvents rtbScreen As New RichTextBox
        Private WithEvents spComm As New SerialPort
        Private WithEvents Sock As New Global.DalleTix.modEthernet.ClientSocket
        Private WithEvents tmrPoll As New Timer With {.Interval = 20}
        Private bTCP, bOpen As Boolean
        Private ReadOnly ANSI As Encoding = Encoding.GetEncoding(1252)

        Public Sub New()
            rtbScreen.Dock = DockStyle.Fill
            rtbScreen.ReadOnly = True
            rtbScreen.BackColor = Color.White
            rtbScreen.DetectUrls = False
            rtbScreen.Font = New Font("Courier New", 10)
            spComm.Encoding = ANSI
            Controls.Add(rtbScreen)
        End Sub

        Public Property ctlText As String
            Get
                Return rtbScreen.Text
            End Get
            Set(ByVal value As String)
                rtbScreen.Text = value
            End Set
        End Property

        Public Property SelStart As Integer
            Get
                Return rtbScreen.SelectionStart
            End Get
            Set(ByVal value As Integer)
                rtbScreen.SelectionStart = value
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return rtbScreen.SelectionLength
            End Get
            Set(ByVal value As Integer)
                rtbScreen.SelectionLength = value
            End Set
        End Property

        Public ReadOnly Property SelText As String
            Get
                Return rtbScreen.SelectedText
            End Get
        End Property

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return bOpen
            End Get
        End Property

        'Writes the text to the drive; nothing goes out while the link is closed, and a failed write closes it
        Public WriteOnly Property Output As String
            Set(ByVal value As String)
                If Not bOpen Then Exit Property
                Dim buf() As Byte = ANSI.GetBytes(value)
                Try
                    If bTCP Then Sock.Send(buf) Else spComm.Write(buf, 0, buf.Length)
                Catch ex As Exception
                    Close_Link()
                End Try
            End Set
        End Property

        'Opens the serial port (8 data bits, no parity, 1 stop bit, no handshake); throws when it can't
        Public Sub Open_Serial(ByVal strPort As String, ByVal iBaud As Integer)
            Close_Link()
            With spComm
                .PortName = strPort
                .BaudRate = iBaud
                .Parity = Parity.None
                .DataBits = 8
                .StopBits = StopBits.One
                .Handshake = Handshake.None
                .Open()
            End With
            bTCP = False : bOpen = True
            tmrPoll.Start()
        End Sub

        'Connects from the local card strNIC to the drive's TCP port 503 at strIP; throws when it can't
        Public Sub Open_TCP(ByVal strNIC As String, ByVal strIP As String)
            Close_Link()
            Sock.SynchronizingObject = Me
            Sock.Bind(New IPEndPoint(IPAddress.Parse(strNIC), 0))
            Sock.Connect(New IPEndPoint(IPAddress.Parse(strIP), 503))
            bTCP = True : bOpen = True
        End Sub

        Public Sub Close_Link()
            tmrPoll.Stop()
            bOpen = False
            If spComm.IsOpen Then spComm.Close()
            Sock.Disconnect(False)
        End Sub

        'Reads what the serial port holds (ReadExisting waits on Mono when nothing came); a port that fails closes
        Public Sub Poll()
            Try
                If bOpen AndAlso Not bTCP AndAlso spComm.IsOpen AndAlso spComm.BytesToRead > 0 Then RaiseEvent DataArrival(spComm.ReadExisting)
            Catch ex As IO.IOException
                Close_Link()
            End Try
        End Sub

        Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPoll.Tick
            Poll()
        End Sub

        Private Sub Sock_Receive(ByVal buf() As Byte) Handles Sock.Receive
            RaiseEvent DataArrival(ANSI.GetString(buf))
        End Sub

        'Shows received text at the end of the screen: CR is dropped (LF starts the line), a backspace takes
        'back the character before it
        Public Sub Display(ByVal strData As String)
            Dim strParts() As String = strData.Replace(vbCr, "").Split(ChrW(8))
            With rtbScreen
                For i As Integer = 0 To strParts.Length - 1
                    If i > 0 And .TextLength > 0 Then .Select(.TextLength - 1, 1) : .SelectedText = ""
                    .Select(.TextLength, 0)
                    .SelectedText = strParts(i)
                Next
                .ScrollToCaret()
            End With
        End Sub

        'Typed characters go to the drive, whose echo shows them
        Private Sub rtbScreen_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles rtbScreen.KeyPress
            Output = e.KeyChar
            e.Handled = True
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close_Link()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
