Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TVETSurveyTool.frmSelectDatabase
        End Sub
    End Class
End Namespace
