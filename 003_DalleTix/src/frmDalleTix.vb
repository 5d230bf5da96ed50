' Declares the designer-managed half of a Windows Forms window. The constructor builds the
' controls through InitializeComponent. The Dispose override releases the designer's component
' container before handing control to the base form. WithEvents fields hold the menus, toolbar
' buttons, status labels, file and print dialogs, and the variable buttons, so handlers declared
' with Handles clauses attach to them. A further set of private fields keeps state for three
' process-launch settings, editing position, menu counts and printing, with page details stored in
' a dictionary keyed by integer.
Imports RTBExVB
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports CommPort
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDalleTix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent has run, so it must come before
    ''' any code that touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form's Dispose run even if releasing the component
        ' container throws.
        Try
            ' Managed components are released only when disposing is True, because during
            ' finalization they may already be collected. The container can be Nothing when no
            ' component was added to it.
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
    ''' Assigning a control to a WithEvents field hooks every handler that names it in a Handles
    ''' clause, and replacing the control unhooks the old one, so these fields should be reassigned
    ''' only with that in mind.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As ToolStripContainer
    Friend WithEvents ssMDriveProgrammer As StatusStrip
    Friend WithEvents sblMessages As ToolStripStatusLabel
    Friend WithEvents sblLine_Column As ToolStripStatusLabel
    Friend WithEvents mnuMDrivePgmmr As MenuStrip
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuNew As ToolStripMenuItem
    Friend WithEvents mnuOpen As ToolStripMenuItem
    Friend WithEvents mnuSave As ToolStripMenuItem
    Friend WithEvents mnuSaveAs As ToolStripMenuItem
    Friend WithEvents mnuPrint As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents mnuLoadPrefs As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents mnuExit As ToolStripMenuItem
    Friend WithEvents mnuEdit As ToolStripMenuItem
    Friend WithEvents mnuView As ToolStripMenuItem
    Friend WithEvents mnuTransfer As ToolStripMenuItem
    Friend WithEvents mnuUpgrade As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents copy As ToolStripMenuItem
    Friend WithEvents paste As ToolStripMenuItem
    Friend WithEvents prefs As ToolStripMenuItem
    Friend WithEvents saveprefs As ToolStripMenuItem
    Friend WithEvents saveprefsas As ToolStripMenuItem
    Friend WithEvents mnuNewEditWin As ToolStripMenuItem
    Friend WithEvents mnuNewTerminalWin As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents mnuFindComm As ToolStripMenuItem
    Friend WithEvents mnuUpload As ToolStripMenuItem
    Friend WithEvents mnuDownload As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    Friend WithEvents mnuCapture As ToolStripMenuItem
    Friend WithEvents mnuAbout As ToolStripMenuItem
    ''' <summary>
    ''' Each dialog is kept as a field, so it can be reused across calls and keep its settings
    ''' between them.
    ''' </summary>
    Friend WithEvents ofdEditor As OpenFileDialog
    Friend WithEvents sfdEditor As SaveFileDialog
    Friend WithEvents tssFileHistory As ToolStripSeparator
    Friend WithEvents tsMDrivePgmmr As ToolStrip
    Friend WithEvents tsbtnNew As ToolStripButton
    Friend WithEvents tsbtnOpen As ToolStripButton
    Friend WithEvents tsbtnSave As ToolStripButton
    Friend WithEvents tsbtnCut As ToolStripButton
    Friend WithEvents tsbtnCopy As ToolStripButton
    Friend WithEvents tsbtnPaste As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbtnPrint As ToolStripButton
    Friend WithEvents tsbtnProperties As ToolStripButton
    Friend WithEvents tsbtnClearTerminal As ToolStripButton
    Friend WithEvents tsbtnErrorList As ToolStripButton
    Friend WithEvents ToolStripButton11 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton13 As ToolStripButton
    Friend WithEvents ToolStripButton14 As ToolStripButton
    Friend WithEvents ToolStripButton15 As ToolStripButton
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents mnuEthernet As ToolStripMenuItem
    Friend WithEvents mnuCANopen As ToolStripMenuItem
    Friend WithEvents mnuNewEditWindow As ToolStripMenuItem
    Friend WithEvents mnuNewTermWindow As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents gbVariables As GroupBox
    Friend WithEvents btnVarPrint As Button
    Friend WithEvents btnVarDeclareVar As Button
    Friend WithEvents btnVarSetVar As Button
    Friend WithEvents btnVarHMT As Button
    Friend WithEvents mnuDriveSettings As ToolStripMenuItem

#Region "Global Variables"

    ''' <summary>
    ''' Each field gets its own ProcessStartInfo instance when the form is constructed, so settings
    ''' applied to one do not change the others.
    ''' </summary>
    Private procLMDxP As ProcessStartInfo = New ProcessStartInfo()
    Private procLMDxA As ProcessStartInfo = New ProcessStartInfo()
    Private procLMDxE As ProcessStartInfo = New ProcessStartInfo()

    ''' <summary>
    ''' These flags and counters start at False or zero until code assigns them.
    ''' </summary>
    Private bFault As Boolean
    Private bInsMode As Boolean
    Private iCol As Integer
    Private iMnuFileCt As Integer
    ''' <summary>
    ''' The reader and the font start as Nothing, so each use needs them assigned first.
    ''' </summary>
    Private STP As StreamReader
    Private PF As Drawing.Font
    Private iPgCt As Integer
    Private iFirstCharOnPage As Integer

    ''' <summary>
    ''' Starting with an empty string rather than Nothing lets string methods be called on it before
    ''' a folder is set.
    ''' </summary>
    Private strDocFolder As String = ""

    'Variable to hold information for printing document.
    Private pages As Dictionary(Of Integer, pageDetails)

    'Variables to track how large the printed document will be.
    Private maxPagesWide As Integer
    Private maxPagesTall As Integer

#End Region 'Global Variables

End Class    ' frmDalleTix
