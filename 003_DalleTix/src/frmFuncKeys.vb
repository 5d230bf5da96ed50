' Declares a Windows Forms dialog together with its menu items, image list, caption and contents
' text boxes, labels and check box, plus private state fields for groups, keys, buttons and change
' tracking. The constructor calls InitializeComponent when the form is created, and Dispose
' releases the component container before handing off to the base form.
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFuncKeys
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is held in a Friend WithEvents field, so any handler declared with a Handles
    ''' clause on one of these fields is rewired automatically when a new control is assigned to it.
    ''' </summary>
    Friend WithEvents selectall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clrGrp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clrCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clrContent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cpyall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtF9Caption As System.Windows.Forms.TextBox
    Friend WithEvents txtF8Caption As System.Windows.Forms.TextBox
    Friend WithEvents txtF7Caption As System.Windows.Forms.TextBox
    Friend WithEvents txtF6Caption As System.Windows.Forms.TextBox
    Friend WithEvents txtF5Caption As System.Windows.Forms.TextBox
    Friend WithEvents txtF9Contents As System.Windows.Forms.TextBox
    Friend WithEvents txtF8Contents As System.Windows.Forms.TextBox
    Friend WithEvents txtF7Contents As System.Windows.Forms.TextBox
    Friend WithEvents txtF6Contents As System.Windows.Forms.TextBox
    Friend WithEvents txtF5Contents As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ckbKeepPrev As System.Windows.Forms.CheckBox
    Friend WithEvents undoCap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents undoCont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents redoCap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents redoCont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cutCap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cutCont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents copyCap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents copyCont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pasteCap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pasteCont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents selallCapt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents selallCont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents term As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents note As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' None of these state fields is set here, so the Booleans start False, the Integers start 0,
    ''' and strGrpName, iButtons, nodFunc and strSelectedKey start as Nothing until they are
    ''' assigned.
    ''' </summary>
    Private bFunc_Changed As Boolean
    Private iGrp As Integer
    Private strGrpName() As String
    ''' <summary>
    ''' Bounds of -1 give an empty two-dimensional array rather than Nothing, so GetLength(0) and
    ''' GetLength(1) both return 0 and can be read before any data is stored.
    ''' </summary>
    Private strFunc(,) As String = New String(-1, -1) {}
    Private bLoaded As Boolean
    Private bMore_Less As Boolean
    Private bFuncTreeLoaded As Boolean
    Private nodFunc As TreeNode
    Private strSelectedKey As String
    Private iSelectedFKey As Integer
    Private iWinCT As Integer = 0
    Private iButtonCt As Integer
    Private iButtons() As Integer
    Private iBtnGrpCt As Integer
    Private iBtnGrp As Integer
    Private iFunc_Index As Integer

    ''' <summary>
    ''' InitializeComponent runs first, so the WithEvents control fields are assigned only after
    ''' construction starts.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' components is touched only when disposing is True, and only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
