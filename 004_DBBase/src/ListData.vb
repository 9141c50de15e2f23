''' <summary>
''' 基于列表下的选择事件
''' </summary>
''' <remarks></remarks>
Public Class ListData
   ''' <summary>
   ''' False while the handler is attached, then True; the handler copies the index only when it is
   ''' True.
   ''' </summary>
   Private booChange As Boolean = False
   


   ''' <summary>
   ''' 字段描述
   ''' </summary>
   ''' <remarks></remarks>
   Private listName As ListBox
   ''' <summary>
   ''' 字段值域
   ''' </summary>
   ''' <remarks></remarks>
   Private listValue As ListBox
   ''' <summary>
   ''' 来源表
   ''' </summary>
   ''' <remarks></remarks>
   Private strTable As String
   ''' <summary>
   ''' 查询条件
   ''' </summary>
   ''' <remarks></remarks>
   Private strQuery As String
   ''' <summary>
   ''' sql语法
   ''' </summary>
   ''' <remarks></remarks>
   Private strSql As String
   ''' <summary>
   ''' 描述
   ''' </summary>
   ''' <remarks></remarks>
   Private strNameField As String
   ''' <summary>
   ''' 值域字段
   ''' </summary>
   ''' <remarks></remarks>
   Private strValueField As String
#Region "公用参数"
   Public Property mListName() As ListBox
      Get
         Return listName
      End Get
      Set(ByVal Value As ListBox)
         listName = Value
      End Set
   End Property

   Public Property mListValue() As ListBox
      Get
         Return listValue
      End Get
      Set(ByVal Value As ListBox)
         listValue = Value
      End Set
   End Property

   Public Property mStrTable() As String
      Get
         Return strTable
      End Get
      Set(ByVal Value As String)
         strTable = Value
      End Set
   End Property
   Public Property mStrQuery() As String

      Get
         Return strQuery
      End Get
      Set(ByVal Value As String)
         strQuery = Value
      End Set
   End Property
   Public Property mStrSql() As String
      Get
         Return strSql
      End Get
      Set(ByVal Value As String)
         strSql = Value
      End Set
   End Property
   Public Property mStrNameField() As String
      Get
         Return strNameField
      End Get
      Set(ByVal Value As String)
         strNameField = Value
      End Set
   End Property
   Public Property mStrValueField() As String
      Get
         Return strValueField
      End Get
      Set(ByVal Value As String)
         strValueField = Value
      End Set
   End Property
   Private strName As String
   Private strValue As String
   Public Property mStrName() As String
      Get
         Return strName
      End Get
      Set(ByVal Value As String)
         strName = Value
      End Set
   End Property
   Public Property mStrValue() As String
      Get
         Return strValue
      End Get
      Set(ByVal Value As String)
         strValue = Value
      End Set
   End Property
#End Region

#Region "公用函数"
   ''' <summary>
   ''' Fills listName with the name field and listValue with the value field of each row, at
   ''' matching indexes. It then selects the row whose value equals mStrValue, or the first row when
   ''' none matches. booUnion links the lists so that selecting a name selects its value.
   ''' </summary>
   Public Sub Get_SYS_DATA(ByVal sysParams As String(), Optional ByVal booUnion As Boolean = True)
      Dim dataSet As DataSet
      Dim dataRow As DataRow
      Dim i As Integer
      Dim j As Integer
      Dim strFieldList As String = ""
      If strNameField <> "" Then
         strFieldList = strNameField
      End If
      If strValueField <> "" Then
         If strFieldList <> "" Then
            strFieldList &= "," & strValueField
         Else
            strFieldList = strValueField
         End If
      End If

      ' A local copy is used, so an empty mStrSql stays empty and a changed mStrTable takes effect
      ' on the next call.
      Dim strStatement As String = strSql
      If strStatement = "" Then
         strStatement = "select * from " & strTable
      End If

      If strFieldList <> "" Then
         ' The asterisk is replaced before the condition is appended, so an asterisk inside
         ' mStrQuery is left alone; fields NAME and CODE turn select * from T into select
         ' NAME,CODE from T.
         strStatement = Replace(strStatement, "*", strFieldList, 1, 1)
      End If

      If strQuery <> "" Then
         strStatement = strStatement & " where " & strQuery
      End If
      dataSet = AppDB.getDataSet(sysParams, strStatement)

      i = 0
      j = 0

      listName.Items.Clear()
      listValue.Items.Clear()
      If dataSet.Tables(0).Rows.Count > 0 Then
         dataRow = dataSet.Tables(0).Rows(0)
         For Each dataRow In dataSet.Tables(0).Rows
            listName.Items.Add(dataRow(strNameField).ToString)
            listValue.Items.Add(dataRow(strValueField).ToString)

            ' When several rows share the value the last one wins; no fallback to a Tag value is
            ' made here.
            If dataRow(strValueField).ToString = strValue Then
               j = i
            End If
            i = i + 1
         Next
      End If

      booChange = False

      If booUnion = True Then
         ' Removing first keeps repeated calls from attaching the handler twice.
         RemoveHandler listName.SelectedIndexChanged, AddressOf comName_SelectedIndexChanged
         AddHandler listName.SelectedIndexChanged, AddressOf comName_SelectedIndexChanged
      End If

      booChange = True
      If listName.Items.Count > 0 Then
         ' After Clear the index is -1, so this assignment raises SelectedIndexChanged. With the
         ' handler attached and booChange True, the same row is then selected in listValue.
         listName.SelectedIndex = j
      End If
   End Sub
#End Region




   Private Sub comName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      If booChange = True Then
         ' Both lists are filled row for row, so the same index points at the matching value; this
         ' runs for clicks and for programmatic changes alike.
         listValue.SelectedIndex = listName.SelectedIndex
      End If
   End Sub
End Class
