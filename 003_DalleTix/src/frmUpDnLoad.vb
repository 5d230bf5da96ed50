Imports System.IO

''' <summary>
''' Transfer > Upload and Download (frmDalleTix sets strFrom, strTo, iActvCom, iActvDoc, bUpLd and
''' strSrcDestFile; an empty strFrom or strTo stands for the file strSrcDestFile). Upload lists the program
''' stored in the drive of terminal iActvCom (L) into editor iActvDoc or the file, line for line; Download
''' clears the drive's program (CP), sends the program lines of editor iActvDoc or of the file without their
''' comments, each answered with the prompt, and saves them (S).
''' </summary>
Public Class frmUpDnLoad
    Inherits Form
    Friend lblInfo As New Label With {.Dock = DockStyle.Top, .Height = 40}
    Friend pbTransfer As New ProgressBar With {.Dock = DockStyle.Top}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 80)
        Me.Padding = New Padding(8)
        Me.Controls.Add(pbTransfer)
        Me.Controls.Add(lblInfo)
    End Sub

    'The transfer runs once the dialog's message loop runs (Mono shows the form before it)
    Private Sub frmUpDnLoad_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.BeginInvoke(New MethodInvoker(AddressOf Transfer))
    End Sub

    Protected Overridable Sub Transfer()
        Dim strSrc As String = If(strFrom = "", strSrcDestFile, strFrom)
        Dim strDst As String = If(strTo = "", strSrcDestFile, strTo)
        Me.Text = If(bUpLd, "Upload", "Download")
        lblInfo.Text = Me.Text & " from " & strSrc & vbCrLf & "to " & strDst
        Application.DoEvents()
        Dim strFail As String = If(ANSI_Win(iActvCom).Connected, If(bUpLd, strUpload(), strDownload()), "The terminal is not connected.")
        If strFail.Length > 0 Then MDMsgBox(strFail, MsgBoxStyle.Exclamation, Me.Text, False, "")
        Me.DialogResult = If(strFail.Length > 0, DialogResult.Abort, DialogResult.OK)
    End Sub

    'Closed, it is disposed, so the next one starts afresh (on Mono a Dispose while shown leaves the main window disabled)
    Private Sub frmUpDnLoad_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Function strDownload() As String
        Dim strLines As New List(Of String)
        For Each strLine As String In If(strFrom = "", File.ReadAllLines(strSrcDestFile), CTLe(iActvDoc).rtbEditor.Lines)
            If InStr(strLine, "'") > 0 Then strLine = Mid(strLine, 1, InStr(strLine, "'") - 1)
            If strLine.Trim.Length > 0 Then strLines.Add(strLine.Trim)
        Next
        With NT(iActvCom).CTLt
            If Not .strQuery("CP", 2000).EndsWith(">") Then Return "The drive did not answer."
            Dim iLine As Integer = .iSend_Lines(strLines, pbTransfer)
            If iLine > 0 Then Return "The drive refused line " & iLine & ": " & strLines(iLine - 1)
            .strQuery("S", 2000)
        End With
        Return ""
    End Function

    Private Function strUpload() As String
        Dim strAnswer As String = NT(iActvCom).CTLt.strQuery("L", 10000)
        If Not strAnswer.EndsWith(">") Then Return "The drive did not answer."
        'The echoed L, the program lines, the prompt
        Dim strLines As List(Of String) = strAnswer.Replace(vbCr, "").Split(vbLf).ToList
        strLines = strLines.GetRange(1, strLines.Count - 2)
        If strTo = "" Then
            File.WriteAllLines(strSrcDestFile, strLines)
        Else
            'The lines go in as a loaded file's do, through MakeLoad_Cmd into the editor
            Dim awSaved As ACTIVEWIN = ActiveWindow, iDocSaved As Integer = iActiveDoc
            ActiveWindow.Type = WinType.Document
            iActiveDoc = iActvDoc
            With CTLe(iActvDoc)
                Dim bIndnt As Boolean = .DOCView.AIndnt
                .DOCView.AIndnt = False
                .rtbEditor.Text = ""
                For Each strLine As String In strLines
                    MakeLoad_Cmd(strLine, "", True, False)
                Next
                .DOCView.AIndnt = bIndnt
            End With
            ActiveWindow = awSaved
            iActiveDoc = iDocSaved
        End If
        pbTransfer.Value = pbTransfer.Maximum
        Return ""
    End Function
End Class
