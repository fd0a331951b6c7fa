' A Windows Forms dialog that runs InitializeComponent when constructed and releases its
' components container before the base form cleans up. Its fields hold editing state: an order
' number, a loading flag that starts True, entered data, a quantity that starts at 1, and a
' selected item row and column that both start at -1.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmZALVERIAOrderEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True,
            ' and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so that the base form's cleanup still runs if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblLastOrdered As Label

    Private mstrError As String = ""
    Private mclsSounds As ClsSELTAVOSounds

    Private mstrOrdNum As String = ""
    ''' <summary>
    ''' The field is Public and starts True, so code outside this class can read or clear it.
    ''' </summary>
    Public mblnLoading As Boolean = True

    Private FrmCustSearch As FrmDEPCustSearch
    Private mstrPrevCustNum As String = ""

    Private mstrEnteredData As String = ""
    Public mstrItemUPC As String = ""
    Private mintQty As Integer = 1
    Private mblnContainsAlpha As Boolean = False
    Public mobjItem2 As ClsSQLItem

    Private mclsBarCodes As ClsSELTAVOBarcodes
    Private mblnAlreadyLoaded As Boolean = False

    'Item search
    Private mstrSelItemNo As String = ""
    Private mstrSelUnit As String = ""
    Private mintSelItemRow As Integer = -1
    Private mintSelItemCol As Integer = -1
    Private mstrPrevColName As String = "LineNum"
    Private mstrLastItemNum As String = ""

    'Item selection form
    Private DiaItemSearch As FrmDEPItemSearch2

    Public str10KeyResult As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
