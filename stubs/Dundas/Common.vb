' Stand-in for the Dundas gauge and chart controls, written from the program's calls: the named
' items and the collections that hold them (Add, Item by name or index, Count, For Each).

Namespace Dundas

    Public Class NamedElement
        Public Property Name As String = ""
        ' The gauge, value or chart whose collection holds this item.
        Friend Owner As Object
    End Class

    Public Class NamedCollection(Of T As NamedElement)
        Implements IEnumerable(Of T)

        Private ReadOnly list As New List(Of T)
        Private ReadOnly holder As Object

        Friend Sub New(ByVal holder As Object)
            Me.holder = holder
        End Sub

        Public Sub Add(ByVal item As T)
            item.Owner = holder
            list.Add(item)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return list(index)
            End Get
        End Property

        ' A missing name throws, as the program's comments expect.
        Default Public ReadOnly Property Item(ByVal name As String) As T
            Get
                Dim found As T = Find(name)
                If found Is Nothing Then Throw New ArgumentException("No item named '" & name & "'.")
                Return found
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Friend Function Find(ByVal name As String) As T
            Return list.FirstOrDefault(Function(i) String.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
