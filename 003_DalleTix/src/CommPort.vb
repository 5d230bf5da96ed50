'Terminal screen and port control shell (userctlTerminal.vellenoComm), finished with the terminal issue
Namespace Global.CommPort
    Public Class ctlComm
        Inherits UserControl
        Public SelStart, SelLength As Integer
        Public SelText As String = "", ctlText As String = "", Output As String = ""
    End Class
End Namespace
