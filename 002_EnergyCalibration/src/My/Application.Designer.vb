Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EnergyCalibration.ECMain
        End Sub
    End Class
End Namespace
