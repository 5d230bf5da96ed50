' Supports the simulator form by working on the active document's entry,
' StartUpModule.CTLe(iSimActDoc), which every method here reads or changes. AddUsrVar appends one
' user variable, or a run of indexed ones, to the global or local list. Refresh_StackViewer
' rebuilds the stack viewer list from that document's stack. strFill_Save_PRTFMT turns a print
' format into comma-separated text and parses such text back into a format.
Option Compare Binary
Option Explicit On
Option Strict On

Imports RJKXMLNode
Imports CommPort
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class frmSimulator
    Inherits System.Windows.Forms.Form

    Friend Sub AddUsrVar(ByVal strVar As String, ByVal strVal As String, ByVal strComment As String)

        Dim iLoopMax As Integer, iLoopCt As Integer
        Dim iLeft_Paren As Integer, iRight_Paren As Integer
        Dim strIndex As String = ""
        Dim utmp As New StartUpModule.GETVAL
        ' One is added to the position so that, with no "(" present, iLeft_Paren is 1 and the
        ' later rename test (> 1) is false.
        iLeft_Paren = InStr(strVar, "(") + 1
        iRight_Paren = InStr(strVar, ")")
        If iLeft_Paren > 0 And iRight_Paren > iLeft_Paren Then
            strIndex = Mid(strVar, iLeft_Paren, iRight_Paren - iLeft_Paren)
            ' A non-numeric index is read as a variable name, and its value gives the element
            ' count.
            If IsNumeric(strIndex) Then
                iLoopMax = CInt(Val(strIndex))
                iLoopCt = 0
            Else
                With StartUpModule.CTLe(StartUpModule.iSimActDoc)
                    iLoopMax = CInt(.strReadSet_Var(True, strIndex, "", False, "", ""))
                End With
            End If
        Else
            iLoopMax = 1
            iLoopCt = 0
        End If
        With StartUpModule.CTLe(StartUpModule.iSimActDoc)
            ' Loop Until tests after the body, so at least one entry is added even when the count
            ' is 0. For example, "A(3)" adds A0, A1 and A2.
            Do
                If iLeft_Paren > 1 Then
                    strVar = Mid$(strVar, 1, 1) & iLoopCt.ToString
                End If
                iLoopCt += + 1
                ' The active document's global flag decides which list gets the new entry.
                If StartUpModule.bGlobal(StartUpModule.iSimActDoc) Then
                    ' The counter is raised before ReDim Preserve, so it indexes the newly added
                    ' last slot.
                    .iGlobalUV_Ct += 1
                    ReDim Preserve .GlobalUV(.iGlobalUV_Ct)
                    .GlobalUV(.iGlobalUV_Ct) = New StartUpModule.USER_VAR
                    .GlobalUV(.iGlobalUV_Ct).UV_Name = strVar
                    .GlobalUV(.iGlobalUV_Ct).UV_Value = strVal
                    .GlobalUV(.iGlobalUV_Ct).UV_Comment = strComment
                Else
                    .iLocalUV_Ct += 1
                    ReDim Preserve .LocalUV(.iLocalUV_Ct)
                    .LocalUV(.iLocalUV_Ct) = New StartUpModule.USER_VAR
                    .LocalUV(.iLocalUV_Ct).UV_Name = strVar
                    .LocalUV(.iLocalUV_Ct).UV_Value = strVal
                    .LocalUV(.iLocalUV_Ct).UV_Comment = strComment
                End If
            Loop Until iLoopCt >= iLoopMax
        End With
    End Sub

    Friend Sub Refresh_StackViewer()

        Dim i As Integer
        Dim lvi As System.Windows.Forms.ListViewItem

        ' Columns are a blank label, the stack value, its index and, in factory mode, the Hold
        ' text. Rows run from 0 through iStackPtr, so iStackPtr must be at least 0 for the marker
        ' line below.
        With frmStackViewer.lvStackViewer
            .Items.Clear()
            For i = 0 To StartUpModule.CTLe(StartUpModule.iSimActDoc).iStackPtr
                lvi = New ListViewItem("")
                lvi.SubItems.Add(StartUpModule.CTLe(StartUpModule.iSimActDoc).iStack(i).ToString)
                lvi.SubItems.Add(i.ToString)
                If StartUpModule.bFactory Then
                    lvi.SubItems.Add(StartUpModule.CTLe(StartUpModule.iSimActDoc).Hold(i))
                End If
                .Items.Add(lvi)
            Next
            ' Image 0 marks the row at the current stack pointer.
            .Items(StartUpModule.CTLe(StartUpModule.iSimActDoc).iStackPtr).ImageIndex = 0
            .Refresh()
        End With
    End Sub

    Friend Function strFill_Save_PRTFMT(ByVal bfill As Boolean, _
            ByRef strPF As String, ByRef PF As StartUpModule.PR_FORMAT) As String

        Dim iPosNext As Integer
        Dim iPosLast As Integer
        Dim strTmp As String = ""

        ' When bfill is set, PF is filled in place through ByRef and an empty string is returned.
        ' Text with no comma falls back to 10, 6, 0, 0.
        If bfill Then
            iPosNext = InStr(strPF, ",")
            If iPosNext > 0 Then
                PF.Width = CInt(Mid$(strPF, 1, iPosNext))
                iPosLast = InStr(iPosNext + 1, strPF, ",")
                PF.Dec = CInt(Mid$(strPF, iPosNext + 1, iPosLast - iPosNext))
                iPosNext = InStr(iPosLast + 1, strPF, ",")
                PF.Sci = CInt(Mid$(strPF, iPosLast + 1, iPosNext - iPosLast))
                iPosLast = InStr(iPosNext + 1, strPF, ",")
                PF.Jstfy = CInt(Mid$(strPF, iPosNext + 1))
            Else
                PF.Width = 10
                PF.Dec = 6
                PF.Sci = 0
                PF.Jstfy = 0
            End If
        Else
            ' The saved form is comma-space separated. For example, width 10 and 6 decimals with
            ' no scientific or justify flags gives "10, 6, 0, 0".
            strTmp = PF.Width.ToString & ", " & PF.Dec.ToString & ", " & PF.Sci.ToString & ", " & PF.Jstfy.ToString
        End If
        Return strTmp
    End Function

End Class
