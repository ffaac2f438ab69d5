Public Class DomainCheck
	Private Sub DomainCheck_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Label1.Refresh()
		Try
			' The site answers when its front page can be read.
			Call New Net.WebClient().DownloadString("http://" & Form1.wsite & "/")
			Me.Close()
		Catch ex As Exception
			Label1.Text = "The site " & Form1.wsite & " cannot be reached." & vbCrLf & ex.Message
		End Try
	End Sub
End Class
