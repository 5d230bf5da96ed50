' Edits ten function-key slots per group for the ANSI_Win entry selected by iActiveCom, each slot
' having a caption and a contents box. The slots are backed by the shared array strFunc, where
' group g owns rows (g-1)*10+1 to (g-1)*10+10, with column 1 for captions and column 2 for
' contents. Load_Func_Data copies the key definitions into strFunc and strGrpName, and Fill_Fields
' then shows group iGrp in the twenty text boxes. Once bLoaded is True, the TextChanged handlers
' write each edit straight back into strFunc and set bFunc_Changed. The GotFocus handlers keep
' iFunc_Index (1 to 10) on the row being edited, and the menu-paste, checksum, copy-from-tree and
' Tab handlers use it to choose their target box.
Partial Public Class frmFuncKeys
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Box txtFk takes row (iGrp-1)*10 + k + 1 of strFunc, so for iGrp = 3 the boxes show rows 21
    ''' to 30. The group name comes from the 0-based strGrpName(iGrp - 1), so iGrp must be at least
    ''' 1. With bLoaded True, each assignment that changes a box's text runs its TextChanged
    ''' handler, which stores the value back and sets bFunc_Changed.
    ''' </summary>
    Public Sub Fill_Fields()
        Dim i, iaa As Integer

        ' Row offset of the group: each group occupies ten consecutive 1-based rows.
        iaa = (iGrp - 1) * 10
        For i = 1 To 10
            Select Case i
                Case 1
                    txtF0Caption.Text = strFunc(iaa + i, 1)
                    txtF0Contents.Text = strFunc(iaa + i, 2)
                Case 2
                    txtF1Caption.Text = strFunc(iaa + i, 1)
                    txtF1Contents.Text = strFunc(iaa + i, 2)
                Case 3
                    txtF2Caption.Text = strFunc(iaa + i, 1)
                    txtF2Contents.Text = strFunc(iaa + i, 2)
                Case 4
                    txtF3Caption.Text = strFunc(iaa + i, 1)
                    txtF3Contents.Text = strFunc(iaa + i, 2)
                Case 5
                    txtF4Caption.Text = strFunc(iaa + i, 1)
                    txtF4Contents.Text = strFunc(iaa + i, 2)
                Case 6
                    txtF5Caption.Text = strFunc(iaa + i, 1)
                    txtF5Contents.Text = strFunc(iaa + i, 2)
                Case 7
                    txtF6Caption.Text = strFunc(iaa + i, 1)
                    txtF6Contents.Text = strFunc(iaa + i, 2)
                Case 8
                    txtF7Caption.Text = strFunc(iaa + i, 1)
                    txtF7Contents.Text = strFunc(iaa + i, 2)
                Case 9
                    txtF8Caption.Text = strFunc(iaa + i, 1)
                    txtF8Contents.Text = strFunc(iaa + i, 2)
                Case 10
                    txtF9Caption.Text = strFunc(iaa + i, 1)
                    txtF9Contents.Text = strFunc(iaa + i, 2)
            End Select
        Next

        txtGroupName.Text = strGrpName(iGrp - 1)
        btnGroup.Text = "Group " & iGrp.ToString

    End Sub

    ''' <summary>
    ''' Collapses the form to its narrow layout: the tree and browse button are hidden, the toggle
    ''' label reads "MORE", and the width is fixed at 468.
    ''' </summary>
    Private Sub Hide_TreeView()

        lblMore.Text = "MORE"
        tvwFunctionGroups.Visible = False
        btnBrowse.Visible = False
        Me.Width = 468

    End Sub

    ''' <summary>
    ''' Copies the keys, stored flat in FuncKey as FuncGrpCt groups of FButtons keys each, into
    ''' strFunc, and the group names into strGrpName. When FButtons or FuncGrpCt is 0, iEnd is -1
    ''' and the loop never runs. Rows of unnamed groups are not written, so they keep whatever
    ''' strFunc held before.
    ''' </summary>
    Private Sub Load_Func_Data()
        Dim n As Integer
        Dim iMod, iSt, iEnd As Integer
        Dim bFuncEmpty As Boolean = False

        With ANSI_Win(iActiveCom)
            n = 0
            iSt = n
            ' Last flat key index; with 3 groups of 10 buttons the loop covers 0 to 29.
            iEnd = (.FuncGrpCt * .FButtons) - 1
            For iCnt As Integer = iSt To iEnd
                ' Position of the key inside its group; 0 marks the first key of a new group,
                ' where the group name is read once for the whole group.
                iMod = iCnt Mod .FButtons
                If iMod = 0 Then
                    ' iCnt / FButtons is floating division, but at iMod = 0 it is an exact whole
                    ' number (e.g. 20 / 10 = 2), so it converts to the intended group index.
                    If IsNothing(.FuncGrpName(iCnt / .FButtons)) Then
                        bFuncEmpty = True
                        ' An unnamed group gets an empty name, so Fill_Fields shows an empty group
                        ' name box for it.
                        strGrpName((iCnt / .FButtons)) = ""
                    Else
                        bFuncEmpty = False
                        strGrpName((iCnt / .FButtons)) = .FuncGrpName((iCnt / .FButtons))
                    End If
                End If
                ' bFuncEmpty is set per group, so no key of a group without a name is copied into
                ' strFunc.
                If bFuncEmpty = False Then
                    ' strFunc is 1-based. With 10 buttons, key 23 (third group, fourth key) goes
                    ' to strFunc(24, ...). Column 1 holds captions and column 2 contents.
                    ' Each group takes ten entries, as Fill_Fields reads them, whatever FButtons
                    ' is.
                    strFunc((iCnt \ .FButtons) * 10 + iMod + 1, 1) = .FuncKey(iCnt).Caption
                    strFunc((iCnt \ .FButtons) * 10 + iMod + 1, 2) = .FuncKey(iCnt).Data
                End If
            Next iCnt
        End With
    End Sub

    ''' <summary>
    ''' Inserts the caret code for the chosen menu item at the caret of the contents box for row
    ''' iFunc_Index, replacing any selection. ^M^J inserts two codes at once. An item name not
    ''' listed leaves strPasteVal empty, so the selection is simply removed, and an iFunc_Index
    ''' outside 1 to 10 inserts nothing.
    ''' </summary>
    Private Sub mnuContents_ItemClicked(ByVal sender As System.Object,
                                        ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
                                        Handles mnuContents.ItemClicked
        Dim strPasteVal, strx As String

        strx = e.ClickedItem.Name
        strPasteVal = ""
        Select Case strx
            Case "ctlc" : strPasteVal = "^C"
            Case "bell" : strPasteVal = "^G"
            Case "tab" : strPasteVal = "^I"
            Case "lf" : strPasteVal = "^J"
            Case "cr" : strPasteVal = "^M"
            Case "crlf" : strPasteVal = "^M^J"
            Case "esc" : strPasteVal = "^["
            Case "pause1000" : strPasteVal = "^p"
            Case "pause50" : strPasteVal = "^m"
            Case "pause" : strPasteVal = "^d"
            Case "repeat" : strPasteVal = "^r"
            Case "capton" : strPasteVal = "^c"
            Case "capoff" : strPasteVal = "^o"
            Case "funckey" : strPasteVal = "^f"
            Case "tmron" : strPasteVal = "^e1"
            Case "tmroff" : strPasteVal = "^e0"
            ' Computed before any insertion, so the checksum covers the text that precedes the
            ' current selection start in the same row's box.
            Case "cksum" : strPasteVal = strCompute_CheckSum()
            Case "var" : strPasteVal = "^v"
            Case "term" : strPasteVal = "^t"
            Case "note" : strPasteVal = "^n"
        End Select

        Select Case iFunc_Index
            Case 1
                txtF0Contents.SelectedText = strPasteVal
            Case 2
                txtF1Contents.SelectedText = strPasteVal
            Case 3
                txtF2Contents.SelectedText = strPasteVal
            Case 4
                txtF3Contents.SelectedText = strPasteVal
            Case 5
                txtF4Contents.SelectedText = strPasteVal
            Case 6
                txtF5Contents.SelectedText = strPasteVal
            Case 7
                txtF6Contents.SelectedText = strPasteVal
            Case 8
                txtF7Contents.SelectedText = strPasteVal
            Case 9
                txtF8Contents.SelectedText = strPasteVal
            Case 10
                txtF9Contents.SelectedText = strPasteVal
        End Select
    End Sub

    ''' <summary>
    ''' Returns one character that balances the bytes before the caret in the active contents box:
    ''' the byte sum plus the character's code is a multiple of 128. For "AB" before the caret, iSum
    ''' is 65 + 66 = 131, (-131) And 127 is 125, and adding 128 gives Chr(253), with 131 + 253 = 384
    ''' = 3 * 128. The result always lies in 128 to 255. An empty prefix, or an iFunc_Index outside
    ''' 1 to 10, yields Chr(128).
    ''' </summary>
    Private Function strCompute_CheckSum() As String
        Dim iEnd As Integer
        Dim iSum As Integer
        Dim strTemp As String = ""

        Dim bArrSend() As Byte = {0}
        Dim Encoder As New System.Text.UTF8Encoding

        ' SelectionStart is the caret position; only the bytes before it are summed.
        Select Case iFunc_Index
            Case 1
                iEnd = txtF0Contents.SelectionStart()
                strTemp = txtF0Contents.Text
            Case 2
                iEnd = txtF1Contents.SelectionStart()
                strTemp = txtF1Contents.Text
            Case 3
                iEnd = txtF2Contents.SelectionStart()
                strTemp = txtF2Contents.Text
            Case 4
                iEnd = txtF3Contents.SelectionStart()
                strTemp = txtF3Contents.Text
            Case 5
                iEnd = txtF4Contents.SelectionStart()
                strTemp = txtF4Contents.Text
            Case 6
                iEnd = txtF5Contents.SelectionStart()
                strTemp = txtF5Contents.Text
            Case 7
                iEnd = txtF6Contents.SelectionStart()
                strTemp = txtF6Contents.Text
            Case 8
                iEnd = txtF7Contents.SelectionStart()
                strTemp = txtF7Contents.Text
            Case 9
                iEnd = txtF8Contents.SelectionStart()
                strTemp = txtF8Contents.Text
            Case 10
                iEnd = txtF9Contents.SelectionStart()
                strTemp = txtF9Contents.Text
        End Select

        iSum = 0
        ' The one-byte starting array is replaced here by the UTF-8 bytes of the whole box text.
        bArrSend = Encoder.GetBytes(strTemp)

        For iCnt As Integer = 0 To iEnd - 1
            iSum += bArrSend(iCnt)
        Next iCnt
        ' And 127 on the negated sum keeps the low seven bits of its two's complement, i.e. (128 -
        ' iSum Mod 128) Mod 128; adding 128 sets the high bit.
        strCompute_CheckSum = Chr(((-iSum) And 127) + 128)

    End Function

    ''' <summary>
    ''' Copies from the tree node selected in tvwFunctionGroups into the edit boxes, and the
    ''' sender's Name decides what is copied. cpygrp copies the whole group, while cpyfunckey,
    ''' cpycptn and cpycnt copy a key's caption and contents, its caption only, or its contents only
    ''' into row iFunc_Index. Every node on the lookup path must exist in the tree. Nothing happens
    ''' when strSelectedKey is empty. Each Text assignment that changes a box also runs its
    ''' TextChanged handler, so copied values reach strFunc when bLoaded is True.
    ''' </summary>
    Private Sub cpycnt_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                    cpygrp.MouseUp, cpyfunckey.MouseUp, cpycptn.MouseUp, cpycnt.MouseUp

        Dim strWrkKey, strGN, strFN, strFCN, strFDN, strCopyfrom As String
        ' Late-bound call on the sender; a Name other than the four handled item names matches no
        ' branch below.
        strCopyfrom = sender.name()
        strWrkKey = ""
        strFCN = ""
        strFDN = ""
        strGN = ""
        strFN = ""
        With tvwFunctionGroups
            If Len(strSelectedKey) > 0 Then
                strWrkKey = strSelectedKey
                ' Val reads the digits after the first character and stops at the first non-digit,
                ' so a key such as "N2G3F4C" gives iBtnGrp = 2, later used to index iButtons.
                iBtnGrp = CInt(Val(Mid(strWrkKey, 2)))
                ' Trace for "N2G3F4C": strWrkKey is "N2" (top-level node), strGN is "N2G3" (group
                ' node) and strFN is "N2G3F4" (key node), and a D suffix leads to the same strFN.
                ' A key without G leaves strGN and strFN empty, and one with G but no F leaves
                ' only strFN empty, which decides which copy branches show their message.
                If InStr(1, strSelectedKey, "G") > 0 Then
                    strWrkKey = Mid(strSelectedKey, 1,
                                    InStr(1, strSelectedKey, "G") - 1)
                    strGN = Mid(strSelectedKey, 1)
                    If InStr(1, strSelectedKey, "F") > 0 Then
                        strGN = Mid(strSelectedKey, 1,
                                            InStr(1, strSelectedKey, "F") - 1)
                        strFN = Mid(strSelectedKey, 1)
                        strFCN = strFN & "C"
                        If InStr(1, strSelectedKey, "C") > 0 Then
                            strFN = Mid(strSelectedKey, 1,
                                            InStr(1, strSelectedKey, "C") - 1)
                            strFCN = Mid(strSelectedKey, 1)
                        End If
                        strFDN = strFN & "D"
                        If InStr(1, strSelectedKey, "D") > 0 Then
                            strFN = Mid(strSelectedKey, 1,
                                            InStr(1, strSelectedKey, "D") - 1)
                            strFDN = Mid(strSelectedKey, 1)
                        End If
                    End If
                End If

                Select Case strCopyfrom
                    Case "cpygrp"
                        ' Focusing the first caption box runs its GotFocus handler, which, once
                        ' bLoaded is True, sets iFunc_Index to 1.
                        txtF0Caption.Focus()
                        ' The iFunc_Index test passes for every row value 1 to 10, so in practice
                        ' a non-empty group key decides; no key-level node is needed.
                        If iFunc_Index >= 0 And Len(strGN) > 0 Then
                            txtGroupName.Text = .Nodes(strWrkKey).Nodes(strGN).Text
                            ' Child keys are the group key plus F1 to F10, and each has children
                            ' ending in C (caption) and D (contents).
                            strFN = strGN & "F1"
                            txtF0Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                            txtF0Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            strFN = strGN & "F2"
                            txtF1Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                            txtF1Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            strFN = strGN & "F3"
                            txtF2Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                            txtF2Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            strFN = strGN & "F4"
                            txtF3Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                            txtF3Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            strFN = strGN & "F5"
                            txtF4Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                            txtF4Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            ' Keys 6 to 10 are copied only when iButtons for this group number is
                            ' above 5 or is 0; for a value of 1 to 5, rows 6 to 10 keep their
                            ' current text.
                            If iButtons(iBtnGrp) > 5 Or iButtons(iBtnGrp) = 0 Then
                                strFN = strGN & "F6"
                                txtF5Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                txtF5Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                strFN = strGN & "F7"
                                txtF6Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                txtF6Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                strFN = strGN & "F8"
                                txtF7Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                txtF7Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                strFN = strGN & "F9"
                                txtF8Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                txtF8Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                strFN = strGN & "F10"
                                txtF9Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                txtF9Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            End If
                        Else
                            MDMsgBox("No Group Selected", MsgBoxStyle.Information, "Function Key Setup", False, "")
                        End If

                    Case "cpyfunckey"
                        ' Needs a key-level node (strFN set) and a row chosen by focus; the key's
                        ' caption and contents both go to that row.
                        If iFunc_Index >= 1 And Len(strFN) > 0 Then
                            Select Case iFunc_Index
                                Case 1
                                    txtF0Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF0Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 2
                                    txtF1Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF1Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 3
                                    txtF2Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF2Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 4
                                    txtF3Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF3Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 5
                                    txtF4Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF4Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 6
                                    txtF5Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF5Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 7
                                    txtF6Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF6Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 8
                                    txtF7Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF7Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 9
                                    txtF8Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF8Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 10
                                    txtF9Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                    txtF9Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            End Select
                        Else
                            MDMsgBox("No Function Key Selected", MsgBoxStyle.Information, "Function Key Setup", False, "")
                        End If

                    Case "cpycptn"
                        ' Same checks as cpyfunckey, but only the C child, the caption, is copied.
                        If iFunc_Index >= 1 And Len(strFN) > 0 Then
                            Select Case iFunc_Index
                                Case 1
                                    txtF0Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 2
                                    txtF1Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 3
                                    txtF2Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 4
                                    txtF3Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 5
                                    txtF4Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 6
                                    txtF5Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 7
                                    txtF6Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 8
                                    txtF7Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 9
                                    txtF8Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                                Case 10
                                    txtF9Caption.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "C").Text
                            End Select
                        Else
                            MDMsgBox("No Function Key Selected", MsgBoxStyle.Information, "Function Key Setup", False, "")
                        End If

                    Case "cpycnt"
                        ' Same checks again; only the D child, the contents, is copied into row
                        ' iFunc_Index.
                        If iFunc_Index >= 1 And Len(strFN) > 0 Then
                            Select Case iFunc_Index
                                Case 1
                                    txtF0Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 2
                                    txtF1Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 3
                                    txtF2Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 4
                                    txtF3Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 5
                                    txtF4Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 6
                                    txtF5Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 7
                                    txtF6Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 8
                                    txtF7Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 9
                                    txtF8Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                                Case 10
                                    txtF9Contents.Text = .Nodes(strWrkKey).Nodes(strGN).Nodes(strFN).Nodes(strFN & "D").Text
                            End Select
                        Else
                            MDMsgBox("No Function Key Selected", MsgBoxStyle.Information, "Function Key Setup", False, "")
                        End If
                End Select
            End If
        End With

    End Sub

    ''' <summary>
    ''' The fifth character of the box name is its digit, so txtF3Contents gives "3" and row 4; the
    ''' names must keep that pattern with a single digit. The whole text is then selected, so a menu
    ''' paste replaces it unless the caret is moved first. Unlike the caption handler, this one also
    ''' runs before bLoaded is set.
    ''' </summary>
    Private Sub txtF0_9Contents_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtF9Contents.GotFocus, txtF8Contents.GotFocus, txtF7Contents.GotFocus,
    txtF6Contents.GotFocus, txtF5Contents.GotFocus, txtF4Contents.GotFocus,
    txtF3Contents.GotFocus, txtF2Contents.GotFocus, txtF1Contents.GotFocus,
    txtF0Contents.GotFocus

        Dim c As Object
        c = sender
        iFunc_Index = CInt(Mid(c.name(), 5, 1)) + 1
        c.SelectionStart = 0
        c.SelectionLength = c.Text.Length
        c = Nothing

    End Sub

    ''' <summary>
    ''' Once bLoaded is True, every change is written to column 2 of this box's row in the current
    ''' group, and bFunc_Changed is set; with iGrp = 2 and txtF4Contents that is strFunc(15, 2).
    ''' Changes made before loading finishes are not stored.
    ''' </summary>
    Private Sub txtF0_9Contents_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtF9Contents.TextChanged, txtF8Contents.TextChanged, txtF7Contents.TextChanged,
    txtF6Contents.TextChanged, txtF5Contents.TextChanged, txtF4Contents.TextChanged,
    txtF3Contents.TextChanged, txtF2Contents.TextChanged, txtF1Contents.TextChanged,
    txtF0Contents.TextChanged

        If bLoaded = True Then
            Dim c As Object
            c = sender
            iFunc_Index = CInt(Mid(c.name(), 5, 1)) + 1
            bFunc_Changed = True
            strFunc((iGrp - 1) * 10 + iFunc_Index, 2) = c.Text
            c = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Tab moves from a contents box to the next row's caption, wrapping from row 10 to row 1,
    ''' while Shift+Tab goes back to the same row's caption. Together with the caption handler, this
    ''' gives the order caption 1, contents 1, caption 2, and so on. Handled and SuppressKeyPress
    ''' stop further processing of the key, so no tab character is typed.
    ''' </summary>
    Private Sub txtF0_9Contents_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txtF9Contents.KeyDown, txtF8Contents.KeyDown, txtF7Contents.KeyDown,
    txtF6Contents.KeyDown, txtF5Contents.KeyDown, txtF4Contents.KeyDown,
    txtF3Contents.KeyDown, txtF2Contents.KeyDown, txtF1Contents.KeyDown,
    txtF0Contents.KeyDown

        If e.KeyCode = Keys.Tab Then
            If e.Shift = False Then
                If iFunc_Index = 10 Then
                    iFunc_Index = 1
                Else
                    iFunc_Index += 1
                End If
            End If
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
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' Same row detection and select-all as the contents boxes, but only after bLoaded is True, so
    ''' focus set during loading leaves iFunc_Index unchanged.
    ''' </summary>
    Private Sub txtF0_9Caption_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtF9Caption.GotFocus, txtF8Caption.GotFocus, txtF7Caption.GotFocus,
    txtF6Caption.GotFocus, txtF5Caption.GotFocus, txtF4Caption.GotFocus,
    txtF3Caption.GotFocus, txtF2Caption.GotFocus, txtF1Caption.GotFocus,
    txtF0Caption.GotFocus

        If bLoaded = True Then
            Dim c As Object
            c = sender
            iFunc_Index = CInt(Mid(c.name(), 5, 1)) + 1
            c.SelectionStart = 0
            c.SelectionLength = c.Text.Length
            c = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Stores caption edits in column 1 of the current group's row, e.g. iGrp = 1 with txtF0Caption
    ''' gives strFunc(1, 1), and sets bFunc_Changed; ignored until bLoaded is True.
    ''' </summary>
    Private Sub txtF0_9Caption_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtF9Caption.TextChanged, txtF8Caption.TextChanged, txtF7Caption.TextChanged,
    txtF6Caption.TextChanged, txtF5Caption.TextChanged, txtF4Caption.TextChanged,
    txtF3Caption.TextChanged, txtF2Caption.TextChanged, txtF1Caption.TextChanged,
    txtF0Caption.TextChanged

        If bLoaded = True Then
            Dim c As Object
            c = sender
            iFunc_Index = CInt(Mid(c.name(), 5, 1)) + 1
            bFunc_Changed = True
            strFunc((iGrp - 1) * 10 + iFunc_Index, 1) = c.Text()
            c = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Tab goes from a caption to the same row's contents, and Shift+Tab goes back to the previous
    ''' row's contents, wrapping from row 1 to row 10.
    ''' </summary>
    Private Sub txtF0_9Caption_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txtF9Caption.KeyDown, txtF8Caption.KeyDown, txtF7Caption.KeyDown,
    txtF6Caption.KeyDown, txtF5Caption.KeyDown, txtF4Caption.KeyDown,
    txtF3Caption.KeyDown, txtF2Caption.KeyDown, txtF1Caption.KeyDown,
    txtF0Caption.KeyDown

        If e.KeyCode = Keys.Tab Then
            If e.Shift = True Then
                If iFunc_Index = 1 Then
                    iFunc_Index = 10
                Else
                    iFunc_Index -= 1
                End If

            End If
            Select Case iFunc_Index
                Case 1
                    txtF0Contents.Focus()
                Case 2
                    txtF1Contents.Focus()
                Case 3
                    txtF2Contents.Focus()
                Case 4
                    txtF3Contents.Focus()
                Case 5
                    txtF4Contents.Focus()
                Case 6
                    txtF5Contents.Focus()
                Case 7
                    txtF6Contents.Focus()
                Case 8
                    txtF7Contents.Focus()
                Case 9
                    txtF8Contents.Focus()
                Case 10
                    txtF9Contents.Focus()
            End Select
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub

End Class
