''' <summary>
''' The home tab (Tag "home"): the search bar BookSearch1, the 下载榜 grid DVList that the search
''' bar fills and toggles, and the tieba, QiDian, Sina, Sohu and news lists. The lists only wire
''' their workers when they load, so their first fetches are started once the tab is shown.
''' </summary>
Public Class frmStartNew

    Private Sub frmStartNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BookSearch1.NewfrmStartNew = Me
        BaiduBook1.mFrmStart = Me
        QiDianNew1.mFrmStart = Me
        Sina1.mFrmStart = Me
        Sohu1.mFrmStart = Me
        BaiduNews1.mFrmStart = Me
    End Sub

    Private Sub frmStartNew_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        BaiduBook1.startRunBGSearch()
        QiDianNew1.startRunBGSearch()
        Sina1.startRunBGSearch()
        Sohu1.startRunBGSearch()
        BaiduNews1.startRunBGSearch()
    End Sub
End Class
