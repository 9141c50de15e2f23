''' <summary>
''' Looks up configuration rows stored in the database, a column name in TIDF and a SQL text in
''' TB_SQL. It uses the same sysParams(6) switch between DbUtil and the web service proxy as AppDB.
''' </summary>
Public Class AppTable

    ''' <summary>
    ''' Returns the trimmed IDF_COL for this table and the site in sysParams(0), or "" when no row
    ''' matches.
    ''' </summary>
    Private Function GetRecordIDField(ByVal sysParams() As String, ByVal TableName As String) As String
        Dim strRetID As String = ""
        Dim sqlStr As String = "Select IDF_COL From TIDF Where IDF_TABLE = '" & Replace(TableName, "'", "''") & "' And IDF_SITE = '" & Replace(sysParams(0).Trim, "'", "''") & "'"
        Dim dsID As DataSet = Nothing
        Select Case sysParams(6)
            Case "0"
                dsID = DbUtil.GetDataSetTable(sysParams, sqlStr, TableName)
            Case Else
                My.Settings.DBBase_localhost_WebService = sysParams(7)
                Dim ws As New DBBase.localhost.WebService
                dsID = ws.GetDataSetTable(sysParams, sqlStr, TableName)
        End Select
        If dsID.Tables(0).Rows.Count > 0 Then
            strRetID = dsID.Tables(0).Rows(0)("IDF_COL").ToString.Trim
        End If
        Return strRetID
    End Function
    ''' <summary>
    ''' Returns the trimmed SQL_VALUE stored under SQL_CODE in TB_SQL, or "" when there is no such
    ''' code. Quotes are doubled before the code is embedded.
    ''' </summary>
    Public Shared Function getDoSql(ByVal sysParams() As String, ByVal SQL_CODE As String) As String
        Dim dSql As String = ""
        Dim sqlStr As String = "Select SQL_VALUE From TB_SQL Where SQL_CODE = '" & Replace(SQL_CODE, "'", "''") & "'"
        Dim ds As DataSet = Nothing
        Select Case sysParams(6)
            Case "0"
                ds = DbUtil.GetDataSetSql(sysParams, sqlStr)
            Case Else
                My.Settings.DBBase_localhost_WebService = sysParams(7)
                Dim ws As New DBBase.localhost.WebService
                ds = ws.GetDataSetSql(sysParams, sqlStr)
        End Select
        If ds.Tables(0).Rows.Count > 0 Then
            dSql = ds.Tables(0).Rows(0)("SQL_VALUE").ToString.Trim
        End If
        Return dSql
    End Function

End Class
