Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WindowsApplication1.QConMain
        End Sub
    End Class
End Namespace
