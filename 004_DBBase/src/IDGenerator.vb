''' <summary>
''' Hands out sequential IDs per column key from table TIDF, which stores a prefix, suffix, zero-pad
''' length, last value and step for each key. GenerateID reads the row and writes back the next
''' value inside a shared lock. It goes through DbUtil when sysParams(6) is "0" and through a web
''' service proxy otherwise.
''' </summary>
Public Class IDGenerator


#Region "公用数据访问函数"

	Private Shared ReadOnly IDLock As New Object

   Private Shared Function GetColIDData(ByVal SysParams As String(), ByVal ColID As String) As DataSet
		Dim sqlQuery As String
      sqlQuery = "SELECT IDF_PREFIX, IDF_SUFFIX, IDF_LENGTH, IDF_VALUE, IDF_STEP "
      sqlQuery &= " FROM TIDF "
      sqlQuery &= " WHERE IDF_COL = '{0}' "
      ' Single quotes in ColID are doubled, so O'X becomes 'O''X' in the statement.
      sqlQuery = String.Format(sqlQuery, Replace(ColID, "'", "''"))
		Dim ws1 As localhost.WebService
		Dim ApiFlag As String = SysParams(6)

		If ApiFlag = "0" Then
			Return DbUtil.GetDataSetSql(SysParams, sqlQuery)
		End If
		My.Settings.DBBase_localhost_WebService = SysParams(7)
		ws1 = New localhost.WebService
		Return ws1.GetDataSetSql(SysParams, sqlQuery)


   End Function

	Private Shared Sub UpdateData(ByVal SysParams As String(), ByVal ColID As String, ByVal Sequence As Integer)
		Dim sqlQuery As String
		sqlQuery = "UPDATE TIDF"
		sqlQuery &= " SET IDF_VALUE  = {0} "
		sqlQuery &= " WHERE IDF_COL = '{1}' "
		' Matches only while the stored value is still the one just read; if another writer moved
		' it first, no row changes and the ACException for code 01.001.00008 is thrown.
		sqlQuery &= " AND IDF_VALUE + IDF_STEP = {0} "
		sqlQuery = String.Format(sqlQuery, Sequence, Replace(ColID, "'", "''"))
		Dim ws1 As localhost.WebService
		Dim ApiFlag As String = SysParams(6)
		If ApiFlag = "0" Then
			If DbUtil.ExecuteSql(SysParams, sqlQuery) <> 1 Then
				Throw New ACException(SysParams, "01.001.00008")
			End If
		Else
			My.Settings.DBBase_localhost_WebService = SysParams(7)
			ws1 = New localhost.WebService
			If ws1.ExecuteSql(SysParams, sqlQuery) <> 1 Then
				Throw New ACException(SysParams, "01.001.00008")
			End If
		End If
	End Sub

#End Region
#Region "函数"

	Public Shared Function GenerateID(ByVal SysParams As String(), ByVal ColID As String ) As String
      Dim ds As DataSet
      Dim dataRow As DataRow
	  Dim IDString As String = String.Empty
      Dim Prefix As String = String.Empty
      Dim Suffix As String = String.Empty
      Dim Length As Integer = 4
      Dim Step1 As Integer = 1
      Dim StartID As Integer = 1

      '取当前ID定义的最后值
      SyncLock IDLock
      ds = GetColIDData(SysParams, ColID)
      If ds.Tables(0).Rows.Count > 0 Then
         dataRow = ds.Tables(0).Rows(0)
         Prefix = dataRow("IDF_PREFIX").ToString.Trim()
         Suffix = dataRow("IDF_SUFFIX").ToString.Trim()
         Step1 = Convert.ToInt32(dataRow("IDF_STEP").ToString.Trim())
         Length = Convert.ToInt32(dataRow("IDF_LENGTH").ToString.Trim())
         StartID = Convert.ToInt32(dataRow("IDF_VALUE").ToString.Trim())
         ' Reading and updating stay inside the lock, so threads here never get the same value;
         ' other processes are held off only by the update's row check.
         UpdateData(SysParams, ColID, StartID + Step1)
      End If
      End SyncLock

      
		If Prefix.Trim() <> "" Then
			IDString &= Prefix.Trim()
		End If

		' Prefix EMP, value 41, step 1 and length 4 give EMP0042, and longer numbers are not cut.
		' Without a TIDF row the defaults give 0002 and nothing is stored.
		IDString &= (StartID + Step1).ToString.PadLeft(Length, "0"c)
		If Suffix.Trim() <> "" Then
			IDString &= Suffix.Trim()
		End If
		Return IDString
    
    End Function

#End Region
End Class
