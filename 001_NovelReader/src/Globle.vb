Imports System.Runtime.InteropServices

''' <summary>
''' Keeps the shared capture settings Dir_Path, Prefix_fn, Subfix_fn, hotfsModifiers, hotVkey
''' and Area in step with config.ini. get_Startup_path must run before load_default_if_needed,
''' because that method builds the file path from Startup_path.
''' </summary>
Module IOA

    Sub load_default_if_needed()

        ' Startup_path already ends with a backslash after get_Startup_path, so plain
        ' concatenation gives a valid path such as C:\App\config.ini.
        Dim Config_fn As String = Startup_path & "config.ini"

        ' Defaults are written only when the file is absent. An existing file is never read
        ' here, so get_Config must still be called to load its values.
        If Not IO.File.Exists(Config_fn) Then
            Dir_Path = Application.StartupPath & "\Capture\"
            Prefix_fn = "lexer"
            Subfix_fn = "jpg"
            hotfsModifiers = 2
            hotVkey = 71
            Area = 2

            ' Persists the defaults at once, so the next start finds the file and skips this
            ' branch.
            set_Config(Startup_path & "config.ini")
        End If

    End Sub

    Sub get_Startup_path()

        Dim Path As String = Application.StartupPath
        ' Normalising here lets every caller append a file name straight onto Startup_path.
        Path = Standardize_path(Path)
        Startup_path = Path

    End Sub
    ''' <summary>
    ''' Reads config.ini line by line and assigns each recognised key to the matching shared
    ''' setting. Unknown keys and lines without a usable name=value pair are skipped. A repeated
    ''' key overwrites the earlier value.
    ''' </summary>
    Sub get_Config(Config_fn As String)

        Dim sr As IO.StreamReader = New IO.StreamReader(Config_fn)
        Dim Line As String
        Dim Vars As String = ""
        Dim Values As String = ""

        Do While sr.Peek <> -1

            ' Break_line checks only for an equals sign after the line is trimmed, so comment
            ' lines are ignored only if they contain no equals sign.
            Line = Trim(sr.ReadLine)
            If Break_line(Line, Vars, Values) Then

                Select Case Vars
                    Case "Dir_Path"
                        Dir_Path = Values
                        ' Normalising here lets makeup_Filename and other code append file
                        ' names without checking for a separator.
                        Dir_Path = Standardize_path(Dir_Path)

                    Case "Prefix_fn"
                        Prefix_fn = Values

                    Case "Subfix_fn"
                        Subfix_fn = Values

                    Case "hotfsModifiers"
                        ' Val reads the leading number and ignores the rest. "12abc" gives 12,
                        ' and text with no digits gives 0, so a corrupt entry quietly becomes
                        ' zero.
                        hotfsModifiers = Val(Values)

                    Case "hotVkey"
                        hotVkey = Val(Values)

                    Case "Area"
                        Area = Val(Values)

                End Select

            End If

        Loop

        sr.Close()

    End Sub
    '// load config.ini and set variables (global variables) Ending

    '// save Config.ini Begining
    Sub set_Config(Config_fn As String)

        ' The writer overwrites the whole file. Each line uses the "name = value" form that
        ' Break_line splits back, because spaces around the equals sign are trimmed on
        ' reading.
        Dim sw As IO.StreamWriter = New IO.StreamWriter(Config_fn)

        sw.WriteLine("Dir_Path = " & Dir_Path)
        sw.WriteLine("Prefix_fn = " & Prefix_fn)
        sw.WriteLine("Subfix_fn = " & Subfix_fn)
        sw.WriteLine("hotfsModifiers = " & hotfsModifiers)
        sw.WriteLine("hotVkey = " & hotVkey)
        sw.WriteLine("Area = " & Area)

        ' Close flushes the buffered lines. Without it the file could be left empty or
        ' partial.
        sw.Close()
        sw.Dispose()

    End Sub
    '// break the Line read from config.ini file, return vars and values
    Function Break_line(Line As String, ByRef Vars As String, ByRef Values As String) As Boolean

        ' Splits at the first equals sign only, so values may themselves contain equals signs.
        ' For example, "Area = 2" has the sign at position 6, giving Vars "Area" and Values
        ' "2".
        Dim Pos_equal As Integer

        Pos_equal = InStr(Line, "=")
        ' InStr is 1-based and returns 0 when there is no match, so 0 means the line has no
        ' equals sign.
        If Pos_equal = 0 Then
            Break_line = False
            Exit Function
        End If
        Vars = Trim(Left(Line, Pos_equal - 1))
        Values = Trim(Right(Line, Len(Line) - Pos_equal))

        ' A key or value that is blank after trimming rejects the line. A setting saved with
        ' an empty value is therefore ignored on the next load.
        If Line = "" Or (Vars = "") Or (Values = "") Then
            Break_line = False
        Else
            Break_line = True
        End If

    End Function

    '// see if the Path is end with \, add \ for Path if necessary
    Function Standardize_path(aPath As String) As String

        ' "C:\Capture" becomes "C:\Capture\", and a path already ending in a backslash is
        ' returned unchanged. An empty string becomes "\".
        If Right(aPath, 1) <> "\" Then
            Standardize_path = (aPath & "\")
        Else
            Standardize_path = aPath
        End If

    End Function

    '// make up stub filename ( ie,.. C:\Capture\lexer001.jpg )
    Function makeup_Filename(ByRef Scr_num As Integer, ByVal Dir_Path As String, ByVal Prefix_fn As String, ByVal Subfix_fn As String) As String

        ' Scr_num is ByRef, so the caller's counter is left at the number actually used. The
        ' next call then starts searching just past it.
        Dim fn_tmp As String

        Dir_Path = Standardize_path(Dir_Path)

        '// Check if Directory is exists.
        '// if not, create a Directory and set Scr_num to 1
        If Not IO.Directory.Exists(Dir_Path) Then

            IO.Directory.CreateDirectory(Dir_Path)
            ' A newly created folder holds no captures, so the counter is reset. The increment
            ' below then makes the first name number 001.
            Scr_num = 0

        End If

NumUp:
        If Scr_num < 0 Then
            Stop
        End If
        ' Increments before testing, so the returned number is always at least one more than
        ' the value passed in. For example, with Scr_num 4 and lexer005.jpg already present,
        ' the loop goes on to 6 and returns ...\lexer006.jpg.
        Scr_num = Scr_num + 1
        fn_tmp = Dir_Path & Prefix_fn
        ' Format pads to at least three digits, so 7 becomes "007". Numbers above 999 simply
        ' grow longer, for example "1234", which breaks alphabetical ordering against the
        ' padded names.
        fn_tmp = fn_tmp & Format(Scr_num, "000")
        fn_tmp = fn_tmp & "." & Subfix_fn

        ' Loops until an unused name is found, so existing captures are never overwritten.
        If IO.File.Exists(fn_tmp) Then GoTo NumUp

        Return fn_tmp

    End Function

    '// ie : check if "SuSu" is filename.
    Function isFilename(Filename As String) As Boolean

        Dim Ln As Integer
        Dim bc As Char
        Dim i As Integer

        ' The check runs on the trimmed name. Leading and trailing spaces never count, though
        ' the caller's own string is left as it was.
        Filename = Trim(Filename)
        Ln = Len(Filename) - 1

        ' The result is reset on every character, and the loop stops at the first forbidden
        ' one. It therefore ends True only if no character matched. An empty name runs no
        ' iterations and returns the Boolean default, False.
        For i = 0 To Ln

            bc = Filename.Chars(i)

            Select Case bc

                ' Backslash, slash and colon are rejected along with the other reserved
                ' characters. A full path therefore fails, and only a bare name passes.
                Case "/", ":", "*", "?", """", "<", ">", "|", "\"

                    isFilename = False
                    Exit For

                Case Else

                    isFilename = True

            End Select

        Next

    End Function

End Module

''' <summary>
''' Each function packs column values as "FIELD〓value" strings into an array and passes it to
''' DBBase.AppDB. An empty ID inserts a new row, and any other ID updates the row whose key
''' column matches it.
''' </summary>
Module Database

    Function DataDowith_TBOOK(sysParams() As String, ID As String, B_NAME As String, B_AUTHOR As String, B_BIGTYPE As String, _
                        B_TYPE As String, B_UPDATE_DATE As String, B_SIZE As String, B_NEW_CHAP As String, _
                        B_REMARK As String, B_WEB As String, B_LINK As String, B_FLAG As String, _
                        B_BOLD As String, B_STATUS As String, B_USER As String, B_CREATE_DATE As String, _
                        B_DOWITH As String) As DataSet

        ' Stays Nothing when an exception is caught, so callers get Nothing rather than an
        ' exception on failure.
        Dim ds As DataSet = Nothing
        Dim errInfo As String = ""
        Try
            Dim dataValue(15) As String
            dataValue(0) = "B_NAME〓" & B_NAME
            dataValue(1) = "B_AUTHOR〓" & B_AUTHOR
            dataValue(2) = "B_BIGTYPE〓" & B_BIGTYPE
            dataValue(3) = "B_TYPE〓" & B_TYPE
            dataValue(4) = "B_UPDATE_DATE〓" & B_UPDATE_DATE
            dataValue(5) = "B_SIZE〓" & B_SIZE
            dataValue(6) = "B_NEW_CHAP〓" & B_NEW_CHAP
            dataValue(7) = "B_REMARK〓" & B_REMARK
            dataValue(8) = "B_WEB〓" & B_WEB
            dataValue(9) = "B_LINK〓" & B_LINK
            dataValue(10) = "B_FLAG〓" & B_FLAG
            dataValue(11) = "B_BOLD〓" & B_BOLD
            dataValue(12) = "B_STATUS〓" & B_STATUS
            dataValue(13) = "B_USER〓" & B_USER
            ' A missing or unparsable creation date is replaced with the current time in a
            ' sortable year-month-day form.
            If IsDate(B_CREATE_DATE) = False Then
                B_CREATE_DATE = Format(Now(), "yyyy-MM-dd HH:mm:ss")
            End If
            dataValue(14) = "B_CREATE_DATE〓" & B_CREATE_DATE
            dataValue(15) = "B_DOWITH〓" & B_DOWITH
            ' An empty ID selects AddNew with B_ID as the key column. Otherwise the row is
            ' updated by B_ID.
            If ID = "" Then
                ds = DBBase.AppDB.AddNew(sysParams, "TBOOK", "B_ID", dataValue, True)
            Else
                ' Doubling single quotes keeps an ID such as O'Neil inside the quoted literal
                ' of the where condition.
                ds = DBBase.AppDB.UpdateData(sysParams, "TBOOK", "B_ID='" & Replace(ID, "'", "''") & "'", dataValue)
            End If

        Catch ex As Exception
            ' Errors are logged with sysParams and the method name, not shown to the user.
            DBBase.ApplicationLog.WriteToFile(sysParams, ex, " DataDowith_TBOOK", Nothing)
        End Try
        Return ds
    End Function

    Function DataDowith_TMUSIC(sysParams() As String, ByVal ID As String, _
                      M_Name As String, _
                      M_Singer As String, _
                      M_Format As String, _
                      M_Lrc As String, _
                      M_Url As String, _
                      M_Album As String, _
                      M_Size As String, _
                      M_Category As String, _
                      M_Type As String, _
                      M_Local As String, _
                      M_Remote As String, _
                      M_Status As String, _
                      M_Flag As String, _
                      M_Date As String) As DataSet

        Dim ds As DataSet = Nothing
        Dim errInfo As String = ""
        Try
            ' Name, singer, format, album and size are trimmed before storing. The remaining
            ' fields are stored exactly as passed.
            Dim dataValue(13) As String
            dataValue(0) = "M_Name〓" & M_Name.Trim
            dataValue(1) = "M_Singer〓" & M_Singer.Trim
            dataValue(2) = "M_Format〓" & M_Format.Trim
            dataValue(3) = "M_Lrc〓" & M_Lrc
            dataValue(4) = "M_Url〓" & M_Url
            dataValue(5) = "M_Album〓" & M_Album.Trim
            dataValue(6) = "M_Size〓" & M_Size.Trim
            dataValue(7) = "M_Category〓" & M_Category
            dataValue(8) = "M_Type〓" & M_Type
            dataValue(9) = "M_Local〓" & M_Local
            dataValue(10) = "M_Remote〓" & M_Remote
            dataValue(11) = "M_Status〓" & M_Status
            dataValue(12) = "M_Flag〓" & M_Flag
            dataValue(13) = "M_Date〓" & M_Date


            If ID = "" Then
                ds = DBBase.AppDB.AddNew(sysParams, "TMUSIC", "M_ID", dataValue, True)
            Else
                ds = DBBase.AppDB.UpdateData(sysParams, "TMUSIC", "M_ID='" & Replace(ID, "'", "''") & "'", dataValue)

            End If
        Catch ex As Exception
            DBBase.ApplicationLog.WriteToFile(sysParams, ex, " DataDowith_TMUSIC", Nothing)
        End Try
        Return ds
    End Function

    Function DataDowith_TDOWNLOAD(sysParams() As String, ID As String, D_NAME As String, D_TYPE As String, D_FORMAT As String, _
                    D_LINK As String, D_SIZE As String, D_STATUS As String, D_FILE As String, D_USER As String, _
                    D_DATE As String) As DataSet
        Dim ds As DataSet = Nothing
        Dim errInfo As String = ""
        Try
            ' Nine fields occupy indexes 0 to 8. Unlike the book record, D_DATE is stored as
            ' given, with no date check or default.
            Dim dataValue(8) As String
            dataValue(0) = "D_NAME〓" & D_NAME
            dataValue(1) = "D_TYPE〓" & D_TYPE
            dataValue(2) = "D_FORMAT〓" & D_FORMAT
            dataValue(3) = "D_LINK〓" & D_LINK
            dataValue(4) = "D_SIZE〓" & D_SIZE
            dataValue(5) = "D_STATUS〓" & D_STATUS
            dataValue(6) = "D_FILE〓" & D_FILE
            dataValue(7) = "D_USER〓" & D_USER
            dataValue(8) = "D_DATE〓" & D_DATE

            If ID = "" Then
                ds = DBBase.AppDB.AddNew(sysParams, "TDOWNLOAD", "D_ID", dataValue, True)
            Else
                ds = DBBase.AppDB.UpdateData(sysParams, "TDOWNLOAD", "D_ID='" & Replace(ID, "'", "''") & "'", dataValue)
            End If
        Catch ex As Exception
            DBBase.ApplicationLog.WriteToFile(sysParams, ex, " DataDowith_TDOWNLOAD", Nothing)
        End Try
        Return ds
    End Function

    Function update_BookTable(ByVal Table As String, ByVal KeyID As String, ByVal KeyValue As String, ByVal Field As String, ByVal Value As String, Optional TITLE As String = "") As DataSet
        Dim ds As DataSet = Nothing
        Try

            ' TITLE fills the fourth slot only when it is not empty. The update date is the
            ' current time from Now.ToString, and the user is taken from modBas.sysParams(1).
            Dim dataValue(3) As String
            dataValue(0) = Field & "〓" & Value
            dataValue(1) = "BC_UPDATE_DATE〓" & Now.ToString
            dataValue(2) = "BC_USER〓" & modBas.sysParams(1)
            If TITLE <> "" Then dataValue(3) = "BC_TITLE〓" & TITLE
            ' The key column name is concatenated directly into the condition, and only the
            ' key value is quote-doubled. KeyID and Table must therefore come from code, not
            ' from user input.
            ds = DBBase.AppDB.UpdateData(modBas.sysParams, Table, KeyID & "='" & Replace(KeyValue, "'", "''") & "'", dataValue)

        Catch ex As Exception
            ' Unlike the DataDowith functions, failures here go to ShowStandardError, and
            ' Nothing is returned.
            ShowStandardError(ex, "update_Table")
        End Try

        Return ds
    End Function

    Function update_DownloadTable(ByVal Table As String, ByVal KeyID As String, ByVal KeyValue As String, ByVal Field As String, ByVal Value As String) As DataSet
        Dim ds As DataSet = Nothing
        Try

            Dim dataValue(3) As String
            dataValue(0) = Field & "〓" & Value
            ' Any change through this function also stamps D_DATE and D_USER, so the download
            ' row records when and by whom it was last touched.
            dataValue(1) = "D_DATE〓" & Now.ToString
            dataValue(2) = "D_USER〓" & modBas.sysParams(1)
            ds = DBBase.AppDB.UpdateData(modBas.sysParams, Table, KeyID & "='" & Replace(KeyValue, "'", "''") & "'", dataValue)

        Catch ex As Exception
            ShowStandardError(ex, "update_Table")
        End Try
        Return ds
    End Function

    Function update_Table(ByVal Table As String, ByVal KeyID As String, ByVal KeyValue As String, ByVal Field As String, ByVal Value As String) As DataSet
        Dim ds As DataSet = Nothing
        Try

            ' Updates only the single named column, with no timestamp or user stamp.
            Dim dataValue(0) As String
            dataValue(0) = Field & "〓" & Value
            ds = DBBase.AppDB.UpdateData(modBas.sysParams, Table, KeyID & "='" & Replace(KeyValue, "'", "''") & "'", dataValue)

        Catch ex As Exception
            ShowStandardError(ex, "update_Table")
        End Try
        Return ds
    End Function


End Module


#Region "9.4 Reading Icons from Files"
''' <summary>
''' Wraps the shell call SHGetFileInfo to get system icons, and returns managed copies that the
''' caller owns and should dispose.
''' </summary>
Public Class IconReader

    ''' <summary>
    ''' Options to specify the size of icons to return.
    ''' </summary>
    Public Enum IconSize
        Large = 0
        Small = 1
    End Enum

    ''' <summary>
    '''  Options to specify whether folder icons should be in the open or closed state.
    ''' </summary>
    Public Enum FolderType
        Open = 0
        Closed = 1
    End Enum


    ''' <summary>
    ''' Returns an icon for a given file - indicated by the name parameter.
    ''' </summary>
    ''' <param name="name">Pathname for file.</param>
    ''' <param name="size">Large or small</param>
    ''' <param name="linkOverlay">Whether to include the link icon</param>
    ''' <returns>System.Drawing.Icon</returns>
    Public Shared Function GetFileIcon(name As String, size As IconReader.IconSize, linkOverlay As Boolean) As System.Drawing.Icon
        Dim shfi As New Shell32.SHFILEINFO()
        ' SHGFI_USEFILEATTRIBUTES makes the shell choose the icon from the name and the given
        ' attribute alone. The file need not exist, so an extension such as "x.txt" is enough.
        Dim flags As UInteger = Shell32.SHGFI_ICON Or Shell32.SHGFI_USEFILEATTRIBUTES
        If True = linkOverlay Then
            flags += Shell32.SHGFI_LINKOVERLAY
        End If

        ' Check the size specified for return.
        If IconReader.IconSize.Small = size Then
            flags += Shell32.SHGFI_SMALLICON
        Else
            flags += Shell32.SHGFI_LARGEICON
        End If

        ' The shell fills shfi.hIcon with an icon handle that this method must release.
        Shell32.SHGetFileInfo(name, Shell32.FILE_ATTRIBUTE_NORMAL, _
            shfi, CType(Marshal.SizeOf(shfi), UInteger), flags)

        ' Copy (clone) the returned icon to a new object, thus allowing us to clean-up properly
        Dim icon As System.Drawing.Icon = _
            CType(Drawing.Icon.FromHandle(shfi.hIcon).Clone(), Drawing.Icon)
        ' The clone holds its own copy, so destroying the shell's handle here does not
        ' invalidate the returned icon.
        User32.DestroyIcon(shfi.hIcon)     ' Cleanup
        Return icon
    End Function


    ''' <summary>
    ''' Used to access system folder icons.
    ''' </summary>
    ''' <param name="size">Specify large or small icons.</param>
    ''' <param name="folderType">Specify open or closed FolderType.</param>
    ''' <returns>System.Drawing.Icon</returns>
    Public Shared Function GetFolderIcon(size As IconReader.IconSize, folderType As IconReader.FolderType) As System.Drawing.Icon
        Dim flags As UInteger = Shell32.SHGFI_ICON Or Shell32.SHGFI_USEFILEATTRIBUTES

        If IconReader.FolderType.Open = folderType Then
            flags += Shell32.SHGFI_OPENICON
        End If

        If IconReader.IconSize.Small = size Then
            flags += Shell32.SHGFI_SMALLICON
        Else
            flags += Shell32.SHGFI_LARGEICON
        End If

        ' Get the folder icon
        Dim shfi As New Shell32.SHFILEINFO()
        ' No path is passed. The directory attribute together with USEFILEATTRIBUTES yields
        ' the generic folder icon, open or closed as chosen by the flags.
        Shell32.SHGetFileInfo(Nothing, Shell32.FILE_ATTRIBUTE_DIRECTORY, _
            shfi, CType(Marshal.SizeOf(shfi), UInteger), flags)

        Drawing.Icon.FromHandle(shfi.hIcon)
        ' Now clone the icon, so that it can be successfully stored in an ImageList
        Dim icon As System.Drawing.Icon = _
            CType(Drawing.Icon.FromHandle(shfi.hIcon).Clone(), System.Drawing.Icon)
        ' Releases the shell handle once the clone exists, as in GetFileIcon.
        User32.DestroyIcon(shfi.hIcon)     ' Cleanup
        Return icon
    End Function

End Class
#End Region
