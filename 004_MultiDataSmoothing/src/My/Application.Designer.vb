Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MultiDataSmoothing.MDSmooth
        End Sub
    End Class
End Namespace
