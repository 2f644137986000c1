Partial Class MDSmooth
    Inherits System.Windows.Forms.Form

End Class
