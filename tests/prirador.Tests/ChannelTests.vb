''' <summary>
''' Drives Form1's channel tree and faves through its menu items, then checks the tree against the
''' stub site's XML files and checks the faves in the current user's registry. AddFave records the
''' name it stored in Added, and Dispose, which xUnit calls after each test, removes that value.
''' Each test starts from a fresh default Form1 taken from Ui.Form1.
''' </summary>
Public Class ChannelTests
	Implements IDisposable
	''' <summary>
	''' The faves are read from this key as one value per channel, named by the channel and holding
	''' its URL.
	''' </summary>
	Private Const Faves As String = "Software\Dorlavex TV\Faves\"
	''' <summary>
	''' xUnit builds a new instance for each test, so this holds only the current test's fave.
	''' </summary>
	Private Added As String = ""

	<Fact>
	Public Sub TheThreeListsGroupTheSiteChannelsByTheirAttribute()
		Dim f As prirador.Form1 = Ui.Form1()
		' Each tuple is the menu item, the XML file it lists and the attribute it groups by. The
		' country item is used for both TV and radio.
		For Each list In {(f.ByCountryToolStripMenuItem, "tv", "country"), (f.ByCategoryToolStripMenuItem, "tv", "category"), (f.ByCountryToolStripMenuItem1, "radio", "country")}
			list.Item1.PerformClick()
			Dim channels As List(Of XElement) = XDocument.Load(Path.Combine(Ui.Root, list.Item2 & ".xml")).Root.Elements.ToList
			' Assert.Equal compares in order, so the top-level nodes must be the attribute values,
			' each shown once, in the order that Distinct yields them.
			Assert.Equal(channels.Select(Function(c) c.Attribute(list.Item3).Value).Distinct, f.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
			For Each channel As XElement In channels
				' Nodes(String) finds a node by its Name key, so each group must be keyed by the
				' attribute value as well as showing it. Single also fails if a channel appears
				' twice in its group.
				Dim node As TreeNode = f.TreeView1.Nodes(channel.Attribute(list.Item3).Value).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = channel.@name)
				Assert.Equal(channel.@url, node.Tag)
			Next
		Next
	End Sub

	<Fact>
	Public Sub SelectingAChannelPlaysItAndAGroupPlaysNothing()
		Dim f As prirador.Form1 = Ui.Form1()
		f.ByCountryToolStripMenuItem.PerformClick()
		' A tree with no window raises no selection events.
		Dim window As IntPtr = f.TreeView1.Handle
		' A group node carries no URL, so the player must stay empty.
		f.TreeView1.SelectedNode = f.TreeView1.Nodes(0)
		Assert.Equal("", f.AxWindowsMediaPlayer1.URL)
		' This needs the first group to hold at least two channels.
		f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(1)
		Assert.Equal(f.TreeView1.Nodes(0).Nodes(1).Tag, f.AxWindowsMediaPlayer1.URL)
	End Sub

	' Selects the first TV channel and adds it to the faves, as a user does.
	Private Function AddFave(ByVal f As prirador.Form1) As TreeNode
		f.ByCountryToolStripMenuItem.PerformClick()
		Dim channel As TreeNode = f.TreeView1.Nodes(0).Nodes(0)
		f.TreeView1.SelectedNode = channel
		f.AddSelectedTrackToFavesToolStripMenuItem.PerformClick()
		Added = channel.Text
		Return channel
	End Function

	Private Function Fave(ByVal name As String) As Object
		' A missing key gives Nothing through ?., and so does a missing value.
		Return My.Computer.Registry.CurrentUser.OpenSubKey(Faves)?.GetValue(name)
	End Function

	' A test leaves no faves behind.
	Public Sub Dispose() Implements IDisposable.Dispose
		' DeleteValue with False does not throw when the value is absent.
		My.Computer.Registry.CurrentUser.OpenSubKey(Faves, True)?.DeleteValue(Added, False)
	End Sub

	<Fact>
	Public Sub AddSelectedToFavesStoresTheChannelAndShowsTheFaves()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim channel As TreeNode = AddFave(f)
		' After the add, the tree must list the faves at top level.
		Assert.Equal(channel.Tag, Fave(channel.Text))
		Assert.Equal(channel.Tag, f.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = channel.Text).Tag)
	End Sub

	<Fact>
	Public Sub ViewTheFavesListsThemInPlaceOfTheChannels()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim channel As TreeNode = AddFave(f)
		f.ByCountryToolStripMenuItem.PerformClick()
		f.ViewTheFavesToolStripMenuItem.PerformClick()
		Assert.Equal(channel.Tag, f.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = channel.Text).Tag)
		' The faves are shown flat, with no group node holding children.
		Assert.DoesNotContain(f.TreeView1.Nodes.Cast(Of TreeNode), Function(n) n.Nodes.Count > 0)
	End Sub

	<Fact>
	Public Sub RemoveSelectedFromFavesDeletesIt()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim channel As TreeNode = AddFave(f)
		f.TreeView1.SelectedNode = f.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = channel.Text)
		f.RemoveSelectedFromFavesToolStripMenuItem.PerformClick()
		Assert.Null(Fave(channel.Text))
		Assert.DoesNotContain(f.TreeView1.Nodes.Cast(Of TreeNode), Function(n) n.Text = channel.Text)
	End Sub

	<Fact>
	Public Sub ASiteThatDoesNotAnswerIsReportedAndTheListStays()
		Dim f As prirador.Form1 = Ui.Form1()
		f.ByCountryToolStripMenuItem.PerformClick()
		Dim countries As Integer = f.TreeView1.Nodes.Count
		' Nothing listens on this port, so the category load must fail.
		f.rebrandsite = Ui.Down
		' Exactly one box must open, and the country tree must survive it.
		Dim said As List(Of String) = Ui.Answer(Sub() f.ByCategoryToolStripMenuItem.PerformClick())
		Assert.StartsWith("Error: ", said.Single)
		Assert.Equal(countries, f.TreeView1.Nodes.Count)
	End Sub

	<Fact>
	Public Sub AFaveAddedTwiceIsStoredOnceAndTheListStays()
		Dim f As prirador.Form1 = Ui.Form1()
		Dim channel As TreeNode = AddFave(f)
		' The second AddFave rebuilds the country list and reselects the same first channel.
		Dim again As TreeNode = AddFave(f)
		Assert.Equal(channel.Tag, Fave(channel.Text))
		' Nothing new to store: the channel list stays, and is not swapped for the faves.
		Assert.Same(again, f.TreeView1.SelectedNode)
		' A non-null parent shows the node still sits in the grouped channel list.
		Assert.NotNull(again.Parent)
	End Sub
End Class
