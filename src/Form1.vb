''' <summary>
''' Main window that downloads TV and radio channel lists as XML from the site in rebrandsite, plays
''' a chosen channel's stream in the embedded media player, and keeps a favourites list in the
''' current user's registry. On load it compares a stored serial with sn. If they differ it asks for
''' one, and a wrong entry starts a 15-minute timer, disables three toolbar buttons, and lets
''' Timer2_Tick close the form when time runs out. Channel nodes keep their stream URL in Tag, which
''' playback and the favourites code both read. DisplayChannels and showfaves each clear and refill
''' the same TreeView1.
''' </summary>
Public Class Form1
	''' <summary>
	''' Starts True and is cleared only when the saved setting or the typed entry equals sn.
	''' </summary>
	Public trial As Boolean = True
	Public curver As String = ""
	Public wsite As String = "tvchannels.example" 'Just the domain
	''' <summary>
	''' Domain without a scheme; Form1_Load copies wsite into it again, and every address the form
	''' builds starts from it.
	''' </summary>
	Public rebrandsite = wsite 'this is used by the sub rebrand
	Public appname As String = "Dorlavex TV"
	Public sn As String = "YOUR-SERIAL-NUMBER"

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		DomainCheck.Show()
		rebrandsite = wsite
		'should be done before any webpage loads
		WebBrowser1.ScriptErrorsSuppressed = True
		WebBrowser1.IsWebBrowserContextMenuEnabled = False
		WebBrowser3.ScriptErrorsSuppressed = True
		WebBrowser3.IsWebBrowserContextMenuEnabled = False
		WebBrowser1.Navigate(rebrandsite & "/tvpc_url.php")
		WebBrowser3.Navigate(rebrandsite & "/banners.php")
		Dim sn0 As String = ""
		Dim sn1 As String = ""


		Try
			' GetSetting returns an empty string when nothing was saved, so a first run goes on to
			' the prompt.
			sn0 = GetSetting("TVONPC", "Settings", "sn1")

			If sn0 = sn Then
				trial = False
			End If

			If trial = True Then

				' Cancel or an empty box returns an empty string, which fails the comparison like
				' any wrong entry.
				sn1 = InputBox("This is a trial version of " & appname & vbCrLf & "It will work for 15 mins" & vbCrLf & vbCrLf & _
								"You can activate the full version by entering a valid serial number in the box below.", appname, "")
				If sn1 = sn Then
					' Saving the accepted serial lets later launches pass the registry check above
					' and skip this prompt.
					SaveSetting("TVONPC", "Settings", "sn1", sn1)
					trial = False
				Else
					MsgBox("Sorry you have entered an invalid serial number." & vbCrLf & vbCrLf & _
					"It is possible however that when you copied the serial" & vbCrLf & _
					"number you copied a space or something before or after the" & vbCrLf & _
					"password this would definatley make it fail to register.", , appname)
					' 900000 ms is 15 minutes, matching the limit stated in the prompt.
					Timer2.Interval = 900000
					Timer2.Enabled = True
					Timer2.Start()
					' Only these three buttons are locked; the channel lists and faves stay usable
					' during the trial.
					ToolStripButton3.Enabled = False
					ToolStripButton6.Enabled = False
					ToolStripButton7.Enabled = False
				End If
			End If
		Catch ex As Exception
			MsgBox("Error: " & ex.Message & vbCr)
		End Try

		' Runs whether the serial check passed, failed or threw.
		DisplayChannels("country", "tv")

	End Sub
	Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
		YT_Video.Show()
		Me.Hide()
		' The form is only hidden, so its tree is reset to the TV country view for when it is
		' shown again.
		DisplayChannels("country", "tv")
	End Sub
	Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
		UpdateForm.Show()
	End Sub
	Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
		Process.Start(rebrandsite & "/live_sports.php")
	End Sub
	Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		Timer2.Stop()
		Me.Enabled = False
		' An empty URL stops the current stream before the message box appears.
		AxWindowsMediaPlayer1.URL = ""

		MsgBox("Your 15 mins trial has ended, You can re-run the program for another 15 mins or" & vbCrLf & _
				"Activate the program by re-running the program and entering a validserial number when prompted.")
		' Mono ignores Close on a disabled form.
		Me.Enabled = True
		Me.Close()
	End Sub
	Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
		' Closing a visible instance first means each click shows a newly opened extras window.
		If ExtrasForm.Visible Then
			ExtrasForm.Close()
		End If
		ExtrasForm.Text = "Extras"
		ExtrasForm.Show()
	End Sub
	Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
		Dim addr As String
		' Group nodes carry no Tag, so addr is Nothing, and Nothing <> "" is False in VB; clicking
		' a group header plays nothing.
		addr = TreeView1.SelectedNode.Tag
		Tag = addr
		If addr <> "" Then
			AxWindowsMediaPlayer1.Visible = True
			AxWindowsMediaPlayer1.URL = addr
		End If
	End Sub
	Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub AddSelectedTrackToFavesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSelectedTrackToFavesToolStripMenuItem.Click
		Try
			' Names of one character or fewer are ignored.
			If TreeView1.SelectedNode.Text.Length > 1 Then
				Dim RegKey As Microsoft.Win32.RegistryKey
				RegKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\" & appname & "\Faves\", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
				' GetValue falls back to "" for a missing name, so a new channel or one whose URL
				' changed is written, while an identical entry is skipped. A group node has no
				' Tag, so ToString throws and the catch message appears.
				If RegKey.GetValue(TreeView1.SelectedNode.Text, "") <> TreeView1.SelectedNode.Tag.ToString Then
					RegKey.SetValue(TreeView1.SelectedNode.Text, TreeView1.SelectedNode.Tag.ToString)
					' A successful write switches the tree to the favourites view.
					TreeView1.Nodes.Clear()
					TreeView1.Refresh()
					showfaves()
				End If
				RegKey.Close()
			End If
		Catch ex As Exception
			MsgBox("You must select a channel before you can" & vbCrLf & "add it to faves")
		End Try
	End Sub
	Private Sub RemoveSelectedFromFavesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSelectedFromFavesToolStripMenuItem.Click
		Try
			If TreeView1.SelectedNode.Text.Length > 1 Then
				Dim RegKey As Microsoft.Win32.RegistryKey
				RegKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\" & appname & "\Faves\", True)
				' DeleteValue throws for a name not stored, and OpenSubKey returns Nothing when no
				' faves key exists; both cases end in the catch message.
				RegKey.DeleteValue(TreeView1.SelectedNode.Text)
				TreeView1.Nodes.Clear()
				TreeView1.Refresh()
				showfaves()
				RegKey.Close()
				RegKey = Nothing
			End If
		Catch ex As Exception
			MsgBox("You must select a faves channel before you can" & vbCrLf & "delete it from faves")
		End Try
	End Sub
	Private Sub ViewTheFavesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTheFavesToolStripMenuItem.Click
		showfaves()
	End Sub
	Public Sub showfaves()
		Try
			Dim RegKey As Microsoft.Win32.RegistryKey
			RegKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\" & appname & "\Faves\")
			' With no faves key, RegKey is Nothing and this throws, which the catch reports as an
			' empty favourites list.
			Dim faves() As String = RegKey.GetValueNames
			TreeView1.Nodes.Clear()
			TreeView1.Refresh()
			For k As Integer = 0 To faves.Length - 1
				' Each value name becomes a top-level node with its URL as Tag, so a fave plays
				' through TreeView1_AfterSelect like any channel.
				TreeView1.Nodes.Add(faves(k)).Tag = RegKey.GetValue(faves(k))
				' Lets the window repaint while a long list fills.
				Application.DoEvents()
			Next
			RegKey.Close()
		Catch ex As Exception
			MsgBox("You must add some channels to the faves" & vbCrLf & "before you can view them")
		End Try
	End Sub
	Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Process.Start(e.Link.LinkData)
	End Sub
	Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
		Process.Start(rebrandsite)
	End Sub
	Private Sub ByCountryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCountryToolStripMenuItem.Click
		DisplayChannels("country", "tv")
	End Sub
	Private Sub ByCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCategoryToolStripMenuItem.Click
		DisplayChannels("category", "tv")
	End Sub
	Private Sub ByCountryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCountryToolStripMenuItem1.Click
		DisplayChannels("country", "radio")
	End Sub
	Public Sub DisplayChannels(ByVal by As String, ByVal type As String)
		Try
			' One top-level node for each value of the attribute named by "by", each channel under it.
			Dim channels As XDocument = XDocument.Load("http://" & rebrandsite & "/" & type & ".xml")
			TreeView1.Nodes.Clear()
			For Each channel As XElement In channels.Root.Elements("channel")
				' A channel without this attribute makes Attribute return Nothing, so .Value
				' throws and the rest of the list is abandoned for the error box.
				Dim group As String = channel.Attribute(by).Value
				' The group text is also the node key, so channels sharing a value share one
				' parent.
				If Not TreeView1.Nodes.ContainsKey(group) Then
					TreeView1.Nodes.Add(group, group)
				End If
				' The name attribute becomes the node text, and the url attribute goes into Tag
				' for playback.
				TreeView1.Nodes(group).Nodes.Add(channel.@name).Tag = channel.@url
			Next
		Catch ex As Exception
			MsgBox("Error: " & ex.Message & vbCr)
		End Try
	End Sub
End Class
