' Declares the designer half of a partial Windows Forms class: its constructor builds the
' controls, its Dispose override releases the designer component container, and it declares the
' form's controls and the private state the form keeps. The controls are four timers, context
' menus for a watch list, position, velocity and a print console, and a rates drop-down whose
' items run from 1 ms to 10 s. The event handlers for these controls are bound through WithEvents
' and Handles elsewhere in the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimulator
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates every WithEvents field below, so those fields are Nothing until
    ''' it returns, and no code may touch a control before this line finishes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the component container throws,
        ' so the form's own handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched there. components is Nothing when the designer added no non-visual
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to these controls. Assigning a new object to
    ''' one of these fields moves its handlers to that object.
    ''' </summary>
    Friend WithEvents tsbtnStackViewer As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDone As System.Windows.Forms.Button
    ''' <summary>
    ''' These are System.Windows.Forms.Timer objects, so their Tick events run on the UI thread and
    ''' can update controls directly.
    ''' </summary>
    Friend WithEvents RunPgmTmr As System.Windows.Forms.Timer
    Friend WithEvents MotionTmr As System.Windows.Forms.Timer
    Friend WithEvents mnuWatchList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents addwatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents delwatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPosition As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmnuPosCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuPosPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmnuPosSetZero As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVelocity As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmnuVelCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuVelPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmnuVelSetZero As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSecTmr As System.Windows.Forms.Timer
    Friend WithEvents mnuPrtConsole As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents pccopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pcselall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pcclear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnRates As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' The rate menu items step through a 1-2-5 sequence: 1, 2, 5, 10, 20, 50, 100, 200 and 500 ms,
    ''' then 1, 2, 5 and 10 s.
    ''' </summary>
    Friend WithEvents tsmnu1mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu2mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu5mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu10mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu20mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu50mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu100mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu200mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu500mSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu1Sec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu2Sec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu5Sec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu10Sec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblClrGrph As System.Windows.Forms.Label
    Friend WithEvents ckbClrGrph As System.Windows.Forms.CheckBox
    Friend WithEvents Trip_Tmr As System.Windows.Forms.Timer
    Friend WithEvents txtErrorMsg As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents alphadwn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents alphaup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents asentered As System.Windows.Forms.ToolStripMenuItem
#End Region


    ''' <summary>
    ''' Fields without initializers start at the language defaults: False, 0, or Nothing. That means
    ''' strProgramLine starts as Nothing, not as an empty string.
    ''' </summary>
    Private bMoving As Boolean
    Private strProgramLine As String
    Private bCmdPause As Boolean
    Private bDirChg As Boolean
    Private bLoadingPgmLbl As Boolean

    Private iLine As Integer
    Private bMSecDone As Boolean
    Private sRate As Single
    Private LastSender As Object

    ''' <summary>
    ''' Declared Friend, not Private, so other code in the same assembly can set this flag.
    ''' </summary>
    Friend bIniting As Boolean

    ''' <summary>
    ''' VB runs field initializers before the constructor body, so bSimLdg and bNewSim are already
    ''' True while InitializeComponent creates the controls.
    ''' </summary>
    Private bSimLdg As Boolean = True
    Private bTripOnTime As Boolean = False
    Private bNewSim As Boolean = True
    Private strSave_ProgramLine As String = ""
    Private bImmediateModeCmd As Boolean = False

End Class
