Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MultiFileConverter.MFConv
        End Sub
    End Class
End Namespace
