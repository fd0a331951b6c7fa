Imports DymoSDK.Implementations

''' <summary>
''' Maintenance > Dymo Printer: the labels dialog sending its labels to a DYMO label printer, one
''' print per selected line. A label carries the texts of the chosen version's fields (bar codes as
''' their digits, pictures left out), one to a line, in the version's field order.
''' </summary>
Public Class DiaDymoLabels

    Private Sub DiaDymoLabels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cboPrinters.Items.Clear()
            For Each lstrPrinter As String In DymoPrinter.Instance.GetPrinters()
                cboPrinters.Items.Add(lstrPrinter)
            Next
            If cboPrinters.Items.Count > 0 Then cboPrinters.SelectedIndex = 0
        Catch ex As Exception
            StrMessage(ex.Message, 1)
        End Try
    End Sub

    Protected Overrides Function PrintLabels() As Boolean
        Try
            If cboPrinters.SelectedIndex < 0 Then Throw New Exception("No DYMO printer found.")
            LoadVersion()
            Dim lstLines As List(Of DataRow) = SelectedLines()
            For Each dr As DataRow In lstLines
                Dim lstTexts As New List(Of String)
                For Each fld As DataRow In MobjLabelVersions.DtVersionData.Rows
                    Dim lstrText As String = FieldText(fld("Field").ToString, dr)
                    If lstrText.Length > 0 Then lstTexts.Add(lstrText)
                Next
                If Not DymoPrinter.Instance.PrintLabel(cboPrinters.Text, String.Join(vbNewLine, lstTexts)) Then
                    Throw New Exception("The printer " & cboPrinters.Text & " did not take the label.")
                End If
            Next
            StrMessage(lstLines.Count & " labels sent to " & cboPrinters.Text, 0)
            Return True
        Catch ex As Exception
            StrMessage(ex.Message, 1)
            Return False
        End Try
    End Function
End Class
