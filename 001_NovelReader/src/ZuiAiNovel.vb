''' <summary>
''' Builds a grid of recommended titles from the first table of G_Main.mZuiAiBang, each with its
''' recommendation count, and shows or hides it on each call. Clicking a title asks
''' G_Main.boo_ShowFormTure for a tab with that title and opens a new search form only when it
''' returns False.
''' </summary>
Public Class ZuiAiNovel
    Public Sub getZuiAiBang()
        If G_Main.mZuiAiBang IsNot Nothing AndAlso G_Main.mZuiAiBang.Tables(0).Rows.Count > 0 Then
            ' The grid is filled only once, so later calls just toggle its visibility.
            If DVList.Rows.Count = 0 Then
                Dim lastuser As String = ""

                For Each v As DataRow In G_Main.mZuiAiBang.Tables(0).Rows
                    ' Each row is compared only with the previous one, so a title is listed once
                    ' only if its rows are adjacent.
                    If lastuser <> v("USER_REMARK").ToString Then
                        lastuser = v("USER_REMARK").ToString
                        ' The count covers every row with this remark, and quotes are doubled so
                        ' the Select filter parses: O'Neil becomes 'O''Neil'.
                        DVList.Rows.Add(G_Main.mZuiAiBang.Tables(0).Select("USER_REMARK = '" & v("USER_REMARK").ToString.Replace("'", "''") & "'").Length, v("USER_REMARK").ToString.Trim)
                    End If
                Next
                DVList.Sort(DVList.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            End If
            DVList.Visible = (Not DVList.Visible)
            If DVList.Visible Then
                DVList.Focus()
            End If
        End If
    End Sub

    Private Sub DVList_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            If e.RowIndex = -1 Then
                Exit Sub
            End If

            ' Column 1 holds the title links, so clicks on the count column do nothing.
            If e.ColumnIndex = 1 Then
                If DVList.CurrentCell.Value.ToString.Trim = "" Then
                    Exit Sub
                End If
                If Not G_Main.boo_ShowFormTure("搜索：" & DVList.CurrentCell.Value.ToString.Trim, Nothing) Then
                    Dim f As New frmNovelSearch
                    f.KeyWord = DVList.CurrentCell.Value.ToString.Trim
                    f.TabText = "搜索：" & DVList.CurrentCell.Value.ToString.Trim
                    f.Text = f.TabText
                    f.Tag = f.TabText
                    f.Show(G_Main.DockPanel)
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
End Class
