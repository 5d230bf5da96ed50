' Runs the expanded part of the function key editor form. The ten caption and contents boxes are
' copied into the shared strFunc and strGrpName arrays for the active group iGrp, and the form
' steps between groups with wrap-around. A tree view is filled from a ".ltmx" XML or ".ltm" INI
' preference file, keyed as window, group, key and detail nodes. Context-menu commands for undo,
' cut, copy, paste and select-all act on whichever box iFunc_Index points at. Callers must save
' the boxes before iGrp changes and hold bLoaded False while the boxes are refilled, so that
' loading is not counted as an edit.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml
Imports DalleTix.INI_Routines
Imports DalleTix.StartUpModule

Partial Public Class frmFuncKeys
    Inherits System.Windows.Forms.Form

    'Flag if Function Key data changed
    'Array to hold Function Key Group data
    'Flag to avoid triggering bFunc_Changed when fields are being loaded
    'Information on active Terminals
    'Index number of the button pressed

    Private Sub lblMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMore.Click
        ' The label's text doubles as the expanded/collapsed state, so this click handler toggles
        ' between the two layouts by comparing against it.
        If lblMore.Text = "MORE" Then
            lblMore.Text = "LESS"
            tvwFunctionGroups.Visible = True
            btnBrowse.Visible = True
            ' Expanding widens the form to 700 so the tree and browse button are visible, then
            ' rebuilds the tree from the current preference file on every expansion; collapsing
            ' hides them and shrinks the form back to 468.
            Me.Width = 700
            'Fill function key Tree
            Fill_Function_Key_Tree(strINI_FileName)
        Else
            lblMore.Text = "MORE"
            tvwFunctionGroups.Visible = False
            btnBrowse.Visible = False
            Me.Width = 468
        End If
    End Sub

    ''' <summary>
    ''' Copies the edit boxes into the shared arrays for the active group: the name goes to
    ''' strGrpName(iGrp - 1), and each key's caption and contents go to columns 1 and 2 of its
    ''' strFunc row. iGrp must be 1 or more.
    ''' </summary>
    Private Sub Save_Func_Data()
        Dim iCmdCt As Integer   'Count of commands in Function Key Group
        Dim iFuncStart As Integer 'Starting offset of current Func Key group

        strGrpName(iGrp - 1) = txtGroupName.Text
        ' Each group owns ten consecutive rows starting after this offset, so for iGrp = 3 the
        ' offset is 20 and rows 21 to 30 are written.
        iFuncStart = (iGrp - 1) * 10
        ' Box F0 maps to row offset + 1 and F9 to offset + 10, and all ten rows are written
        ' whatever the window's button count is.
        For iCmdCt = 1 To 10
            Select Case iCmdCt
                Case 1
                    strFunc(iFuncStart + iCmdCt, 1) = txtF0Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF0Contents.Text
                Case 2
                    strFunc(iFuncStart + iCmdCt, 1) = txtF1Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF1Contents.Text
                Case 3
                    strFunc(iFuncStart + iCmdCt, 1) = txtF2Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF2Contents.Text
                Case 4
                    strFunc(iFuncStart + iCmdCt, 1) = txtF3Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF3Contents.Text
                Case 5
                    strFunc(iFuncStart + iCmdCt, 1) = txtF4Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF4Contents.Text
                Case 6
                    strFunc(iFuncStart + iCmdCt, 1) = txtF5Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF5Contents.Text
                Case 7
                    strFunc(iFuncStart + iCmdCt, 1) = txtF6Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF6Contents.Text
                Case 8
                    strFunc(iFuncStart + iCmdCt, 1) = txtF7Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF7Contents.Text
                Case 9
                    strFunc(iFuncStart + iCmdCt, 1) = txtF8Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF8Contents.Text
                Case 10
                    strFunc(iFuncStart + iCmdCt, 1) = txtF9Caption.Text
                    strFunc(iFuncStart + iCmdCt, 2) = txtF9Contents.Text
            End Select
        Next iCmdCt
    End Sub

    ''' <summary>
    ''' Saves the shown group, moves iGrp one step back (iBack True) or forward within the active
    ''' port's FuncGrpCt groups, and redisplays it with Fill_Fields.
    ''' </summary>
    Private Sub New_Group(ByVal iBack As Boolean)
        Dim ANSI_Win As IMS_ANSI_WINDOW

        ' Cleared first so the text changes made by Fill_Fields don't set bFunc_Changed or
        ' overwrite the group name through txtGroupName_TextChanged; saving must happen before
        ' iGrp moves, or the edits would land in the new group's rows.
        bLoaded = False
        'Save active group data
        Save_Func_Data()
        'Up a group if True and the first group is not active
        'Else down a group or to the first group if the last group is active
        ANSI_Win = StartUpModule.ANSI_Win(iActiveCom)
        ' The move wraps at both ends: with FuncGrpCt = 4, going back from group 1 gives 4 and
        ' going forward from group 4 gives 1.
        If iBack Then
            If iGrp = 1 Then
                iGrp = ANSI_Win.FuncGrpCt
            Else
                iGrp -= 1
            End If
        Else
            If iGrp < ANSI_Win.FuncGrpCt Then
                iGrp += 1
            Else
                iGrp = 1
            End If
        End If
        ANSI_Win = Nothing
        'Show new group
        Fill_Fields()
        ' Re-enabled only after every box holds the new group's values, so later typing is tracked
        ' again.
        bLoaded = True
    End Sub


    Private Sub txtGroupName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGroupName.KeyDown
        ' Tab from the group name jumps to the first key caption, and Shift+Tab jumps to the last
        ' key's contents, so the name box sits in a loop with the key boxes.
        If e.KeyCode = Keys.Tab Then
            If e.Shift Then
                txtF9Contents.Focus()
            Else
                txtF0Caption.Focus()
            End If
            ' Both flags are set so the Tab key is not processed further once focus has been moved
            ' here.
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtGroupName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGroupName.TextChanged
        ' The group name is written to the array on every keystroke while bLoaded is True, so it
        ' is kept even if Save_Func_Data is not called before the group changes.
        If bLoaded Then
            bFunc_Changed = True
            strGrpName(iGrp - 1) = txtGroupName.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds the tree view from a preference file: one root node per enabled port window, a group
    ''' node per function key group, a key node per programmed key, and caption ("C") and detail
    ''' ("D") child nodes under each key. Node keys are built as W&lt;window&gt;, then
    ''' W&lt;window&gt;G&lt;group&gt;, then W&lt;window&gt;G&lt;group&gt;F&lt;key&gt;, with C or D
    ''' added for the children, and strSelectedKey later holds one of them. Nothing happens if the
    ''' file is missing or its extension is neither .ltmx nor .ltm.
    ''' </summary>
    Private Sub Fill_Function_Key_Tree(ByVal strPrefFile As String)
        Dim iFileNum As FileInfo
        Dim iBtnGrp As Integer  'Index to collect buttons in each function key group
        Dim iCommIdx As Integer  'Index of Commands for current Comm Port
        Dim iWindow As Integer 'Index to step through windows
        Dim iFuncGroupOffset As Integer
        Dim iButtonNumber As Integer
        Dim iSeperator As Integer 'Determine if the item is seperated to show it has a detail section
        Dim iButtonBase As Integer 'Determines if Buttons (F1-10) or Programmed keys (P1-5) used
        Dim iButtonOffset As Integer 'Used to start either F1-10 or P1-5
        Dim iCommPortCount As Integer
        Dim iActiveGroups As Integer
        Dim iFuncKeyEnable As Integer
        Dim strElement As String 'Name of the current XML element
        Dim strFunc As String
        Dim strFuncContents As String
        Dim strGroup As String
        Dim strWinName As String
        Dim strName As String = ""
        Dim strGroupName As String
        Dim strVersions(5) As String
        Dim xr As XmlTextReader
        Dim iActiveTerminal As Integer

        ' The reader starts as Nothing and iActiveTerminal as -1, so an XML file without a
        ' terminal element is laid out as the ten-button terminal.
        xr = Nothing
        iActiveTerminal = -1
        strVersions(0) = ""
        strVersions(1) = ""
        strVersions(2) = ""
        strVersions(3) = ""
        strVersions(4) = ""
        strGroup = ""

        ' Visual Basic ignores case in names, so strIniFileName is the same variable as
        ' strINI_FileName passed in by lblMore_Click; the INI helpers read from it.
        strIniFileName = strPrefFile
        'See if the specified INI file exists
        If File.Exists(strIniFileName) Then
            ' The extension is compared in lower case, so ".LTMX" and ".ltmx" take the same
            ' branch.
            iFileNum = My.Computer.FileSystem.GetFileInfo(strIniFileName)
            'Get Version Information
            If iFileNum.Extension.ToLower = ".ltmx" Then 'Get data from an XML file
                'Clear Treeview window if Keep previous item settings is cleared
                With tvwFunctionGroups
                    ' When ckbKeepPrev is checked the old nodes stay and iWinCT keeps its count,
                    ' so the new windows are added under higher W numbers instead of clashing with
                    ' earlier keys.
                    If Not ckbKeepPrev.Checked Then
                        .Nodes.Clear()
                        iWinCT = 0
                    End If
                End With
                xr = New XmlTextReader(strIniFileName)
                xr.WhitespaceHandling = WhitespaceHandling.None 'No whitespace
                ' Clearing the resolver stops the reader from fetching any external resources that
                ' the file refers to.
                xr.XmlResolver = Nothing
                With xr
                    Try
                    ' Elements are handled in document order, so the terminal element and the
                    ' Setup element must come before the Comm_ elements to set the button layout
                    ' and port count that those elements use.
                    Do While .Read()
                        If .NodeType = XmlNodeType.Element Then
                            strElement = .Name
                            Select Case strElement
                                Case "VALNOTRA_Terminal"
                                    iActiveTerminal = 1
                                Case "MDRIVE_Programmer"
                                    iActiveTerminal = 0
                                Case "Setup"
                                    iCommPortCount = CInt(strGetAttribute("CommCt", "", xr))
                                Case Else
                                    ' A Comm_<n> element describes port window n, and the rest of
                                    ' its data is read from its attributes. A suffix that is not a
                                    ' number makes CInt throw, and the Finally below still closes
                                    ' the reader.
                                    If Mid(strElement, 1, 5) = "Comm_" Then
                                        'asseses if active comm port has function key screen(s)
                                        'Sets starting point for Function Name and Contents
                                        If CInt(Mid(strElement, 6)) > 0 Then
                                            iWindow = CInt(Mid(strElement, 6))
                                            ' The programmer layout has 5 buttons numbered from 1
                                            ' with attribute keys equal to the button number; the
                                            ' terminal layout has 10 buttons numbered from 0 with
                                            ' keys one higher, so both read attributes F1 upward.
                                            If iActiveTerminal = 0 Then
                                                iButtonCt = 5
                                                iButtonBase = 1
                                                iButtonOffset = 0
                                            Else
                                                iButtonCt = 10
                                                iButtonBase = 0
                                                iButtonOffset = 1
                                            End If
                                            ' iButtons is grown to keep one slot per counted
                                            ' window, and Preserve keeps the counts from earlier
                                            ' files when previous items are kept.
                                            iBtnGrpCt += iCommPortCount
                                            ReDim Preserve iButtons(iBtnGrpCt)
                                            If iCommPortCount > 0 Then
                                                With tvwFunctionGroups
                                                    iActiveGroups = CInt(strGetAttribute("FGroupCt", "1", xr))
                                                    'Get Function Key enable state (-1=enabled, 0=disabled)
                                                    iFuncKeyEnable = CInt(strGetAttribute("FKeyEn", CInt(True).ToString, xr))
                                                    'Get Button Status (varies between VALNOTRA Terminal and ALDEBEX)
                                                    iButtons(iWindow) = CInt(strGetAttribute("FButtons", CStr(iButtonCt), xr))
                                                    ' A FKeyEn of 0 skips the window entirely, while a
                                                    ' missing attribute defaults to CInt(True), which is
                                                    ' -1, so the window is treated as enabled.
                                                    If iFuncKeyEnable <> 0 Then
                                                        iFuncGroupOffset = 0
                                                        ' iWinCT shifts the key past windows that are
                                                        ' already in the tree, so window 1 becomes W3 when
                                                        ' two windows were kept from before.
                                                        strWinName = "W" & (iWindow + iWinCT).ToString
                                                        strName = strGetAttribute("Name", "Terminal" & iWindow.ToString, xr)
                                                        .Nodes.Add(strWinName, strName)

                                                        'This cycles through all the active Buttons
                                                        For iButtonNumber = iButtonBase To iActiveGroups * iButtons(iWindow) - iButtonOffset
                                                            'This resets the group name at the start of each group
                                                            If (iButtonNumber - iButtonBase) Mod iButtons(iWindow) = 0 Then
                                                                ' A new group starts each time the button number,
                                                                ' measured from its base, reaches a multiple of the
                                                                ' button count. With 10 buttons and 2 groups the
                                                                ' numbers run 0 to 19, groups start at 0 and 10, and
                                                                ' they become G1 and G2 named by FGrpName0 and
                                                                ' FGrpName1; with 5 buttons the numbers run 1 to 10
                                                                ' and the names come from FGrpName1 and FGrpName2.
                                                                iFuncGroupOffset = iButtonNumber \ iButtons(iWindow)
                                                                strGroup = strWinName & "G" & (iFuncGroupOffset + 1).ToString
                                                                strGroupName = strGetAttribute("FGrpName" & (iFuncGroupOffset + iButtonBase).ToString, "", xr)
                                                                .Nodes(strWinName).Nodes.Add(strGroup, strGroupName)
                                                            End If

                                                            ' This gives the key's place within its group, from
                                                            ' 1 upward: for example, button 13 of a 10-button
                                                            ' window is key F4 of group G2.
                                                            iBtnGrp = CInt((iButtonNumber - iButtonBase) Mod iButtons(iWindow)) + 1
                                                            strFunc = strGroup & "F" & iBtnGrp.ToString
                                                            ' The stored text holds a caption and a detail part
                                                            ' split by a tab or a Chr(149) character; a missing
                                                            ' attribute returns an empty string.
                                                            strFuncContents = CStr(strGetAttribute("F" & (iButtonNumber + iButtonOffset).ToString, "", xr))
                                                            If strFuncContents <> "" Then
                                                                ' The two positions are added together, so when only
                                                                ' one separator is present the result is that
                                                                ' separator's position, and 0 means neither was
                                                                ' found.
                                                                iSeperator = InStr(1, strFuncContents, vbTab)
                                                                iSeperator += InStr(1, strFuncContents, Chr(149))
                                                                ' A key with neither separator shows a message box
                                                                ' naming the file and abandons the fill; nodes
                                                                ' already added stay in the tree and the Finally
                                                                ' still closes the reader.
                                                                If iSeperator = 0 Then
                                                                    ' As in the INI branch, a key with neither separator aborts the fill.
                                                                    MDMsgBox("""" & iFileNum.Name & """ is Corrupt!" & vbCrLf & "Please try again.", MsgBoxStyle.Exclamation, "", False, "")
                                                                    Exit Sub
                                                                End If
                                                                ' The key node's label is "F<key>: " followed by the
                                                                ' caption part, the text before the separator.
                                                                .Nodes(strWinName).Nodes(strGroup).Nodes.Add(strFunc, ("F" & iBtnGrp.ToString & ": ") & Mid(strFuncContents, 1, iSeperator - 1))

                                                                If Len(strFuncContents) > 0 Then
                                                                    ' The C child holds the caption and the D child
                                                                    ' holds everything after the separator, which may
                                                                    ' itself contain further separators.
                                                                    .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "C", Mid(strFuncContents, 1, iSeperator - 1))
                                                                    .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "D", Mid(strFuncContents, iSeperator + 1))
                                                                Else
                                                                    .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "C", "")
                                                                    .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "D", "")
                                                                End If
                                                            Else
                                                                ' The first empty key ends this window's keys, and
                                                                ' the button number before it is stored in the last
                                                                ' slot of iButtons.
                                                                iButtons(iBtnGrpCt) = iButtonNumber - 1
                                                                Exit For
                                                            End If
                                                        Next iButtonNumber
                                                    End If
                                                    ' The window counter moves on by the port count for
                                                    ' each Comm_ element handled, which is what offsets
                                                    ' the W keys of later elements and of later fills.
                                                    iWinCT += iCommPortCount
                                                End With
                                            End If
                                        End If
                                    End If
                            End Select
                        End If
                    Loop
                    Finally
                        .Close()        'also when the read throws or the fill ends early
                    End Try
                End With
            ElseIf iFileNum.Extension.ToLower = ".ltm" Then 'Get data from an INI file
                ' The INI branch reads the version sections first, and only the programmer version
                ' decides the layout: a non-empty value selects 5 buttons, otherwise 10.
                strSecName = "MDRIVE PROGRAMMER VERSION"
                strVersions(0) = GetIniString(strSecName, "Ver", "")
                strSecName = "uLynx TERMINAL VERSION"
                strVersions(1) = GetIniString(strSecName, "Ver", "")
                strSecName = "VALNOTRA Terminal VERSION"
                strVersions(2) = GetIniString(strSecName, "Ver", "")
                'Setup
                strSecName = "Setup"
                ' A file without a CommCt value is read as having one port.
                iCommPortCount = GetIniInt(strSecName, "CommCt", 1)
                If strVersions(0).Length > 0 Then
                    iButtonCt = 5
                    iButtonBase = 1
                    iButtonOffset = 0
                Else
                    iButtonCt = 10
                    iButtonBase = 0
                    iButtonOffset = 1
                End If
                ' The INI branch grows iButtons once for all ports, because here the ports are
                ' read in a loop rather than one element at a time.
                iBtnGrpCt += iCommPortCount
                ReDim Preserve iButtons(iBtnGrpCt)
                If iCommPortCount > 0 Then
                    With tvwFunctionGroups
                        'Clear Treeview window if Keep previous item settings is cleared
                        If Not ckbKeepPrev.Checked Then
                            ' Clearing here happens after the version and count reads but before
                            ' any node is added, and it has the same effect as in the XML branch.
                            .Nodes.Clear()
                            iWinCT = 0
                        End If
                        'Will cycle through every comm port to see which exists
                        For iCommIdx = 1 To iCommPortCount
                            'asseses if active comm port has function key screen(s)
                            'Sets starting point for Function Name and Contents
                            strSecName = "Comm_" & iCommIdx.ToString
                            ' Each port has its own section, and a missing FGroupCt gives one
                            ' group, while a missing FButtons falls back to the layout's button
                            ' count.
                            iActiveGroups = GetIniInt(strSecName, "FGroupCt", CInt("1"))
                            'Get Function Key enable state (-1=enabled, 0=disabled)
                            iFuncKeyEnable = GetIniInt(strSecName, "FKeyEn", CInt(True))
                            'Get Button Status (varies between VALNOTRA Terminal and ALDEBEX)
                            iButtons(iCommIdx) = GetIniInt(strSecName, "FButtons", iButtonCt)
                            If iFuncKeyEnable <> 0 Then
                                iFuncGroupOffset = 0
                                ' The W key is offset by the windows already in the tree, and the
                                ' display name defaults to "Terminal" followed by the port number.
                                strWinName = "W" & (iCommIdx + iWinCT).ToString
                                strName = GetIniString(strSecName, "Name", "Terminal" & iCommIdx.ToString)
                                .Nodes.Add(strWinName, strName)

                                'This cycles through all the active Buttons
                                For iButtonNumber = iButtonBase To iActiveGroups * iButtons(iCommIdx) - iButtonOffset
                                    'This resets the group name at the start of each group
                                    If (iButtonNumber - iButtonBase) Mod iButtons(iCommIdx) = 0 Then
                                        ' The group numbering matches the XML branch exactly, so
                                        ' for 5 buttons and 2 groups, buttons 1 to 10 form G1
                                        ' (FGrpName1) and G2 (FGrpName2).
                                        iFuncGroupOffset = iButtonNumber \ iButtons(iCommIdx)
                                        strGroup = strWinName & "G" & (iFuncGroupOffset + 1).ToString
                                        strGroupName = GetIniString(strSecName, "FGrpName" & (iFuncGroupOffset + iButtonBase).ToString, "")
                                        .Nodes(strWinName).Nodes.Add(strGroup, strGroupName)
                                    End If

                                    iBtnGrp = CInt((iButtonNumber - iButtonBase) Mod iButtons(iCommIdx)) + 1
                                    strFunc = strGroup & "F" & iBtnGrp.ToString
                                    strFuncContents = GetIniString(strSecName, "F" & (iButtonNumber + iButtonOffset).ToString, "")
                                    ' An empty value ends this port's keys early, and a value
                                    ' without a tab or Chr(149) is reported as a corrupt file.
                                    If strFuncContents <> "" Then
                                        iSeperator = InStr(1, strFuncContents, vbTab)
                                        iSeperator += InStr(1, strFuncContents, Chr(149))
                                        ' The split rule is the same as in the XML branch: the
                                        ' caption is the text before the separator, and the detail
                                        ' is the text after it.
                                        If iSeperator > 0 Then
                                            .Nodes(strWinName).Nodes(strGroup).Nodes.Add(strFunc, ("F" & iBtnGrp.ToString & ": ") & Mid(strFuncContents, 1, iSeperator - 1))

                                            If Len(strFuncContents) > 0 Then
                                                .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "C", Mid(strFuncContents, 1, iSeperator - 1))
                                                .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "D", Mid(strFuncContents, iSeperator + 1))
                                            Else
                                                .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "C", "")
                                                .Nodes(strWinName).Nodes(strGroup).Nodes(strFunc).Nodes.Add(strFunc & "D", "")
                                            End If
                                        Else
                                            ' Leaving here skips the iWinCT update below, so nodes
                                            ' added so far keep their W keys while the counter is
                                            ' not advanced for them.
                                            MDMsgBox("""" & iFileNum.Name & """ is Corrupt!" & vbCrLf & "Please try again.", MsgBoxStyle.Exclamation, "", False, "")
                                            Exit Sub
                                        End If
                                    Else
                                        ' This records the last button number before the first
                                        ' empty key in the final iButtons slot and moves on to the
                                        ' next port.
                                        iButtons(iBtnGrpCt) = iButtonNumber - 1
                                        Exit For
                                    End If
                                Next iButtonNumber
                            End If
                        Next iCommIdx
                        ' Advanced once by the total port count after all ports, so a following
                        ' fill with ckbKeepPrev checked starts its W keys after these.
                        iWinCT += iCommPortCount
                    End With
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a right click the Name of the selected node, one of the W/G/F/C/D keys built by
    ''' Fill_Function_Key_Tree, is kept in strSelectedKey for later commands.
    ''' </summary>
    Private Sub tvwFunctionGroups_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwFunctionGroups.MouseClick
        If e.Button = MouseButtons.Right Then
            With tvwFunctionGroups
                If Not IsNothing(.SelectedNode) Then
                    strSelectedKey = .SelectedNode.Name
                End If
            End With
        End If
    End Sub

    Private Sub clrGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clrGrp.Click
        'Clear current group and the array
        txtGroupName.Text = ""
        txtF0Caption.Text = ""
        txtF0Contents.Text = ""
        txtF1Caption.Text = ""
        txtF1Contents.Text = ""
        txtF2Caption.Text = ""
        txtF2Contents.Text = ""
        txtF3Caption.Text = ""
        txtF3Contents.Text = ""
        txtF4Caption.Text = ""
        txtF4Contents.Text = ""
        txtF5Caption.Text = ""
        txtF5Contents.Text = ""
        txtF6Caption.Text = ""
        txtF6Contents.Text = ""
        txtF7Caption.Text = ""
        txtF7Contents.Text = ""
        txtF8Caption.Text = ""
        txtF8Contents.Text = ""
        txtF9Caption.Text = ""
        txtF9Contents.Text = ""
        ' Setting txtGroupName to empty also runs txtGroupName_TextChanged, which marks the data
        ' changed when bLoaded is True; this call then writes the ten blank key rows into the
        ' active group's part of strFunc.
        Save_Func_Data()
    End Sub

    ''' <summary>
    ''' Undoes the box's last edit if it has one. A TextBox keeps one undo level, so calling it
    ''' again restores the undone text.
    ''' </summary>
    Private Sub UndoText(ByRef CapCont As TextBox)
        'Undo Function Key Contents Text
        If CapCont.CanUndo Then
            CapCont.Undo()
        End If
    End Sub

    ''' <summary>
    ''' The clipboard is cleared before copying, so cutting an empty box leaves the clipboard empty
    ''' instead of holding older text; the box is then emptied.
    ''' </summary>
    Private Sub CutText(ByRef CapCont As TextBox)
        'Cut Function Key Contents
        Clipboard.Clear()
        If CapCont.Text.Length > 0 Then Clipboard.SetText(CapCont.Text)     'SetText refuses empty text
        CapCont.Text = ""
    End Sub

    ''' <summary>
    ''' Copies like CutText but leaves the box unchanged, and an empty box also leaves the clipboard
    ''' cleared.
    ''' </summary>
    Private Sub CopyText(ByRef CapCont As TextBox)
        'Copy Function Key Contents Text
        Clipboard.Clear()
        If CapCont.Text.Length > 0 Then Clipboard.SetText(CapCont.Text)
    End Sub

    ''' <summary>
    ''' The clipboard text replaces the current selection or is inserted at the caret, and it
    ''' inserts nothing when the clipboard holds no text.
    ''' </summary>
    Private Sub PasteText(ByRef CapCont As TextBox)
        'Paste Function Key Contents Text
        CapCont.SelectedText = Clipboard.GetText()
    End Sub

    ''' <summary>
    ''' Selecting from position 0 for TextLength characters covers the whole text.
    ''' </summary>
    Private Sub SelectAllText(ByRef CapCont As TextBox)
        'Select all of Function Key Contents Text
        CapCont.SelectionStart = 0
        CapCont.SelectionLength = CapCont.TextLength
    End Sub

    ''' <summary>
    ''' iFunc_Index 1 to 10 picks caption box F0 to F9, and any other value does nothing. Redo
    ''' shares this handler because a second Undo on a TextBox reverses the first.
    ''' </summary>
    Private Sub undoCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undoCap.Click, redoCap.Click
        'Undo Function Key Caption Text
        Select Case iFunc_Index
            Case 1
                UndoText(Me.txtF0Caption)
            Case 2
                UndoText(Me.txtF1Caption)
            Case 3
                UndoText(Me.txtF2Caption)
            Case 4
                UndoText(Me.txtF3Caption)
            Case 5
                UndoText(Me.txtF4Caption)
            Case 6
                UndoText(Me.txtF5Caption)
            Case 7
                UndoText(Me.txtF6Caption)
            Case 8
                UndoText(Me.txtF7Caption)
            Case 9
                UndoText(Me.txtF8Caption)
            Case 10
                UndoText(Me.txtF9Caption)
        End Select
    End Sub

    ''' <summary>
    ''' Cuts the caption box picked by iFunc_Index 1 to 10, and any other index leaves every box
    ''' untouched.
    ''' </summary>
    Private Sub cutCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cutCap.Click
        'Cut Function Key Caption Text
        Select Case iFunc_Index
            Case 1
                CutText(Me.txtF0Caption)
            Case 2
                CutText(Me.txtF1Caption)
            Case 3
                CutText(Me.txtF2Caption)
            Case 4
                CutText(Me.txtF3Caption)
            Case 5
                CutText(Me.txtF4Caption)
            Case 6
                CutText(Me.txtF5Caption)
            Case 7
                CutText(Me.txtF6Caption)
            Case 8
                CutText(Me.txtF7Caption)
            Case 9
                CutText(Me.txtF8Caption)
            Case 10
                CutText(Me.txtF9Caption)
        End Select
    End Sub

    ''' <summary>
    ''' Copies the picked caption box to the clipboard through CopyText, using the same index
    ''' mapping as above.
    ''' </summary>
    Private Sub copyCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyCap.Click
        'Copy Function Key Caption Text
        Select Case iFunc_Index
            Case 1
                CopyText(Me.txtF0Caption)
            Case 2
                CopyText(Me.txtF1Caption)
            Case 3
                CopyText(Me.txtF2Caption)
            Case 4
                CopyText(Me.txtF3Caption)
            Case 5
                CopyText(Me.txtF4Caption)
            Case 6
                CopyText(Me.txtF5Caption)
            Case 7
                CopyText(Me.txtF6Caption)
            Case 8
                CopyText(Me.txtF7Caption)
            Case 9
                CopyText(Me.txtF8Caption)
            Case 10
                CopyText(Me.txtF9Caption)
        End Select
    End Sub

    ''' <summary>
    ''' Pastes the clipboard text into the caption box picked by iFunc_Index.
    ''' </summary>
    Private Sub pasteCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteCap.Click
        'Paste Function Key Caption Text
        Select Case iFunc_Index
            Case 1
                PasteText(Me.txtF0Caption)
            Case 2
                PasteText(Me.txtF1Caption)
            Case 3
                PasteText(Me.txtF2Caption)
            Case 4
                PasteText(Me.txtF3Caption)
            Case 5
                PasteText(Me.txtF4Caption)
            Case 6
                PasteText(Me.txtF5Caption)
            Case 7
                PasteText(Me.txtF6Caption)
            Case 8
                PasteText(Me.txtF7Caption)
            Case 9
                PasteText(Me.txtF8Caption)
            Case 10
                PasteText(Me.txtF9Caption)
        End Select
    End Sub

    ''' <summary>
    ''' Selects all the text of the caption box picked by iFunc_Index, where 1 means F0 and 10 means
    ''' F9.
    ''' </summary>
    Private Sub selallCapt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selallCapt.Click
        'Select all of Function Key Caption Text
        Select Case iFunc_Index
            Case 1
                SelectAllText(Me.txtF0Caption)
            Case 2
                SelectAllText(Me.txtF1Caption)
            Case 3
                SelectAllText(Me.txtF2Caption)
            Case 4
                SelectAllText(Me.txtF3Caption)
            Case 5
                SelectAllText(Me.txtF4Caption)
            Case 6
                SelectAllText(Me.txtF5Caption)
            Case 7
                SelectAllText(Me.txtF6Caption)
            Case 8
                SelectAllText(Me.txtF7Caption)
            Case 9
                SelectAllText(Me.txtF8Caption)
            Case 10
                SelectAllText(Me.txtF9Caption)
        End Select
    End Sub


    ''' <summary>
    ''' This is the contents-box version of the caption undo handler, and redo is again served by a
    ''' second Undo on the same box.
    ''' </summary>
    Private Sub undoCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undoCont.Click, redoCont.Click
        'Undo Function Key Contents Text
        Select Case iFunc_Index
            Case 1
                UndoText(Me.txtF0Contents)
            Case 2
                UndoText(Me.txtF1Contents)
            Case 3
                UndoText(Me.txtF2Contents)
            Case 4
                UndoText(Me.txtF3Contents)
            Case 5
                UndoText(Me.txtF4Contents)
            Case 6
                UndoText(Me.txtF5Contents)
            Case 7
                UndoText(Me.txtF6Contents)
            Case 8
                UndoText(Me.txtF7Contents)
            Case 9
                UndoText(Me.txtF8Contents)
            Case 10
                UndoText(Me.txtF9Contents)
        End Select
    End Sub

    ''' <summary>
    ''' Cuts the contents box picked by iFunc_Index into the clipboard and empties it, using the
    ''' same mapping from 1 to 10 onto F0 to F9.
    ''' </summary>
    Private Sub cutCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cutCont.Click
        'Cut Function Key Contents Text
        Select Case iFunc_Index
            Case 1
                CutText(Me.txtF0Contents)
            Case 2
                CutText(Me.txtF1Contents)
            Case 3
                CutText(Me.txtF2Contents)
            Case 4
                CutText(Me.txtF3Contents)
            Case 5
                CutText(Me.txtF4Contents)
            Case 6
                CutText(Me.txtF5Contents)
            Case 7
                CutText(Me.txtF6Contents)
            Case 8
                CutText(Me.txtF7Contents)
            Case 9
                CutText(Me.txtF8Contents)
            Case 10
                CutText(Me.txtF9Contents)
        End Select
    End Sub


End Class
