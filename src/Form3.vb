''' <summary>
''' Fills the About window's version label from the application's product version when the window
''' loads.
''' </summary>
Public Class Form3

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "Version " + Application.ProductVersion
    End Sub

End Class
