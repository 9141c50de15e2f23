''' <summary>
''' The home tab (Tag "home"): the search bar BookSearch1, the 下载榜 grid DVList that the search
''' bar fills and toggles, the tieba, QiDian, Sina, Sohu and news lists, and under them the TianYa
''' board's list. The lists only wire their workers when they load, so their first fetches are
''' started once the tab is shown.
''' </summary>
Public Class frmStartNew

    Private Sub frmStartNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BookSearch1.NewfrmStartNew = Me
        BaiduBook1.mFrmStart = Me
        QiDianNew1.mFrmStart = Me
        Sina1.mFrmStart = Me
        Sohu1.mFrmStart = Me
        BaiduNews1.mFrmStart = Me
        TianYaChap1.mSearchUrl = "http://www.tianya.cn/new/publicforum/articleslist.asp?pageNO=1&strItem=culture&Part=0&NextArticle=2009%2D7%2D7+19%3A35%3A47&strSubItem=&strSubItem2="
    End Sub

    Private Sub frmStartNew_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        BaiduBook1.startRunBGSearch()
        QiDianNew1.startRunBGSearch()
        Sina1.startRunBGSearch()
        Sohu1.startRunBGSearch()
        BaiduNews1.startRunBGSearch()
    End Sub
End Class
