Public Class FormSearchDialog

    Private Sub ButtonYes_Click(sender As Object, e As EventArgs) Handles ButtonYes.Click
        FormMain.m_SearchState = FormMain.m_SearchStates.NextSsid
        FormMain.m_SearchUpdate = True
        Hide()
    End Sub

    Private Sub ButtonNo_Click(sender As Object, e As EventArgs) Handles ButtonNo.Click
        FormMain.SearchStop()
    End Sub

End Class
