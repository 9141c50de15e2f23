''' <summary>
''' Editor of the money book's lists kept in My.Settings.Bak5/Bak6/Bak7; booOK tells whether they
''' were saved. Placeholder of the diary and money issue.
''' </summary>
Public Class frmMoneyTye
    Inherits Form

    Public booOK As Boolean = False
End Class
