''' <summary>
''' Keeps one small and one large file-type icon per extension in two ImageLists, read through IconReader
''' (the shell's icon for the type). The same index serves both lists.
''' </summary>
Public Class IconListManager
    Private mSmallList As ImageList
    Private mLargeList As ImageList
    Private mExtensions As New Hashtable

    Public Sub New(ByVal smallList As ImageList, ByVal largeList As ImageList)
        mSmallList = smallList
        mLargeList = largeList
    End Sub

    ''' <summary>Index in both lists of the icon for the file's type; the icons are read once per extension.</summary>
    Public Function AddFileIcon(ByVal filePath As String) As Integer
        Dim extension As String = System.IO.Path.GetExtension(filePath).ToLower
        If mExtensions.ContainsKey(extension) Then Return CInt(mExtensions(extension))
        Dim small As Image, large As Image
        Try
            small = IconReader.GetFileIcon(filePath, IconReader.IconSize.Small, False).ToBitmap
            large = IconReader.GetFileIcon(filePath, IconReader.IconSize.Large, False).ToBitmap
        Catch ex As Exception
            ' the shell gave no icon (no handle): a blank one keeps the lists and their indexes in step
            small = New Bitmap(mSmallList.ImageSize.Width, mSmallList.ImageSize.Height)
            large = New Bitmap(mLargeList.ImageSize.Width, mLargeList.ImageSize.Height)
        End Try
        mSmallList.Images.Add(small)
        mLargeList.Images.Add(large)
        mExtensions.Add(extension, mSmallList.Images.Count - 1)
        Return mSmallList.Images.Count - 1
    End Function
End Class
