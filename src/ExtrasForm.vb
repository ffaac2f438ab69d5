''' <summary>
''' Loads the site's extras page into the browser when the form opens.
''' </summary>
Public Class ExtrasForm
	Private Sub ExtrasForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		WebBrowser1.Navigate(Form1.rebrandsite & "/extras.php")
	End Sub
End Class
