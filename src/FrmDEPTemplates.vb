''' <summary>
''' Orders > View Templates: the template orders (status 3, view TOGrid), in the same window as the
''' history. A template opens in the order view or is copied back as a new held order.
''' </summary>
Public Class FrmDEPTemplates

    Protected Overrides Function LoadOrders() As Boolean
        Return MobjSQLOrders.CreateTOGrid()
    End Function
End Class
