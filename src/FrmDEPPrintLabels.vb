''' <summary>
''' The order editor's Labels button: the labels dialog opened on the order being edited
''' (ObjSettings.ObjSelOrder), its customer and order already chosen.
''' </summary>
Public Class FrmDEPPrintLabels

    Public Sub Dialog_Load()
        mstrCustNum = ObjSettings.ObjSelOrder.StrCustNum.Trim
        mstrOrderID = ObjSettings.ObjSelOrder.IntOrderID.ToString
        Me.ShowDialog()
    End Sub
End Class
