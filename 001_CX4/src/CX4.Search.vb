' Finds the next occurrence of the TBSearch text in TextBox1 and selects it, keeping the position
' of the last hit in SearchStart between clicks. Editing the search text resets that position.
' CheckValidity stores DateTime.Compare of ExpireDate against the current time in CXValid.
Partial Public Class CX4
    Inherits System.Windows.Forms.Form

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub BtnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSearch.Click

        SearchStr = TBSearch.Text
        ' InStr is 1-based, so moving one past the last hit finds overlapping matches, and a reset
        ' value of 0 starts at 1.
        SearchStart = SearchStart + 1

        SearchHit = InStr(SearchStart, TextBox1.Text, SearchStr)
        ' With no (further) match nothing is selected, and the next search starts again at the top.
        If SearchHit = 0 Then
            SearchStart = 0 : TextBox1.SelectionLength = 0
            Exit Sub
        End If

        ' InStr counts from 1 but SelectionStart counts from 0, so a hit at 5 selects from index
        ' 4.
        TextBox1.SelectionStart = SearchHit - 1
        TextBox1.SelectionLength = SearchStr.Length
        SearchStart = SearchHit
        TextBox1.Show()


    End Sub

    Private Sub TBSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSearch.TextChanged

        SearchStart = 0
    End Sub

    Private Sub TxTabRSz_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxTabRSz.TextChanged
    End Sub

    Private Sub CheckValidity()
        Today = Date.Now
        ' The result is positive only while ExpireDate is later than the current time.
        CXValid = DateTime.Compare(ExpireDate, Today)
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click

    End Sub
End Class
