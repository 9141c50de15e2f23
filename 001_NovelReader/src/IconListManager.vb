''' <summary>
''' Keeps one small and one large file-type icon per extension in two ImageLists.
''' Placeholder of the download-manager issue: no icon is added yet.
''' </summary>
Public Class IconListManager
    Private mSmallList As ImageList
    Private mLargeList As ImageList

    Public Sub New(ByVal smallList As ImageList, ByVal largeList As ImageList)
        mSmallList = smallList
        mLargeList = largeList
    End Sub

    ''' <summary>Index in both lists of the icon for the file's type.</summary>
    Public Function AddFileIcon(ByVal filePath As String) As Integer
        Return 0
    End Function
End Class
