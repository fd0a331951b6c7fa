' Designer-side part of the main form: it declares the form's controls as WithEvents fields and
' overrides Dispose so the designer's component container is released with the form.
Imports System.Data.SQLite
Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDEPmain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Disposing is False when called from the finalizer, so the container is disposed only
            ' on an explicit Dispose; the null check covers a form with no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form still releases its resources even if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses, and reassigning a
    ''' field moves those bindings.
    ''' </summary>
    Friend WithEvents btnItemUpdate As Button
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents lblDODate As Label
    Friend WithEvents lblDOHdr As Label
    Friend WithEvents lblDOCnt As Label
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents lblPriceDate As Label
    Friend WithEvents lblPriceHdr As Label
    Friend WithEvents lblPriceCnt As Label
    Friend WithEvents btnPriceUpdate As Button
    Friend WithEvents btnDOUpdate As Button
    ''' <summary>
    ''' A check box column gives each grid row its own Boolean cell.
    ''' </summary>
    Friend WithEvents Send As DataGridViewCheckBoxColumn
    Friend WithEvents pbar As ProgressBar
    Friend WithEvents lblPbar As Label
    Friend WithEvents LabelsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewTemplatesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewOrderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreditRequestToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrebookOrderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LabelBatchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RetailInventoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnCreateFileOnly As Button
    Friend WithEvents RdoClearAll As RadioButton
    Friend WithEvents RdoSelectAll As RadioButton
    Friend WithEvents DymoPrinterToolStripMenuItem As ToolStripMenuItem


End Class
