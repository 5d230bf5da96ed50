Namespace My
    'Starts the program with the default instance of frmMain as its main form
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.prjLexiumLMDxE.My.MyProject.Forms.frmMain
        End Sub
    End Class
End Namespace
