''' <summary>
''' Holds the parts of one WHERE condition and an ordered list of such conditions. ConditionItem
''' stores a logic word, parenthesis counts, field name, data type, operator and value as plain
''' settable properties with no checks. ConditionCollection keeps items in an ArrayList in insertion
''' order, which is the order BuildSql joins them. Items can be reached by position or by the item
''' instance itself.
''' </summary>
<Serializable()> Public Class ConditionItem
    '可以选择
    Private m_leftBracket As LeftBracketOp = LeftBracketOp.Zero

    '字段名称，生成前后需要加空格
    Private m_fldName As String

    ''' <summary>
    ''' The data type, operator and logic fields have no initializer, so they start at their enum's
    ''' zero value.
    ''' </summary>
    Private m_fldDataType As FieldDataType

    Private m_compareOp As CompareOp

    ''' <summary>
    ''' Kept as raw text; quoting happens only when the SQL is built.
    ''' </summary>
    Private m_fldValue As String
    Private m_rightBracket As RightBracketOp = RightBracketOp.Zero

    'LogicOp 前后包含空格
    Private m_logicOp As LogicOp

    Public Property LeftBracket() As LeftBracketOp
        Get
            Return m_leftBracket
        End Get
        Set(ByVal Value As LeftBracketOp)
            m_leftBracket = Value
        End Set
    End Property
    Public Property RightBracket() As RightBracketOp
        Get
            Return m_rightBracket
        End Get
        Set(ByVal Value As RightBracketOp)
            m_rightBracket = Value
        End Set
    End Property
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
    Public Property CompareOp() As CompareOp
        Get
            Return m_compareOp
        End Get
        Set(ByVal Value As CompareOp)
            m_compareOp = Value
        End Set
    End Property
    Public Property LogicOp() As LogicOp
        Get
            Return m_logicOp
        End Get
        Set(ByVal lop As LogicOp)
            m_logicOp = lop
        End Set
    End Property
End Class
<Serializable()> Public Class ConditionCollection
    ''' <summary>
    ''' The order of Add calls is the order of the generated clauses.
    ''' </summary>
    Private al As New ArrayList
    ''' <summary>
    ''' Returns the new item's zero-based position, as given by ArrayList.Add.
    ''' </summary>
    Public Function Add(ByVal conditionItem As ConditionItem) As Integer
        Return al.Add(conditionItem)
    End Function
    ''' <summary>
    ''' Removes only the first occurrence. An item not in the list is ignored.
    ''' </summary>
    Public Sub Remove(ByVal conditionItem As ConditionItem)
        al.Remove(conditionItem)
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return al.Count
        End Get
    End Property
    Default Public Property Item(ByVal index As Integer) As ConditionItem
        Get
            Return CType(al(index), ConditionItem)
        End Get
        Set(ByVal Value As ConditionItem)
            al(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' ConditionItem does not override Equals, so only the same instance matches. The getter
    ''' returns that instance or throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal index As ConditionItem) As ConditionItem
        Get
            Dim o As ConditionItem
            For Each o In al
                If o.Equals(index) Then
                    Return o
                End If
            Next
            Throw New IndexOutOfRangeException
        End Get
        Set(ByVal Value As ConditionItem)
            ' Replaces the first slot holding index. An absent item throws instead of being added.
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
    ''' Lets For Each walk the items in order. Changing the list during the walk makes the ArrayList
    ''' enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return al.GetEnumerator
    End Function

End Class
