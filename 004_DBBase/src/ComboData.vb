''' <summary>
''' Fills two parallel ComboBoxes from one query: the first shows a name field, and the second holds
''' the matching value at the same index. The caller sets the controls and the table, field, query
''' and SQL properties, then calls Get_SYS_DATA. That method runs the query through AppDB.getDataSet
''' and preselects the row whose value equals mStrValue, or the value combo's Tag. It also attaches
''' a DropDownClosed handler, guarded by booChange, so picking a name selects its value. The shared
''' Set_SYS_DATA reselects an already filled pair by value.
''' </summary>
Public Class ComboData

    Private comName As ComboBox
    ''' <summary>
    ''' Kept False while the handler is attached and True afterwards; the handler copies the index
    ''' only when it is True.
    ''' </summary>
    Private booChange As Boolean = False
    Private comValue As ComboBox
    Private strTable As String
    Private strQuery As String
    Private strSql As String
    Private strNameField As String
    Private strValueField As String
    Private strName As String

#Region "公用函数"
    Public Property mComName() As ComboBox
        Get
            Return comName
        End Get
        Set(ByVal Value As ComboBox)
            comName = Value
        End Set
    End Property

    Public Property mComValue() As ComboBox
        Get
            Return comValue
        End Get
        Set(ByVal Value As ComboBox)
            comValue = Value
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
    ''' booModufy allows free typing in both combos; booUnion links the name combo to the value
    ''' combo.
    ''' </summary>
    Public Sub Get_SYS_DATA(ByVal sysParams As String(), Optional ByVal booModufy As Boolean = False, Optional ByVal booUnion As Boolean = True)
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

        ' An empty mStrSql is replaced for good by a select on the table, so later calls reuse it
        ' even if mStrTable changes.
        If strSql = "" Then
            strSql = "select * from " & strTable
        End If

        Dim strCmd As String = strSql
        If strQuery <> "" Then
            ' The condition is appended before the field substitution. With table TDEPT, fields
            ' DEPT_NAME and DEPT_ID and query ACTIVE=1, the command becomes select
            ' DEPT_NAME,DEPT_ID from TDEPT where ACTIVE=1; only the first asterisk is replaced.
            strCmd = strCmd & " where " & strQuery
        End If
        If strFieldList <> "" Then
            strCmd = Replace(strCmd, "*", strFieldList, 1, 1)
        End If

        dataSet = AppDB.getDataSet(sysParams, strCmd)

        i = 0
        j = 0
        If comValue.Tag Is Nothing Then
            comValue.Tag = ""
        End If

        ' When no value is given, the value combo's Tag (set to an empty string if missing) is the
        ' value to preselect.
        If mStrValue = "" Then
            mStrValue = comValue.Tag.ToString
        End If

        comName.Items.Clear()
        comValue.Items.Clear()
        If booModufy = False Then
            comName.DropDownStyle = ComboBoxStyle.DropDownList
            comValue.DropDownStyle = ComboBoxStyle.DropDownList
        Else
            comName.DropDownStyle = ComboBoxStyle.DropDown
            comValue.DropDownStyle = ComboBoxStyle.DropDown
        End If

        If dataSet.Tables(0).Rows.Count > 0 Then
            dataRow = dataSet.Tables(0).Rows(0)
            ' j ends as the index of the last row whose value matches, or 0 when none does.
            For Each dataRow In dataSet.Tables(0).Rows

                comName.Items.Add(dataRow(strNameField).ToString)
                comValue.Items.Add(dataRow(strValueField).ToString)

                If dataRow(strValueField).ToString = strValue Then
                    j = i
                End If
                i = i + 1
            Next
        End If

        booChange = False

        If booUnion = True Then
            ' Removing before adding keeps repeated calls from subscribing the handler more than
            ' once.
            RemoveHandler comName.DropDownClosed, AddressOf comName_DropDownClosed
            AddHandler comName.DropDownClosed, AddressOf comName_DropDownClosed
        End If

        booChange = True
        If comName.Items.Count > 0 Then
            ' Both indexes are set directly because DropDownClosed is raised only when the user
            ' closes the list.
            comName.SelectedIndex = j
        End If
        If comValue.Items.Count > 0 Then
            comValue.SelectedIndex = j
        End If
    End Sub
#End Region


    Public Shared Sub Set_SYS_DATA(ByVal comV As ComboBox, ByVal comN As ComboBox, ByVal strV As String)
        Dim i As Integer
        If comV.Tag Is Nothing Then
            comV.Tag = ""
        End If
        If strV = "" Then
            strV = comV.Tag.ToString
        End If
        If comV.Items.Count > 0 Then
            comN.SelectedIndex = 0
            For i = 0 To comV.Items.Count - 1
                comV.SelectedIndex = i
                If comV.Text = strV Then
                    comN.SelectedIndex = i
                    Exit For
                End If
            Next
            ' After a full pass with no match, i equals Items.Count, so the value combo goes back
            ' to index 0, in step with the name combo set to 0 above.
            If i = comV.Items.Count Then
                comV.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub comName_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        If booChange = True Then
            comValue.SelectedIndex = comName.SelectedIndex
        End If
    End Sub
End Class
