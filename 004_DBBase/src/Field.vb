''' <summary>
''' Describes column values and a list of them used for equality filters. Field pairs a name, a text
''' value and a data type. FieldCollection stores fields in an ArrayList in insertion order and
''' finds them by position, by exact name or by instance. ContainsField instead matches on name,
''' ignoring case, together with data type.
''' </summary>
<Serializable()> Public Class Field
    Private m_fldName As String
    ''' <summary>
    ''' Kept as text whatever the data type.
    ''' </summary>
    Private m_fldValue As String
    Private m_fldDataType As FieldDataType
    Public Property FldName() As String
        Get
            Return m_fldName
        End Get
        Set(ByVal Value As String)
            m_fldName = Value
        End Set
    End Property
    Public Property FldValue() As String
        Get
            Return m_fldValue
        End Get
        Set(ByVal Value As String)
            m_fldValue = Value
        End Set
    End Property
    Public Property FldDataType() As FieldDataType
        Get
            Return m_fldDataType
        End Get
        Set(ByVal Value As FieldDataType)
            m_fldDataType = Value
        End Set
    End Property
End Class
<Serializable()> Public Class FieldCollection
    ''' <summary>
    ''' Holds fields in insertion order, and duplicate names are allowed.
    ''' </summary>
    Private al As New ArrayList
    Public Function Add(ByVal field As Field) As Integer
        Return al.Add(field)
    End Function
    Public Sub Remove(ByVal field As Field)
        al.Remove(field)
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return al.Count
        End Get
    End Property
    Default Public Property Item(ByVal index As Integer) As Field
        Get
            Return CType(al(index), Field)
        End Get
        Set(ByVal Value As Field)
            al(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' The match is case-sensitive and the first one wins, so with two fields named ID only the
    ''' earlier one is reachable. A missing name throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal index As String) As Field
        Get
            Dim o As Field
            For Each o In al
                If o.FldName = index Then
                    Return o
                End If
            Next
            Throw New IndexOutOfRangeException
        End Get
        Set(ByVal Value As Field)
            ' Overwrites the first field whose name matches, even if Value carries a different
            ' name. Nothing is added when no name matches.
            Dim i As Integer
            For i = 0 To al.Count - 1
                If CType(al(i), Field).FldName = index Then
                    al(i) = Value
                    Return
                End If
            Next
            Throw New IndexOutOfRangeException
        End Set
    End Property
    ''' <summary>
    ''' Field does not override Equals, so only the stored instance itself matches.
    ''' </summary>
    Default Public Property Item(ByVal index As Field) As Field
        Get
            Dim o As Field
            For Each o In al
                If o.Equals(index) Then
                    Return o
                End If
            Next
            Throw New IndexOutOfRangeException
        End Get
        Set(ByVal Value As Field)
            Dim i As Integer = al.IndexOf(index)
            If i < 0 Then
                Throw New IndexOutOfRangeException
            End If
            al(i) = Value
        End Set
    End Property
    Public Sub Clear()
        al.Clear()
    End Sub

    ''' <summary>
    ''' Names are compared ignoring case, and the data type must also match. So Id as FldString
    ''' matches ID as FldString but not ID as FldNumber. A Nothing argument gives False, while a
    ''' Nothing name on either side throws on ToUpper.
    ''' </summary>
    Public Function ContainsField(ByVal field As Field) As Boolean
        If field Is Nothing Then
            Return False
        End If
        Dim f As Field
        For Each f In Me
            If f.FldName.ToUpper = field.FldName.ToUpper Then
                If f.FldDataType = field.FldDataType Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return al.GetEnumerator
    End Function

End Class
