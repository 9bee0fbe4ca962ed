' Serializable project that holds its BaseItem entries in a CheetahCollection, alongside quote,
' contact and notes fields. Items can be added, fetched by index, looked up or removed by Guid,
' removed by index, or cleared. The Guid lookups scan the collection in order and stop at the
' first match.
Imports System.Xml.Serialization
Imports Newtonsoft.Json
<Serializable()>
Public Class Project
    Public Items As New CheetahCollection
    Default Public Overridable ReadOnly Property Item(ByVal index As Integer) As BaseItem
        Get
            Return Items(index)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property
    ''' <summary>
    ''' The return value is whatever CheetahCollection.Add reports.
    ''' </summary>
    Public Overridable Function Add(ByVal Item As BaseItem) As Integer
        Return Items.Add(Item)
    End Function


    ''' <summary>
    ''' The Guids are compared by their string forms. If no item matches, the loop ends without a
    ''' Return, so the function gives Nothing.
    ''' </summary>
    Public Function FindByGuid(Guid As System.Guid) As BaseItem
        For i As Integer = 0 To Items.Count - 1
            If Items(i).Guid.ToString = Guid.ToString Then
                Return Items(i)
            End If
        Next
        'Return nothing for not found
    End Function
    ''' <summary>
    ''' Only the first match is removed. Exit Sub stops the loop straight after RemoveAt, because
    ''' the For bound was fixed at the start and going on would reach an index past the now shorter
    ''' collection. A Guid with no match leaves the project unchanged.
    ''' </summary>
    Sub RemoveByGuid(Guid As System.Guid)
        For i As Integer = 0 To Items.Count - 1
            If Items(i).Guid.ToString = Guid.ToString Then
                Items.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub
    Public Overridable Sub RemoveAt(ByVal index As Integer)
        Items.RemoveAt(index)
    End Sub

    Public Overridable Sub Clear()
        Items.Clear()
    End Sub

    ' Project Information
    Public Name As String
    Public QuoteNumber As String
    Public Reference As String
    Public Description As String
    Public ProjectDate As String
    Public Notes As String
    Public Contact As String
    Public Company As String
    Public Address As String
    Public Postcode As String
    Public Telephone As String
    Public Fax As String
    Public Email As String
    Public ProjectId As Integer

End Class
