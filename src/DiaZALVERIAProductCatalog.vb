''' <summary>
''' The items of the selected order's warehouse with the order's quantities and prices, each with
''' its picture. The program holds no pictures of its own, so a missing picture is left blank.
''' </summary>
Public Class DiaZALVERIAProductCatalog

    Private mobjProductImages As ClsSELTAVOProductImages
    Private mstrError As String = ""

    Private Sub DiaZALVERIAProductCatalog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            StrMessage(".")
            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer
            If mobjProductImages Is Nothing Then mobjProductImages = New ClsSELTAVOProductImages

            If Not mobjProductImages.LoadItemImages() Then Throw New Exception("Could not load the items.")
            dg.DataSource = mobjProductImages.DtItems

            ' The picture column comes first; a missing picture is a blank image rather than the
            ' grid's missing-image mark.
            Dim objBlank As New Bitmap(1, 1)
            dg.Columns.Insert(0, New DataGridViewImageColumn With {
                .Name = "Image", .HeaderText = "", .AutoSizeMode = DataGridViewAutoSizeColumnMode.None,
                .Width = 100, .ImageLayout = DataGridViewImageCellLayout.Zoom})
            For Each objRow As DataGridViewRow In dg.Rows
                objRow.Cells("Image").Value = objBlank
            Next

            For Each objCol As DataGridViewColumn In dg.Columns
                objCol.Visible = False
            Next
            For Each strCol As String In New String() {"Image", "Qty", "Unit", "ItemNum", "Item", "RtlPak", "SSPrice", "Retail", "SSUQOH"}
                dg.Columns(strCol).Visible = True
            Next
            dg.Columns("SSPrice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            StrMessage(dg.RowCount.ToString & " items")
            Me.Location = New Point(20, 20)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A colour above 0 adds the "Error : " prefix. Blank messages leave the label unchanged.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.Text = pstrMessage
        End If
    End Sub

End Class
