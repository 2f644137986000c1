Partial Public Class QConMain
    Inherits System.Windows.Forms.Form


End Class
