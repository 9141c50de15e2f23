''' <summary>
''' The money book's lists (费用类别, 支付方式 of frmMoneyAdd): income categories in My.Settings.Bak5,
''' expense categories in Bak6 and ways of payment in Bak7, each kept as "a|b|c|". One item a line;
''' 确定 stores the three lists and sets booOK, so frmMoneyAdd offers them again.
''' </summary>
Public Class frmMoneyTye
    Public booOK As Boolean = False

    Private Sub frmMoneyTye_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TextBoxIn.Lines = getItems(My.Settings.Bak5)
        TextBoxOut.Lines = getItems(My.Settings.Bak6)
        TextBoxPay.Lines = getItems(My.Settings.Bak7)
    End Sub

    Private Function getItems(ByVal strList As String) As String()
        Return strList.Split("|"c).Where(Function(s) s.Trim <> "").ToArray
    End Function

    Private Function setItems(ByVal box As TextBox) As String
        Return String.Join("|", getItems(String.Join("|", box.Lines)).Select(Function(s) s.Trim)) & "|"
    End Function

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        My.Settings.Bak5 = setItems(TextBoxIn)
        My.Settings.Bak6 = setItems(TextBoxOut)
        My.Settings.Bak7 = setItems(TextBoxPay)
        booOK = True
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
End Class
