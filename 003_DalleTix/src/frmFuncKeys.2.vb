' Lets the user edit the function-key captions and data for the active connection, in groups of
' ten keys. Load sizes the working arrays strGrpName and strFunc from the window's group count,
' fills them and the fields, then focuses the caption box for the connection's current key. Done
' writes those arrays into the packet taken from the active ANSI window entry and has the
' connection's control refill its keys. Closing the form disposes it.
Partial Public Class frmFuncKeys
    Inherits System.Windows.Forms.Form

    ' Open an existing file for updating
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        strPref_FileName = strINI_FileName
        ' The tree is refilled only when the file dialog returns Yes; any other result leaves it
        ' unchanged.
        If drGet_File(2, 3, strPref_FileName) = System.Windows.Forms.DialogResult.Yes Then

            'set function key data path in the tree menu
            Fill_Function_Key_Tree(strPref_FileName)

        End If

    End Sub

    Private Sub btnCancel_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click

        Dim pkt As IMS_ANSI_WINDOW

        ' Set to the current ANSI window structure
        pkt = ANSI_Win(iActiveCom)

        ' Update the packet structure
        With pkt
            .FuncGrp = iGrp
            ' Keys are numbered across all groups, ten per group, and i \ 10 gives the group. For
            ' example, i = 23 is in group 2 and reads row 24, since strFunc rows start at 1.
            ' Column 1 holds the caption and column 2 the data.
            For i = 0 To .FuncGrpCt * 10 - 1
                If (i Mod 10 = 0) Then
                    .FuncGrpName(i \ 10) = strGrpName(i \ 10)
                End If
                .FuncKey(i).Caption = strFunc(i + 1, 1)
                .FuncKey(i).Data = strFunc(i + 1, 2)
            Next
        End With

        ' The control refills its keys only after every key in the packet has been updated.
        NT(iActiveCom).CTLt.Fill_Func_Keys()

        pkt = Nothing
        Me.Close()      'FormClosing disposes it; on Mono a plain Dispose leaves the main window disabled

    End Sub

    Private Sub btnGroup_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnGroup.MouseUp

        ' allowDecrement starts False, so any button other than the right one acts like the left.
        Dim allowDecrement As Boolean

        If (e.Button = MouseButtons.Right) Then
            allowDecrement = True
        ElseIf (e.Button = MouseButtons.Left) Then
            allowDecrement = False
        End If

        New_Group(allowDecrement)

        txtF0Caption.Focus()

    End Sub

    Private Sub frmFuncKeys_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Values 1 to 10 map to captions F0 to F9. Any other value leaves focus where it is.
        Select Case iSelectedFKey
            Case 1
                txtF0Caption.Focus()
            Case 2
                txtF1Caption.Focus()
            Case 3
                txtF2Caption.Focus()
            Case 4
                txtF3Caption.Focus()
            Case 5
                txtF4Caption.Focus()
            Case 6
                txtF5Caption.Focus()
            Case 7
                txtF6Caption.Focus()
            Case 8
                txtF7Caption.Focus()
            Case 9
                txtF8Caption.Focus()
            Case 10
                txtF9Caption.Focus()
        End Select

    End Sub

    Private Sub frmFuncKeys_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()

    End Sub

    Private Sub frmFuncKeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Center the form over the main window.
        With frmDalleTix
            ' For example, a main window 800 wide and a form 400 wide give a left edge 200 past
            ' the main window's left edge.
            Me.Left = .Left + (.Width - Me.Width) / 2
            Me.Top = .Top + (.Height - Me.Height) / 2
        End With

        iFunc_Index = NT(iActiveCom).CTLt.iFunc_Index
        For Each c As Control In gbxCaptions.Controls.Cast(Of Control).Concat(gbxContents.Controls.Cast(Of Control))
            c.ContextMenu = Nothing     'Mono's own text-box menu would hide mnuCaption and mnuContents
        Next

        Hide_TreeView()

        bLoaded = False
        iGrp = 0

        ' ReDim sets upper bounds, so there are FuncGrpCt + 1 names. strFunc rows run from 0 to
        ' FuncGrpCt * 10, and Done reads rows 1 onward.
        ReDim strGrpName(ANSI_Win(iActiveCom).FuncGrpCt)
        ReDim strFunc(ANSI_Win(iActiveCom).FuncGrpCt * 10, 2)

        iGrp = ANSI_Win(iActiveCom).FuncGrp

        Load_Func_Data()
        Fill_Fields()

        ' The form is shown before Focus is called, because a control on a hidden form cannot take
        ' focus.
        Me.Show()
        bFunc_Changed = False
        bMore_Less = True
        bFuncTreeLoaded = False
        bLoaded = True

        Select Case iFunc_Index
            Case 1
                txtF0Caption.Focus()
            Case 2
                txtF1Caption.Focus()
            Case 3
                txtF2Caption.Focus()
            Case 4
                txtF3Caption.Focus()
            Case 5
                txtF4Caption.Focus()
            Case 6
                txtF5Caption.Focus()
            Case 7
                txtF6Caption.Focus()
            Case 8
                txtF7Caption.Focus()
            Case 9
                txtF8Caption.Focus()
            Case 10
                txtF9Caption.Focus()
        End Select

    End Sub

End Class
