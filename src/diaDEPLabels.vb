Public Class diaDEPLabels
    Inherits System.Windows.Forms.Form
End Class
