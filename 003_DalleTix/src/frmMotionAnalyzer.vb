<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMotionAnalyzer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form dispose even if disposing the component list throws.
        Try
            ' components is disposed only on an explicit Dispose call, when disposing is True, and
            ' never from the finalizer. It can be Nothing when the designer added no component
            ' that needs the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on every path, including when disposing is False, so the base form always
            ' gets its own cleanup call.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblStore As System.Windows.Forms.Label
    Friend WithEvents txtDFactor As System.Windows.Forms.TextBox
    Friend WithEvents lblDF As System.Windows.Forms.Label
    Friend WithEvents txtAFactor As System.Windows.Forms.TextBox
    Friend WithEvents lblAF As System.Windows.Forms.Label
    Friend WithEvents mnuMA As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVelVsPos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVelVsTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPosVsTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVFUnits As System.Windows.Forms.Label
    Friend WithEvents mnuCts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRevs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDegs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDUnits As System.Windows.Forms.Label
    Friend WithEvents lblAUnits As System.Windows.Forms.Label
    Friend WithEvents lblDistUnits As System.Windows.Forms.Label
    Friend WithEvents lblVIUnits As System.Windows.Forms.Label
    Friend WithEvents lblVSUnits As System.Windows.Forms.Label
    Friend WithEvents lblVMUnits As System.Windows.Forms.Label
    Friend WithEvents nudDTweak As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudATweak As System.Windows.Forms.NumericUpDown
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThousands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColorize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResults As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMotor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStpAngle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtStpAngle As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboStpsRev As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents mnuRPM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEncLines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEncEn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDrvType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLMD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLMM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMDrive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtEncLines As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuChart As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopyChart As System.Windows.Forms.ToolStripMenuItem

    '************************************************************************************
    'The module-level variables
    '************************************************************************************
    Dim bLoaded As Boolean ' is loaded successful
    ''' <summary>
    ''' These are Doubles, so fractional counts are kept. All six start at 0 in each new form until
    ''' code assigns them.
    ''' </summary>
    Dim mctsA As Double ' the commanded acceleration in counts
    Dim mctsD As Double ' the commanded deceleration in counts
    Dim mctsVM As Double ' the commanded maximum velocity in counts
    Dim mctsVI As Double ' the commanded initial velocity in counts
    Dim mctsVS As Double ' the commanded slew velocity in counts
    Dim mctsP As Double ' the commanded position in counts
    ''' <summary>
    ''' As New creates a fresh instance for each form, so the current and default settings start out
    ''' as two separate objects and are never Nothing.
    ''' </summary>
    Dim MA_D_S As New StartUpModule.MA_DATA_SETTINGS  ' the selected settings set of data from the module
    Dim Dflt_MA_D_S As New StartUpModule.MA_DATA_SETTINGS  ' the selected default settings set of data from the module
    ''' <summary>
    ''' This starts True, so a new form counts as set to defaults until code clears the flag.
    ''' </summary>
    Dim bSetting As Boolean = True ' form is set to defaults
    Dim bFilling As Boolean = False ' flag to prevent filling if you take away focus
    Dim bDblTweak As Boolean = False ' flag to procced only after two clicks on tweak control
    '---------------------------------
    ' variables for TextBox NumberBox (keyboard rapid input)
    Dim SelectedText As TextBox 'the currently selected text box
    ''' <summary>
    ''' This stays Nothing until a NUD has been selected, so code that reads it before any selection
    ''' gets Nothing.
    ''' </summary>
    Dim SelectedNud As NumericUpDown  'the currently selected NUD
    ''' <summary>
    ''' A Boolean field starts False, so input counts as a number until the NB reports otherwise.
    ''' </summary>
    Dim bNotaNumber As Boolean ' returned by the NB
    '---------------------------------
    'variable for the selected stored values
    Dim Msel(0 To 20) As Integer ' MotInfo setting selected

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched. Until it does, every
    ''' WithEvents field below is Nothing, and a Handles routine cannot fire.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
