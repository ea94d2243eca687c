''' <summary>
''' Fills the about box with the application's title and its version, shown after the word
''' "Version".
''' </summary>
Public Class boxAbout

    Private Sub boxAbout_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
    End Sub

End Class
