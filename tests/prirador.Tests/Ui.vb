' Helpers: the stub site served on a port of the tests' own, Form1's default instance pointed at it, and the
' modal boxes that the program opens closed and recorded.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
	Public Const Site As String = "localhost:8079"
	Public Const Down As String = "localhost:1"
	Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../../../stubs/site"))
	Private Server As Net.HttpListener

	' No window left from a test before, and the stub site up.
	Public Sub Fresh()
		For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
			open.Dispose()
		Next
		prirador.My.MyProject.Forms.Form1 = Nothing
		If Server Is Nothing Then
			Server = New Net.HttpListener
			Server.Prefixes.Add("http://" & Site & "/")
			Server.Start()
			Call New Threading.Thread(AddressOf Serve) With {.IsBackground = True}.Start()
		End If
	End Sub

	' Form1 as the program makes it (not loaded), pointed at the stub site.
	Public Function Form1() As prirador.Form1
		Fresh()
		Dim f As prirador.Form1 = prirador.My.MyProject.Forms.Form1
		f.wsite = Site
		f.rebrandsite = Site
		Return f
	End Function

	' The stub site's files as they are, as the README's python3 -m http.server serves them.
	Private Sub Serve()
		Do
			Dim asked As Net.HttpListenerContext = Server.GetContext()
			Dim file As String = Path.Combine(Root, asked.Request.Url.AbsolutePath.TrimStart("/"c))
			If IO.File.Exists(file) Then
				Dim body As Byte() = IO.File.ReadAllBytes(file)
				asked.Response.OutputStream.Write(body, 0, body.Length)
			ElseIf asked.Request.Url.AbsolutePath <> "/" Then
				asked.Response.StatusCode = 404
			End If
			asked.Response.Close()
		Loop
	End Sub

	' Pumps this thread's messages until done is true, for ten seconds at most.
	Public Sub Pump(ByVal done As Func(Of Boolean))
		Dim timeout As Date = Now.AddSeconds(10)
		Do Until done() OrElse Now > timeout
			Application.DoEvents()
			Threading.Thread.Sleep(20)
		Loop
	End Sub

	' Runs action while a timer on this thread closes each modal box that opens, and returns what each said.
	' When no box is open, it runs whenIdle once.
	Public Function Answer(ByVal action As Action, Optional ByVal whenIdle As Action = Nothing) As List(Of String)
		Dim said As New List(Of String)
		Using timer As New Timer With {.Interval = 100}
			AddHandler timer.Tick, Sub()
									   Dim boxes As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(box) box.Modal).ToList
									   For Each box As Form In boxes
										   Dim text = box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
										   said.Add(If(text Is Nothing, box.Controls.OfType(Of Label).First.Text, text.GetValue(box)))
										   box.Close()
									   Next
									   If boxes.Count = 0 AndAlso whenIdle IsNot Nothing Then
										   Dim idle As Action = whenIdle
										   whenIdle = Nothing
										   idle()
									   End If
								   End Sub
			timer.Start()
			action()
		End Using
		Return said
	End Function
End Module
