Namespace My
    'Starts the program with the default instance of frmDalleTix as its main form
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DalleTix.My.MyProject.Forms.frmDalleTix
        End Sub
    End Class
End Namespace
