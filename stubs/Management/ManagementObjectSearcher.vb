' Stand-in for System.Management (WMI): the searcher, the collection it returns, the objects with their
' properties and the exception. Queries of the form "SELECT * FROM Win32_X" are answered by WmiSource.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly queryText As String

        Public Sub New(scope As String, query As String)
            queryText = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim m = Regex.Match(queryText, "^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ManagementException("Invalid query")
            Return New ManagementObjectCollection(WmiSource.Query(m.Groups(1).Value).Select(Function(p) New ManagementObject(p)).ToList())
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject)
        Private ReadOnly items As List(Of ManagementObject)

        Friend Sub New(items As List(Of ManagementObject))
            Me.items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As Dictionary(Of String, Object)

        Friend Sub New(properties As Dictionary(Of String, Object))
            Me.properties = properties
        End Sub

        ' A property the class does not have, or one whose file is missing, reads as Nothing.
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                properties.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property
    End Class

    Public Class ManagementException
        Inherits SystemException

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
