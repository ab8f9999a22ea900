''' <summary>
''' Fills the about box as it loads, with the window title built from the application's title and
''' the labels from its product name and version, and closes the form on OK.
''' </summary>
Public NotInheritable Class AboutBoxCXSetup

    Private Sub AboutBoxCXSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Om " & My.Application.Info.Title
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
