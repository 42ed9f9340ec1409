''' <summary>
''' The vendor's news page, the address that FormMain's LinkLabel1 shows.
''' </summary>
Public Class FormWeb

    Private Sub FormWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If English Then Me.Text = "New Information"
        Try
            WebBrowser1.Navigate(My.Forms.FormMain.LinkLabel1.Text)
        Catch ex As Exception
            ' No browser engine or no network: the window stays open and empty.
        End Try
    End Sub
End Class
