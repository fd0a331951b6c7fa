' Keeps an ordered list of drawable items and a page counter for building a PDF. Callers Add
' items, then read them back either by position with Item or by each item's own IntIndex with
' GetObject. NewPage advances the page count that IntPages reports. Each collection method catches
' its own exceptions, records the message in shared error state, and returns a fallback value
' instead of throwing. On failure callers get a blank item or False rather than an exception.
Imports PdfSharp.Drawing

Public Class ClsPDFData2

    ''' <summary>
    ''' A VB Collection, so the positions used by Remove and Item start at 1, not 0.
    ''' </summary>
    Private mcol As Collection

    ''' <summary>
    ''' The first failure sets this flag and starts the message, and later failures append with a
    ''' "::" separator, so a failed Item followed by a failed Remove gives "Item-...::Remove-...".
    ''' </summary>
    Private mblnError As Boolean = False
    Private mstrError As String = ""

    ''' <summary>
    ''' Starts at 1, so the first NewPage call returns 2.
    ''' </summary>
    Private mintPages As Integer = 1

    Public Sub New()

        MyBase.New()

        'Initialize variables
        mcol = New Collection

    End Sub

    Public ReadOnly Property IntPages() As Integer
        Get
            IntPages = mintPages
        End Get
    End Property
    Public Function NewPage() As Integer

        Try

            mintPages += 1
            NewPage = mintPages

        Catch ex As Exception

            mstrError = ex.Message

            NewPage = Nothing

        End Try

    End Function
    ''' <summary>
    ''' Appends with no key, so the same object or items sharing an IntIndex can be added more than
    ''' once; the argument is returned whether or not the add succeeded.
    ''' </summary>
    Public Function Add(ByVal pobj As ClsPDFDataItem2) As ClsPDFDataItem2

        Try

            'Add to the collection.
            mcol.Add((pobj))

            'Return back this object as a convience
            Add = pobj

        Catch ex As Exception

            If mblnError = True Then
                mstrError = mstrError & "::Add-" & ex.Message
            Else
                mblnError = True
                mstrError = "Add-" & ex.Message
            End If

            'return unassigned object
            Add = pobj

        End Try

    End Function
    Public Function Count() As Long

        Return mcol.Count

    End Function
    Public Function Remove(ByVal pintIndex As Integer) As Boolean

        Try

            'Remove this object
            mcol.Remove(pintIndex)

            'default
            Remove = True

        Catch ex As Exception

            If mblnError = True Then
                mstrError = mstrError & "::Remove-" & ex.Message
            Else
                mblnError = True
                mstrError = "Remove-" & ex.Message
            End If

            'default
            Remove = False

        End Try

    End Function
    ''' <summary>
    ''' Positional lookup: an out-of-range position such as 0 is caught and yields a new blank item
    ''' rather than Nothing.
    ''' </summary>
    Public Function Item(ByVal pintIndex As Integer) As ClsPDFDataItem2

        Try

            'Simply return the object at the provided index
            Item = CType(mcol.Item(pintIndex), ClsPDFDataItem2)

        Catch ex As Exception

            If mblnError = True Then
                mstrError = mstrError & "::Item-" & ex.Message
            Else
                mblnError = True
                mstrError = "Item-" & ex.Message
            End If

            'return unassigned object
            Item = New ClsPDFDataItem2

        End Try

    End Function
    ''' <summary>
    ''' Scans in insertion order and returns the first item whose IntIndex equals the argument.
    ''' IntIndex defaults to 1, so items never given an index all match 1. When nothing matches, a
    ''' new blank item is returned.
    ''' </summary>
    Public Function GetObject(ByVal pintIndex As Integer) As ClsPDFDataItem2

        Dim objCheck As ClsPDFDataItem2

        Try

            For Each objCheck In mcol
                With objCheck
                    If .IntIndex = pintIndex Then
                        GetObject = objCheck
                        Exit Function
                    End If
                End With
            Next

            'return unassociated object
            GetObject = New ClsPDFDataItem2

        Catch ex As Exception

            If mblnError = True Then
                mstrError = mstrError & "::getObject-" & ex.Message
            Else
                mblnError = True
                mstrError = "getObject-" & ex.Message
            End If

            GetObject = New ClsPDFDataItem2

        End Try

    End Function

End Class
