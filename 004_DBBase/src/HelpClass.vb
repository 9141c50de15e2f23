''' <summary>
''' Groups fields under a table name and keeps a list of such groups. CheckedField carries the table
''' name and its FieldCollection. CheckedCollection stores the groups in an ArrayList in insertion
''' order with positional access.
''' </summary>
<Serializable()> Public Class CheckedField
    Private m_tableName As String
    ''' <summary>
    ''' Starts as Nothing until a collection is assigned to Fields.
    ''' </summary>
    Private m_fc As FieldCollection
    Public Property TableName() As String
        Get
            Return m_tableName
        End Get
        Set(ByVal Value As String)
            m_tableName = Value
        End Set
    End Property
    Public Property Fields() As FieldCollection
        Get
            Return m_fc
        End Get
        Set(ByVal Value As FieldCollection)
            m_fc = Value
        End Set
    End Property
End Class
<Serializable()> Public Class CheckedCollection
    Private al As New ArrayList
    ''' <summary>
    ''' Unlike the other collections, Add returns no index.
    ''' </summary>
    Public Sub Add(ByVal cf As CheckedField)
        al.Add(cf)
    End Sub
    Public Sub Remove(ByVal cf As CheckedField)
        al.Remove(cf)
    End Sub
    ''' <summary>
    ''' Count is a method here, not a property.
    ''' </summary>
    Public Function Count() As Integer
        Return al.Count

    End Function

    Default Public Property Item(ByVal index As Integer) As CheckedField
        Get
            Return CType(al(index), CheckedField)
        End Get
        Set(ByVal Value As CheckedField)
            al(index) = Value
        End Set
    End Property
    Public Sub Clear()
        al.Clear()
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return al.GetEnumerator
    End Function

End Class
