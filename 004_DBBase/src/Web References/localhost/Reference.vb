'SOAP client proxy of the data web service (WebService.asmx) that AppDB, AppTable, IDGenerator and FileServer
'call when sysParams(6) is not "0". Its address is My.Settings.DBBase_localhost_WebService, which every caller sets
'from sysParams(7) just before it creates the proxy.
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace localhost

    ''' <summary>
    ''' SoapHttpClientProtocol does the SOAP work. Each method below sends its arguments, in order,
    ''' as a document-style request whose action is NS plus the method name.
    ''' </summary>
    <WebServiceBinding(Name:="WebServiceSoap", [Namespace]:=WebService.NS), System.ComponentModel.DesignerCategory("code")>
    Public Class WebService
        Inherits SoapHttpClientProtocol

        Public Const NS As String = "http://tempuri.org/"

        Public Sub New()
            MyBase.New()
            ' Url is read once, here. A later change to the setting does not reach a proxy already
            ' made, so on an existing proxy assign Url directly.
            Me.Url = My.Settings.DBBase_localhost_WebService
        End Sub

        <SoapDocumentMethod(NS & "GetDataSetTable", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function GetDataSetTable(ByVal sysParams() As String, ByVal sql As String, ByVal tName As String) As DataSet
            ' Invoke returns the response's values as an object array, and element 0 is the
            ' method's return value, cast here to DataSet.
            Return CType(Me.Invoke("GetDataSetTable", New Object() {sysParams, sql, tName})(0), DataSet)
        End Function

        <SoapDocumentMethod(NS & "GetDataSetSql", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function GetDataSetSql(ByVal sysParams() As String, ByVal sql As String) As DataSet
            Return CType(Me.Invoke("GetDataSetSql", New Object() {sysParams, sql})(0), DataSet)
        End Function

        <SoapDocumentMethod(NS & "CommonManipulate", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function CommonManipulate(ByVal sysParams() As String, ByVal ds As DataSet) As Boolean
            ' CBool here, and CInt in ExecuteSql, turn a returned Nothing into False or 0 rather
            ' than throwing.
            Return CBool(Me.Invoke("CommonManipulate", New Object() {sysParams, ds})(0))
        End Function

        <SoapDocumentMethod(NS & "ExecuteSql", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String) As Integer
            Return CInt(Me.Invoke("ExecuteSql", New Object() {sysParams, sql})(0))
        End Function

        ''' <summary>
        ''' The file methods take no sysParams: they name the file only by virtual path and file
        ''' name.
        ''' </summary>
        <SoapDocumentMethod(NS & "GetFile", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function GetFile(ByVal virtualPath As String, ByVal fileName As String) As Byte()
            Return CType(Me.Invoke("GetFile", New Object() {virtualPath, fileName})(0), Byte())
        End Function

        <SoapDocumentMethod(NS & "UploadFile", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function UploadFile(ByVal virtualPath As String, ByVal fileName As String, ByVal data As Byte()) As Boolean
            Return CBool(Me.Invoke("UploadFile", New Object() {virtualPath, fileName, data})(0))
        End Function

        <SoapDocumentMethod(NS & "DeleteFile", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function DeleteFile(ByVal virtualPath As String, ByVal fileName As String) As Boolean
            Return CBool(Me.Invoke("DeleteFile", New Object() {virtualPath, fileName})(0))
        End Function

        <SoapDocumentMethod(NS & "GetDatabaseConnect", RequestNamespace:=NS, ResponseNamespace:=NS)>
        Public Function GetDatabaseConnect() As String
            ' With no arguments, an empty Object array must still be passed to Invoke.
            Return CStr(Me.Invoke("GetDatabaseConnect", New Object() {})(0))
        End Function
    End Class
End Namespace
