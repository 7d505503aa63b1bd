''' <summary>
''' Edits the user information printed on the report: company name, company phone and user name,
''' kept in My.Settings. OK stores the three boxes; Cancel closes and stores nothing.
''' </summary>
Public Class frmUserInfo

    ' The default instance is hidden, not disposed, after each ShowDialog, so the boxes are filled
    ' from My.Settings every time the dialog is shown rather than once on Load.
    Private Sub frmUserInfo_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Visible Then
            txtCompanyName.Text = My.Settings.companyName
            txtCompanyPhone.Text = My.Settings.companyPhone
            txtUserName.Text = My.Settings.userName
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.companyName = txtCompanyName.Text
        My.Settings.companyPhone = txtCompanyPhone.Text
        My.Settings.userName = txtUserName.Text
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
