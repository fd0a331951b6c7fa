Public Class DiaDymoLabels
    Inherits System.Windows.Forms.Form
End Class
