Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            MainForm = Global.InfraUltra_Sound_Generator.Form1
        End Sub
    End Class
End Namespace
