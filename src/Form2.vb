Public Class Form2

    ''' <summary>
    ''' The location is written as it goes after /q/ in the service's address, for example
    ''' CA/San_Francisco. Form1 reads both settings when it loads.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtApiKey.Text = My.Settings.apikey
        txtLocation.Text = My.Settings.locationstring

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        My.Settings.apikey = txtApiKey.Text
        My.Settings.locationstring = txtLocation.Text
        My.Settings.Save()
        Close()

    End Sub
End Class
