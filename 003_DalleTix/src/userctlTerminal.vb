'Terminal control shell (NT().CTLt), finished with the terminal issue
Public Class userctlTerminal
    Inherits UserControl
    Friend vellenoComm As New CommPort.ctlComm
    Friend iFunc_Index, iInputMode As Integer
    Friend strRunPgm_Response As String = ""

    'The same screen and port under its older name
    Friend ReadOnly Property imsComm As CommPort.ctlComm
        Get
            Return vellenoComm
        End Get
    End Property

    Friend Sub Set_New_Comm_Settings(ByVal iCom As Integer)
    End Sub

    Friend Sub Connect_Comm(ByVal bConnect As Boolean)
    End Sub

    Friend Sub Delay_MSec(ByVal iMSec As Integer)
    End Sub

    Friend Sub Set_Capture_Mode(ByVal bCapture As Boolean)
    End Sub

    Friend Sub Pause_Resume_Capture(ByVal bCapture As Boolean)
    End Sub

    Friend Sub Get_Set_Terminal_Settings(ByVal sender As Object)
    End Sub

    Friend Sub Fill_Func_Keys()
    End Sub
End Class
