Public Class frmMain

    'Opens frmTFTP as TFTP server or, with blnUpgInProg, as the upgrade acknowledgement listener
    Private Sub cmdTFTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTFTP.Click, cmdUpgrade.Click
        blnUpgInProg = sender Is cmdUpgrade
        blnUpgACK = False
        frmTFTP.Show()
    End Sub

    'Waits ms milliseconds while the form keeps handling its messages
    Public Sub msDelay(ByVal ms As Integer)
        Dim swDelay As Stopwatch = Stopwatch.StartNew()
        Do While swDelay.ElapsedMilliseconds < ms
            Application.DoEvents()
        Loop
    End Sub

End Class
