Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MultiEnergyInterpolation.MulEIntp
        End Sub
    End Class
End Namespace
