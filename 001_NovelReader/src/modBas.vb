Imports System.Security.AccessControl

''' <summary>
''' Program-wide state: the DBBase parameter array, the main and music windows, the ad and search
''' flags, the config.ini settings that IOA reads and writes, the boss-key Declares, and the
''' standard error sink used by every Catch in the program.
''' </summary>
Public Module modBas
    ''' <summary>
    ''' Parameters handed to every DBBase call: (0) site code, (1) current user, (2) connection string
    ''' (set by frmMain_Load), (3) folder of _Cfg\TipMessage.xml, (4) its language node, (5) unused,
    ''' (6) "0" for the direct database, (7) web-service address when (6) is not "0".
    ''' </summary>
    Public sysParams() As String = {"01", Environment.UserName, "", AppDomain.CurrentDomain.BaseDirectory, "GB", "", "0", ""}
    Public G_Main As frmMain = Nothing
    ''' <summary>The 我的音乐 window; frmMusic sets it when it is created.</summary>
    Public G_Music As frmMusic = Nothing
    ''' <summary>False asks the ad test host, True the ad production host (ADText, ADPicture, ADGetFlash).</summary>
    Public G_ADOK As Boolean = False
    ''' <summary>Ads are requested only while this is True and G_VIP is False.</summary>
    Public G_AD_Open As Boolean = True
    Public G_VIP As Boolean = False
    ''' <summary>The search tab also runs the soso txt and douban side searches.</summary>
    Public G_AutoTXT As Boolean = True
    ''' <summary>Counter that keeps NoteList's DataList control names unique.</summary>
    Public G_DataList As Integer = 0
    ''' <summary>Suffix counter that keeps BC_SORT values of chapters stored in one second apart.</summary>
    Public G_SORT_COUNT As Integer = 0

#Region "config.ini"
    ''' <summary>The program's folder, ending with its separator; config.ini lies in it.</summary>
    Public Startup_path As String = AppDomain.CurrentDomain.BaseDirectory
    Public Dir_Path As String = ""
    Public Prefix_fn As String = ""
    Public Subfix_fn As String = ""
    ''' <summary>Boss-key modifiers as RegisterHotKey takes them: 1 Alt, 2 Ctrl, 4 Shift.</summary>
    Public hotfsModifiers As Integer = 2
    Public hotVkey As Integer = 71
    ''' <summary>The modifiers and key currently registered, and the atom id they are registered under.</summary>
    Public hotfsModifiers_reg As Integer = 0
    Public hotVkey_reg As Integer = 0
    Public hotId As Integer = 0
    Public Area As Integer = 2
#End Region

#Region "boss key"
    Public Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    Public Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    Public Declare Function GlobalAddAtom Lib "kernel32" (ByVal lpString As String) As Short
#End Region

    ''' <summary>
    ''' Records an exception in the program's error log (log\error.txt beside the program) without
    ''' interrupting the user; where names the place that caught it.
    ''' </summary>
    Public Sub ShowStandardError(ByVal ex As Exception, ByVal where As String)
        Debug.WriteLine(where & ": " & ex.ToString)
        DBBase.ApplicationLog.WriteToFile(sysParams, ex, where, Nothing)
    End Sub

    ''' <summary>
    ''' Grants an account rights on a folder and everything below it. Rights uses the icacls letters:
    ''' "F" full control, "M" modify, "RX" read and execute, "R" read, "W" write.
    ''' </summary>
    Public Sub addDirectorySecurity(ByVal path As String, ByVal account As String, ByVal rights As String)
        Try
            Dim mRights As FileSystemRights
            Select Case rights.ToUpper
                Case "F" : mRights = FileSystemRights.FullControl
                Case "M" : mRights = FileSystemRights.Modify
                Case "RX" : mRights = FileSystemRights.ReadAndExecute
                Case "R" : mRights = FileSystemRights.Read
                Case Else : mRights = FileSystemRights.Write
            End Select
            Dim dInfo As New IO.DirectoryInfo(path)
            Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()
            dSecurity.AddAccessRule(New FileSystemAccessRule(account, mRights, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
            dInfo.SetAccessControl(dSecurity)
        Catch ex As Exception
            ShowStandardError(ex, "addDirectorySecurity " & path)
        End Try
    End Sub

    ''' <summary>
    ''' Compacts the program's database NovelBook.vbk in place through DBBase and tells its size before
    ''' and after. The two paths would name the source and destination of a copy-compaction; the one
    ''' caller passes none, meaning the program's own database.
    ''' </summary>
    Public Sub CompactAccessDB(ByVal srcFile As String, ByVal dstFile As String)
        Try
            Dim mFile As String = AppDomain.CurrentDomain.BaseDirectory & "NovelBook.vbk"
            Dim mSize As Long = New IO.FileInfo(mFile).Length
            DBBase.AppDB.ExecuteSql(sysParams, "VACUUM")
            MsgBox("数据库压缩完成：" & Format(mSize / 1024, "0") & " KB → " & Format(New IO.FileInfo(mFile).Length / 1024, "0") & " KB", MsgBoxStyle.Information, "系统提示")
        Catch ex As Exception
            ShowStandardError(ex, "CompactAccessDB")
            MsgBox("数据库压缩失败：" & ex.Message, MsgBoxStyle.Exclamation, "系统提示")
        End Try
    End Sub
End Module
