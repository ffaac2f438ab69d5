''' <summary>
''' Compares the version named in the site's version.txt with Form1.curver when the form loads, and
''' on a difference shows the link. Clicking the link opens the site's download page through
''' Process.Start.
''' </summary>
Public Class UpdateForm
	Private Sub UpdateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			' version.txt holds the newest version and nothing else.
			Dim newver As String = New Net.WebClient().DownloadString("http://" & Form1.rebrandsite & "/version.txt").Trim
			' Any difference counts, not only a newer one: a file holding "0.9" against curver
			' "1.0" still offers the download.
			If newver <> Form1.curver Then
				Label1.Text = "Version " & newver & " of " & Form1.appname & " is available."
				' No scheme is prepended here, so LinkData is the bare site path.
				LinkLabel1.Links(0).LinkData = Form1.rebrandsite & "/download.php"
				LinkLabel1.Visible = True
			Else
				Label1.Text = "You have the latest version of " & Form1.appname & "."
			End If
		Catch ex As Exception
			Label1.Text = "The update site cannot be reached." & vbCrLf & ex.Message
		End Try
	End Sub
	Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		Process.Start(e.Link.LinkData)
	End Sub
End Class
