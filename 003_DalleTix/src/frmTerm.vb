''' <summary>
''' A terminal window (NT(i)), the mirror of frmEdit: it holds the terminal control CTLt, takes its place and
''' its link from ANSI_Win(i), makes itself the active terminal and leaves the tables through Close_Window.
''' </summary>
Public Class frmTerm
    Inherits Form
    Friend bLoading As Boolean = True
    Friend CTLt As New userctlTerminal

    'Index in NT and ANSI_Win (renumbered when a terminal closes)
    Private Function iComCt() As Integer
        Return Array.IndexOf(NT, Me)
    End Function

    Private Sub frmTerm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With ANSI_Win(iComCt()).Window
            Me.WindowState = Math.Max(0, .State)
            Me.Top = .Top
            Me.Left = .Left
            Me.Size = New Size(.Width, .Height)
        End With
        CTLt.Dock = DockStyle.Fill
        Me.Controls.Add(CTLt)
        AddHandler CTLt.vellenoComm.rtbScreen.GotFocus, AddressOf frmTerm_GotFocus     'Mono raises no Activated when a click switches windows
        CTLt.Connect_Comm(True)
        CTLt.Fill_Func_Keys()
        bLoading = False
    End Sub

    'Makes this the active terminal and sets the menus for it
    Private Sub frmTerm_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus, Me.Activated
        If bDisposing Or bLoading Then Exit Sub
        iActiveCom = iComCt()
        ActiveWindow = frmDalleTix.FindWindow(Me.Text)
        If bLoaded Then frmDalleTix.Configure_Main_Menu(2)
    End Sub

    Private Sub frmTerm_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Not bLoading And WindowState = FormWindowState.Normal Then
            With ANSI_Win(iComCt()).Window
                .Top = Me.Top
                .Left = Me.Left
                .Width = Me.Width
                .Height = Me.Height
            End With
        End If
    End Sub

    'The link closes; the place is kept when the program ends, a user close takes the terminal out of the tables
    Private Sub frmTerm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        CTLt.vellenoComm.Close_Link()
        If e.CloseReason <> CloseReason.UserClosing Or bDisposing Then
            ANSI_Win(iComCt()).Window.State = WindowState
        Else
            ANSI_Win(iComCt()).Window.State = -1
            Close_Window(2, iComCt())
        End If
    End Sub
End Class
