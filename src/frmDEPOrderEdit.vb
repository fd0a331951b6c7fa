' Partial Windows Form class holding the control and helper-object declarations plus the disposal
' logic for the form's component container. Its controls are WithEvents fields, so event handlers
' in other parts of the class can attach to them. The private fields keep references to helper
' objects and to other form instances, so each can be reused after it is first assigned.
Imports NorleNo.ClsUtility
Imports NorleNo.ClsDalInfo
Imports NorleNo.ClsCodeBase
Imports C1.Win.C1FlexGrid.Classic
Imports System.Data.SqlClient
Imports System.Data.SQLite


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Form disposal run even if releasing the component container
        ' throws.
        Try
            ' The components container is released only on an explicit Dispose call (disposing
            ' True), and only if the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses elsewhere in the class bind to their
    ''' events.
    ''' </summary>
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents cboClass As System.Windows.Forms.ComboBox
    Friend WithEvents chkSortByNum As System.Windows.Forms.CheckBox
    Friend WithEvents cboPrintFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboSortLinesBy As System.Windows.Forms.ComboBox
    Friend WithEvents chkSortDesc As System.Windows.Forms.CheckBox
    Friend WithEvents btnVoids As System.Windows.Forms.Button
    Friend WithEvents btnLabels As System.Windows.Forms.Button
    Friend WithEvents chkUseNewCustHist As System.Windows.Forms.CheckBox
    Friend WithEvents grpAccounting As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastPayment As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtLastPayAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtARBalance As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveAsTemplate As System.Windows.Forms.Button
    Friend WithEvents BtnCatalog As System.Windows.Forms.Button
    Friend WithEvents Chk10KeyTL As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CboAudioMode As System.Windows.Forms.ComboBox
    Friend WithEvents LblQOH As System.Windows.Forms.Label
    Friend WithEvents LblQty As System.Windows.Forms.Label
    Friend WithEvents lblPOHeader As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

  ''' <summary>
  ''' This field is Public, unlike the other helper fields, so code outside the form can read or
  ''' replace it.
  ''' </summary>
  Public mobjItem2 As ClsSQLItem

  Private mclsBarCodes As ClsSELTAVOBarcodes


  ''' <summary>
  ''' The form references below start as Nothing until assigned, so code using them must create or
  ''' check each one first.
  ''' </summary>
  Private frm10Key As FrmDEP10keyLg

  Private frmCustSearch As FrmDEPCustSearch
  Private frmItemSearch2 As FrmDEPItemSearch2
  Private frmDeviceHistory As FrmDEPDeviceHistory
  Private frmCustHistory As FrmDEPCustHistory
  Private frmCustHistory2 As FrmDEPCustHistory2
  Private frmProductSearch As FrmDEPProductSearch
  Private frmHotList As FrmDEPHotList
  Private frmVoidsReport As FrmDEPVoidsReport

  ''' <summary>
  ''' Like the other helper fields, this one is Nothing until some code assigns it.
  ''' </summary>
  Private mclsSounds As ClsSELTAVOSounds

End Class
