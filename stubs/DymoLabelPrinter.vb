' Stand-in for the DYMO label printer and its SDK (namespace DymoSDK.Implementations), which cannot
' be had here. It offers one printer and keeps every label it is sent: in LstLabels and, one label
' after the other, in the text file StrOutputFile (DymoLabels.txt in the temp folder).
Imports System.IO

Namespace Global.DymoSDK.Implementations

    Public Class DymoPrinter
        Public Const StrPrinterName As String = "DYMO LabelWriter (stand-in)"
        Private Shared mobjInstance As DymoPrinter
        Private ReadOnly mlstLabels As New List(Of String)

        Public Shared ReadOnly Property Instance As DymoPrinter
            Get
                If mobjInstance Is Nothing Then mobjInstance = New DymoPrinter
                Return mobjInstance
            End Get
        End Property

        ''' <summary>
        ''' Every label received, in order, as sent.
        ''' </summary>
        Public ReadOnly Property LstLabels As List(Of String)
            Get
                Return mlstLabels
            End Get
        End Property

        Public ReadOnly Property StrOutputFile As String
            Get
                Return Path.Combine(Path.GetTempPath(), "DymoLabels.txt")
            End Get
        End Property

        ''' <summary>
        ''' The printers attached: the stand-in's one.
        ''' </summary>
        Public Function GetPrinters() As List(Of String)
            Return New List(Of String) From {StrPrinterName}
        End Function

        ''' <summary>
        ''' Prints one label: the text of its fields, one to a line. False for a printer that is not
        ''' attached.
        ''' </summary>
        Public Function PrintLabel(ByVal pstrPrinterName As String, ByVal pstrLabel As String) As Boolean
            If pstrPrinterName <> StrPrinterName Then Return False
            mlstLabels.Add(pstrLabel)
            File.AppendAllText(StrOutputFile, pstrLabel & vbNewLine & "----" & vbNewLine)
            Return True
        End Function
    End Class

End Namespace
