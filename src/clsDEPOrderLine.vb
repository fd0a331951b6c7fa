''' <summary>
''' Holds one order line as string fields, each paired with a public integer width: order number 6,
''' record type 1, item number 6, filler 7, quantity 3, sign 1, unit 1, UM 3, zeroes 2, price 5,
''' blank 1 and CReason 1, which sum to 37 characters. A numeric price is kept apart in msngPrice.
''' The ObjItem getter builds a ClsDEPItem on first read, and again after it is set to Nothing, so
''' reading it never returns Nothing.
''' </summary>
Public Class ClsDEPOrderLine
    Public mstrError As String = ""
    Public mstrOrderNumber As String = StrNull
    Public mintOrderNumberLength As Integer = 6
    Public mstrRcdType As String = StrNull
    Public mintRcdTypeLength As Integer = 1
    Public mstrItemNo As String = StrNull
    Public mintItemNoLength As Integer = 6
    Public mstrFiller As String = StrNull
    Public mintFillerLength As Integer = 7
    Public mstrQty As String = StrNull
    Public mintQtyLength As Integer = 3
    Public mstrSign As String = StrNull
    Public mintSignLength As Integer = 1
    Public mstrUnit As String = StrNull
    Public mintUnitLength As Integer = 1
    Public mstrUM As String = StrNull
    Public mintUMLength As Integer = 3
    Public mstrZeroes As String = StrNull
    Public mintZeroesLength As Integer = 2
    Public mstrPrice As String = StrNull
    Public mintPriceLength As Integer = 5
    Public mstrBlank As String = StrNull
    Public mintBlankLength As Integer = 1
    Public mstrCReason As String = StrNull
    Public mintCReasonLength As Integer = 1
    Public msngPrice As Single = 0

    Private mobjItem As ClsDEPItem

    Public Property ObjItem() As ClsDEPItem
        Get
            If mobjItem Is Nothing Then
                mobjItem = New ClsDEPItem()
            End If
            ObjItem = mobjItem
        End Get
        Set(ByVal Value As ClsDEPItem)
            mobjItem = Value
        End Set
    End Property
End Class
