'Stand-in for the maker's data web service (WebService.asmx), which DBBase calls through its proxy
'DBBase.localhost.WebService when sysParams(6) is not "0". The data methods do their work through DBBase's own DbUtil
'with the sysParams they are handed (sysParams(2) names the SQLite database made from NovelBook.sql); the file methods
'keep files under the folder FileFolder of Web.config; GetDatabaseConnect answers its ConnectionString.
Imports System.Configuration
Imports System.Web.Services
Imports DBBase

<WebService(Namespace:="http://tempuri.org/")>
Public Class WebService
    Inherits System.Web.Services.WebService

    <WebMethod()>
    Public Function GetDataSetTable(ByVal sysParams() As String, ByVal sql As String, ByVal tName As String) As DataSet
        Return DbUtil.GetDataSetTable(sysParams, sql, tName)
    End Function

    <WebMethod()>
    Public Function GetDataSetSql(ByVal sysParams() As String, ByVal sql As String) As DataSet
        Return DbUtil.GetDataSetSql(sysParams, sql)
    End Function

    <WebMethod()>
    Public Function CommonManipulate(ByVal sysParams() As String, ByVal ds As DataSet) As Boolean
        Return DbUtil.CommonManipulate(sysParams, ds)
    End Function

    <WebMethod()>
    Public Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String) As Integer
        Return DbUtil.ExecuteSql(sysParams, sql)
    End Function

    <WebMethod()>
    Public Function GetFile(ByVal virtualPath As String, ByVal fileName As String) As Byte()
        Return File.ReadAllBytes(FilePath(virtualPath, fileName))
    End Function

    <WebMethod()>
    Public Function UploadFile(ByVal virtualPath As String, ByVal fileName As String, ByVal data As Byte()) As Boolean
        Dim target As String = FilePath(virtualPath, fileName)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.WriteAllBytes(target, data)
        Return True
    End Function

    <WebMethod()>
    Public Function DeleteFile(ByVal virtualPath As String, ByVal fileName As String) As Boolean
        Dim target As String = FilePath(virtualPath, fileName)
        If Not File.Exists(target) Then Return False
        File.Delete(target)
        Return True
    End Function

    <WebMethod()>
    Public Function GetDatabaseConnect() As String
        Return ConfigurationManager.AppSettings("ConnectionString")
    End Function

    Private Shared Function FilePath(ByVal virtualPath As String, ByVal fileName As String) As String
        Return Path.Combine(Path.GetFullPath(ConfigurationManager.AppSettings("FileFolder")), virtualPath, fileName)
    End Function
End Class
