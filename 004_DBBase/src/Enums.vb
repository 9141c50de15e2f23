''' <summary>
''' 字段类型：决定条件值如何写入SQL
''' </summary>
Public Enum FieldDataType
    FldString
    FldNumber
    FldDateTime
    '列名或原样写入，不加引号
    FldColumns
End Enum

''' <summary>
''' 比较运算符
''' </summary>
Public Enum CompareOp
    Equal
    GreaterThan
    GreaterThanEqual
    LessThan
    LessThanEqual
    [Like]
    NotLike
    NotEqual
    [In]
    NotIn
End Enum

''' <summary>
''' 条件之间的逻辑运算符（第一个条件的逻辑符被截去，缺省值为And）
''' </summary>
Public Enum LogicOp
    [And] = 0
    [Or] = 1
End Enum

''' <summary>
''' 左括号个数
''' </summary>
Public Enum LeftBracketOp
    Zero = 0
    One = 1
    Two = 2
    Three = 3
End Enum

''' <summary>
''' 右括号个数
''' </summary>
Public Enum RightBracketOp
    Zero = 0
    One = 1
    Two = 2
    Three = 3
End Enum
