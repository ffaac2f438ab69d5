''' <summary>
''' Checks Form1 in two ways: as MyApplication starts it with the site as its argument, and as Show
''' loads it. With an empty serial, Show must give a fifteen-minute trial with the extra buttons
''' disabled, and ending the trial must clear the player and dispose the form.
''' </summary>
Public Class StartTests
	<Fact>
	Public Sub TheStartMakesForm1TheMainFormOnTheSiteGivenAsArgument()
		Ui.Fresh()
		Dim main As prirador.Form1 = Nothing
		Dim countries As Integer
		Dim logo As Image = Nothing
		' Run blocks until the main form closes. The idle callback reads Form1's state after the
		' boxes are answered and then closes it, which ends Run.
		Dim said As List(Of String) = Ui.Answer(Sub() Call New prirador.My.MyApplication().Run(New String() {Ui.Site}),
												Sub()
													main = prirador.My.MyProject.Forms.Form1
													countries = main.TreeView1.Nodes.Count
													logo = main.PictureBox1.Image
													main.Close()
												End Sub)
		Assert.Equal(Ui.Site, main.wsite)
		Assert.Equal(Ui.Site, main.rebrandsite)
		Assert.NotNull(logo)
		Assert.IsType(Of AxWMPLib.AxWindowsMediaPlayer)(main.AxWindowsMediaPlayer1)
		' The first box must be the trial notice.
		Assert.StartsWith("This is a trial version", said(0))
		Assert.Equal(3, countries)
	End Sub

	<Fact>
	Public Sub AnEmptySerialGivesAFifteenMinuteTrialWithoutTheExtras()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim said As List(Of String) = Ui.Answer(Sub() f.Show())
		Assert.StartsWith("Sorry you have entered an invalid serial number.", said(1))
		Assert.True(f.trial)
		Assert.True(f.Timer2.Enabled)
		' 900000 ms is 15 minutes.
		Assert.Equal(900000, f.Timer2.Interval)
		Assert.False(f.ToolStripButton3.Enabled)
		Assert.False(f.ToolStripButton6.Enabled)
		Assert.False(f.ToolStripButton7.Enabled)
	End Sub

	<Fact>
	Public Sub TheTrialEndStopsThePlayerAndClosesForm1()
		Dim f As prirador.Form1 = Ui.Form1()
		Ui.Answer(Sub() f.Show())
		' A URL is set so the test can see the trial end clear it.
		f.AxWindowsMediaPlayer1.URL = "http://streams.invalid/tv/northfield-news"
		' The trial's own timer, made to tick now.
		f.Timer2.Interval = 10
		' The tick needs pumped messages, and Pump stops once the form is disposed.
		Dim said As List(Of String) = Ui.Answer(Sub() Ui.Pump(Function() f.IsDisposed))
		Assert.StartsWith("Your 15 mins trial has ended", said.Single)
		Assert.Equal("", f.AxWindowsMediaPlayer1.URL)
		Assert.True(f.IsDisposed)
	End Sub
End Class
