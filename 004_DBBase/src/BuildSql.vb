' Builds the text of a SQL WHERE clause by joining strings. BuildSqlByConditionCollection renders
' each ConditionItem in list order as logic word, opening parentheses, field name, operator,
' rendered value and closing parentheses, then cuts the leading logic word off the joined text.
' BuildAndSqlWhere joins Field name=value pairs with AND. Both paths share GetFieldValue, which
' picks quoting by data type and operator.
Imports System.Text
Imports System

Public Class BuildSql
    ''' <summary>
    ''' Doubles every single quote and wraps the result in quotes, so O'Neil becomes 'O''Neil'. A
    ''' Nothing argument throws on Replace.
    ''' </summary>
    Public Shared Function SqlStr(ByVal stringValue As String) As String
        stringValue = stringValue.Replace("'", "''")
        Return "'" & stringValue & "'"
    End Function
    ''' <summary>
    ''' Quotes exactly as SqlStr does and adds no wildcards, so any % or _ must already be in the
    ''' value.
    ''' </summary>
    Public Shared Function SqlLike(ByVal stringValue As String) As String
        Return SqlStr(stringValue)
    End Function
    ''' <summary>
    ''' Returns the value unchanged. The IN operator is emitted without parentheses, so the value
    ''' must carry its own list syntax, such as ('a','b').
    ''' </summary>
    Public Shared Function SqlIn(ByVal stringValue As String) As String
        Return stringValue
    End Function

    ''' <summary>
    ''' An empty collection yields ' 1=1 ', so the result can always follow WHERE.
    ''' </summary>
    Public Shared Function BuildSqlByConditionCollection(ByVal sysParams() As String, ByVal conCol As ConditionCollection) As String
        Dim sqlStr As String = ""
        Dim sqlLineItem As String = ""
        Dim ci As ConditionItem
        For Each ci In conCol
            sqlLineItem = BuildSqlWhereByConditionItem(sysParams, ci)
            ' An item that renders to nothing but the equals sign is replaced by an always-true
            ' clause.
            If sqlLineItem.Trim = "=" Then
                sqlLineItem = " 1=1 "
            End If
            sqlStr += sqlLineItem
        Next
        If sqlStr.Trim <> "" Then
            ' Each item starts with a five-character logic word and ends with a space. Skipping
            ' four characters removes ' AND' or '  OR' from the first item, and the length minus
            ' five also drops the final space. So the first item's logic word never reaches the
            ' output.
            sqlStr = sqlStr.Substring(4, sqlStr.Length - 5)
        Else
            sqlStr = " 1=1 "
        End If
        Return sqlStr
    End Function
    Private Shared Function BuildSqlWhereByConditionItem(ByVal sysParams() As String, ByVal conItem As ConditionItem) As String
        'Logic合法,包含>=3个字符,前后包含空格
        Dim sqlLineItem As String = GetLogicString(conItem.LogicOp)

        'Left BracketOp合法,前后包含空格
        sqlLineItem += GetLeftBracket(conItem.LeftBracket)

        'Left 字段名
        sqlLineItem += conItem.FldName

        'Compare 合法,包含>=1个字符,前后包含空格
        sqlLineItem += GetCompareString(conItem.CompareOp)

        ' Only the LIKE and IN operators set a format. Every other operator leaves it empty, so
        ' string values get ordinary quoting.
        Dim format As String = ""
        If conItem.CompareOp = CompareOp.Like Then
            format = "Like"
        End If
        If conItem.CompareOp = CompareOp.NotLike Then
            format = "NotLike"
        End If
        If conItem.CompareOp = CompareOp.In Then
            format = "In"
        End If
        If conItem.CompareOp = CompareOp.NotIn Then
            format = "NotIn"
        End If

        '是否包含单引号，如果包含单引号，需要扩展成两个单引号。
        '根据字段类型处理时间、字符、数字类型
        sqlLineItem += GetFieldValue(conItem.FldDataType, conItem.FldValue, format)

        'Rigth BracketOp 合法,前后包含空格
        sqlLineItem += GetRightBracket(conItem.RightBracket)
        Return sqlLineItem
    End Function

    ''' <summary>
    ''' The enum's numeric value is the count of parentheses: a value of 2 gives ' (( '. The padding
    ''' keeps the parentheses apart from the logic word and field name.
    ''' </summary>
    Private Shared Function GetLeftBracket(ByVal leftBracket As LeftBracketOp) As String
        Dim leftStr As String = ""
        Dim leftNum As Integer = Convert.ToInt32(leftBracket)
        Dim i As Integer
        For i = 0 To leftNum - 1
            leftStr += "("
        Next
        leftStr = " " + leftStr + " "
        Return leftStr
    End Function
    ''' <summary>
    ''' Works like GetLeftBracket. The trailing space is the last character that
    ''' BuildSqlByConditionCollection cuts off.
    ''' </summary>
    Private Shared Function GetRightBracket(ByVal rightBracket As RightBracketOp) As String
        Dim rightStr As String = ""
        Dim rightNum As Integer = Convert.ToInt32(rightBracket)
        Dim i As Integer
        For i = 0 To rightNum - 1
            rightStr += ")"
        Next
        rightStr = " " + rightStr + " "
        Return rightStr
    End Function

    ''' <summary>
    ''' OR gets an extra leading space so that both words are five characters long, as the
    ''' fixed-width cut depends on. Any other value gives an empty string.
    ''' </summary>
    Private Shared Function GetLogicString(ByVal logicOp As LogicOp) As String
        Dim result As String = ""
        Select Case logicOp
            Case LogicOp.And
                result = " AND "
            Case LogicOp.Or
                result = "  OR "
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Spaces around each operator keep it from fusing with the name or value. An unmatched
    ''' operator gives an empty string.
    ''' </summary>
    Private Shared Function GetCompareString(ByVal compareOp As CompareOp) As String
        Dim result As String = ""
        Select Case compareOp
            Case CompareOp.Equal
                result = " = "
            Case CompareOp.GreaterThan
                result = " > "
            Case CompareOp.GreaterThanEqual
                result = " >= "
            Case CompareOp.LessThan
                result = " < "
            Case CompareOp.LessThanEqual
                result = " <= "
            Case CompareOp.Like
                result = " LIKE "
            Case CompareOp.NotLike
                result = " NOT LIKE "
            Case CompareOp.NotEqual
                result = " != "
            Case CompareOp.In
                result = " IN "
            Case CompareOp.NotIn
                result = " Not IN "
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Dates and numbers are quoted like strings. FldColumns passes the value raw so that it can
    ''' name a column. An unmatched data type yields an empty value.
    ''' </summary>
    Private Shared Function GetFieldValue(ByVal dataType As FieldDataType, ByVal fldValue As String, ByVal sFormat As String) As String
        Dim result As String = ""
        Select Case dataType
            Case FieldDataType.FldDateTime
                result = SqlStr(fldValue)
            Case FieldDataType.FldString
                If sFormat = "Like" Then
                    result = SqlLike(fldValue)
                ElseIf sFormat = "NotLike" Then
                    result = SqlLike(fldValue)
                ElseIf sFormat = "In" Then
                    result = SqlIn(fldValue)
                ElseIf sFormat = "NotIn" Then
                    result = SqlIn(fldValue)
                Else
                    result = SqlStr(fldValue)
                End If
            Case FieldDataType.FldNumber
                result = SqlStr(fldValue)
            Case FieldDataType.FldColumns
                result = fldValue
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Fields A='1' and B='2' give A='1' AND B='2'. An empty collection gives an empty string, not
    ''' 1=1.
    ''' </summary>
    Public Shared Function BuildAndSqlWhere(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As String
        Dim strBuilder As New StringBuilder(100)
        Dim fld As Field
        For Each fld In fldCol
            strBuilder.Append(" AND ")
            strBuilder.Append(fld.FldName)
            strBuilder.Append("=")
            ' FldValue must be set, because ToString on Nothing throws. The empty format means
            ' string values always go through SqlStr.
            strBuilder.Append(GetFieldValue(fld.FldDataType, fld.FldValue.ToString, ""))
        Next
        ' Drops the five characters of the first pair's leading ' AND '.
        If strBuilder.Length > 0 Then strBuilder.Remove(0, 5)
        Return strBuilder.ToString.Trim
    End Function


End Class
