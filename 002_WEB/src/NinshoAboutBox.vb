''' <summary>
''' Fills the about box's title and labels from the application's assembly information when the form
''' loads (title plus " のバージョン情報", version prefixed with "バージョン "), and the OK button only closes
''' it.
''' </summary>
Public NotInheritable Class NinshoAboutBox

    Private Sub NinshoAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & " のバージョン情報"
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = "バージョン " & My.Application.Info.Version.ToString
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
