''' <summary>
''' Opens Form1's side windows, either through its toolstrip buttons or through the default
''' instances, and checks each one against the stub site. DomainCheck must close itself only when
''' the site answers. Update must offer the download only for a different version. Videos hides
''' Form1 while open, and Extras must be replaced by a fresh window when opened again.
''' </summary>
Public Class WindowTests
	<Fact>
	Public Sub DomainCheckClosesWhenTheSiteAnswersAndSaysSoWhenItDoesNot()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim check As prirador.DomainCheck = prirador.My.MyProject.Forms.DomainCheck
		check.Show()
		' The Shown event, and so the download and Close, run only once messages are pumped.
		Ui.Pump(Function() check.IsDisposed)
		Assert.True(check.IsDisposed)
		f.wsite = Ui.Down
		' Once an instance is disposed, the default instance gives a new one.
		check = prirador.My.MyProject.Forms.DomainCheck
		check.Show()
		Ui.Pump(Function() check.Label1.Text.Contains("cannot be reached"))
		Assert.StartsWith("The site " & Ui.Down & " cannot be reached.", check.Label1.Text)
		' On failure the window stays open with the message.
		Assert.True(check.Visible)
	End Sub

	<Fact>
	Public Sub VideosTrailersHidesForm1UntilItsWindowCloses()
		' Form1 made, not loaded: its Load asks for the serial and, in trial, disables the button.
		Dim f As prirador.Form1 = Ui.Form1()
		' This button is enabled only because Form1's Load has not run yet.
		f.ToolStripButton3.PerformClick()
		Dim videos As prirador.YT_Video = prirador.My.MyProject.Forms.YT_Video
		Assert.True(videos.Visible)
		Assert.False(f.Visible)
		' Closing shows Form1, whose Load opens modal boxes that Answer must close.
		Ui.Answer(Sub() videos.Close())
		Assert.True(f.Visible)
	End Sub

	<Fact>
	Public Sub UpdateOffersTheDownloadOnlyWhenTheSiteHasAnotherVersion()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim newest As String = File.ReadAllText(Path.Combine(Ui.Root, "version.txt")).Trim
		' This must differ from the file's version so the download is offered.
		f.curver = "1.0"
		f.ToolStripButton5.PerformClick()
		Dim update As prirador.UpdateForm = prirador.My.MyProject.Forms.UpdateForm
		Assert.Equal("Version " & newest & " of Dorlavex TV is available.", update.Label1.Text)
		Assert.True(update.LinkLabel1.Visible)
		' The link data carries no scheme.
		Assert.Equal(Ui.Site & "/download.php", update.LinkLabel1.Links(0).LinkData)
		update.Close()
		f.curver = newest
		f.ToolStripButton5.PerformClick()
		update = prirador.My.MyProject.Forms.UpdateForm
		Assert.Equal("You have the latest version of Dorlavex TV.", update.Label1.Text)
		Assert.False(update.LinkLabel1.Visible)
	End Sub

	<Fact>
	Public Sub ExtrasOpenedTwiceGivesOneFreshExtrasWindow()
		' Form1 made, not loaded, as for Videos/Trailers.
		Dim f As prirador.Form1 = Ui.Form1()
		f.ToolStripButton7.PerformClick()
		Dim first As prirador.ExtrasForm = prirador.My.MyProject.Forms.ExtrasForm
		f.ToolStripButton7.PerformClick()
		Dim second As prirador.ExtrasForm = prirador.My.MyProject.Forms.ExtrasForm
		' The second click must dispose the first window instead of reusing it.
		Assert.True(first.IsDisposed)
		Assert.Equal("Extras", second.Text)
		Assert.True(second.Visible)
	End Sub
End Class
