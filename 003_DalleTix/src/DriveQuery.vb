''' <summary>
''' The drive tools of the View menu (Ram Viewer, Motor PWM Settings, Encoder Remap) ask the drive of the active
''' terminal through this.
''' </summary>
Module DriveQuery
    'What the drive on the active terminal answers to strCmd: the text between the echoed command and the prompt
    '("" for a setting), or Nothing when no terminal is open or the drive answered "?" or not at all
    Friend Function strDrive_Answer(ByVal strCmd As String) As String
        If iActiveCom < 1 OrElse iActiveCom > iComm_Ct OrElse NT(iActiveCom) Is Nothing Then Return Nothing
        Dim strAnswer As String = NT(iActiveCom).CTLt.strQuery(strCmd, 1000)
        If Not strAnswer.EndsWith(">") Then Return Nothing
        Return Mid(strAnswer, InStr(strAnswer, vbLf) + 1).TrimEnd(">"c).Trim
    End Function
End Module
