''' <summary>
''' Other half of the designer partial, which declares every control.
''' </summary>
Public Class frmDEPLicenseInfo
    Private mstrError As String = "" 'To hold an error message text
    Private mblnDebug As Boolean = False 'by false: production // for testing, true:
    Public mblnComingFromMain As Boolean = False 'By build, always false
    Private mobjDEPLicenseInfo As clsDEPLicenseInfo

End Class
