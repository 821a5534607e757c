Imports System.ComponentModel
Imports System.Reflection

Namespace Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' The list the business entities and services hand around, with searches by property values
    ''' and a sort by a property's name.
    ''' </summary>
    Public Class ClientList(Of T)
        Inherits List(Of T)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal items As IEnumerable(Of T))
            MyBase.New(items)
        End Sub

        ''' <summary>
        ''' The first item whose properties hold every value of the filter (property name to
        ''' value), or Nothing.
        ''' </summary>
        Public Function FindFirstInTheList(ByVal filter As Hashtable) As T
            Return Me.FirstOrDefault(Function(item) Matches(item, filter, False))
        End Function

        ''' <summary>
        ''' Adds to result every item whose properties hold every value of the filter.
        ''' </summary>
        Public Sub FindIntheList(ByVal filter As Hashtable, ByVal result As ClientList(Of T))
            result.AddRange(Me.Where(Function(item) Matches(item, filter, False)))
        End Sub

        ''' <summary>
        ''' Every item whose properties hold every value of the filter; text compared without
        ''' regard to case when ignoreCase is True.
        ''' </summary>
        Public Function FindIntheList(ByVal filter As Hashtable, ByVal ignoreCase As Boolean) As ClientList(Of T)
            Return New ClientList(Of T)(Me.Where(Function(item) Matches(item, filter, ignoreCase)))
        End Function

        ''' <summary>
        ''' Sorts the list in place by the value of the named property; items with no value come
        ''' first in ascending order.
        ''' </summary>
        Public Sub SortList(ByVal propertyName As String, ByVal direction As ListSortDirection)
            Dim prop As PropertyInfo = GetType(T).GetProperty(propertyName)
            If prop Is Nothing Then
                Throw New ArgumentException("The type " & GetType(T).Name & " has no property " & propertyName & ".", "propertyName")
            End If
            Dim byValue As Func(Of T, Object) = Function(item) prop.GetValue(item, Nothing)
            Dim byOrder As IComparer(Of Object) = Comparer(Of Object).Create(AddressOf CompareValues)
            Dim sorted As List(Of T)
            If direction = ListSortDirection.Descending Then
                sorted = Me.OrderByDescending(byValue, byOrder).ToList()
            Else
                sorted = Me.OrderBy(byValue, byOrder).ToList()
            End If
            Me.Clear()
            Me.AddRange(sorted)
        End Sub

        Private Shared Function CompareValues(ByVal x As Object, ByVal y As Object) As Integer
            If x Is Nothing Then
                Return If(y Is Nothing, 0, -1)
            End If
            If y Is Nothing Then
                Return 1
            End If
            Return CType(x, IComparable).CompareTo(y)
        End Function

        Private Shared Function Matches(ByVal item As T, ByVal filter As Hashtable, ByVal ignoreCase As Boolean) As Boolean
            For Each entry As DictionaryEntry In filter
                ' Property names are Visual Basic names: "Part_Id" is the property Part_ID.
                Dim prop As PropertyInfo = item.GetType().GetProperty(CStr(entry.Key), BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.IgnoreCase)
                If prop Is Nothing Then
                    Return False
                End If
                Dim value As Object = prop.GetValue(item, Nothing)
                If TypeOf value Is String AndAlso TypeOf entry.Value Is String Then
                    Dim comparison As StringComparison = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
                    If Not String.Equals(CStr(value).Trim(), CStr(entry.Value).Trim(), comparison) Then
                        Return False
                    End If
                ElseIf Not Object.Equals(value, entry.Value) Then
                    Return False
                End If
            Next
            Return True
        End Function

    End Class

End Namespace
