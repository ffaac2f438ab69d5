'------------------------------------------------------------------------------
' The start: My.Application makes Form1 the main form.
'------------------------------------------------------------------------------
Namespace My
	Partial Friend Class MyApplication

		<Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
		Public Sub New()
			MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
			Me.IsSingleInstance = False
			Me.EnableVisualStyles = True
			Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
		End Sub

		<Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
		Protected Overrides Sub OnCreateMainForm()
			Me.MainForm = Global.prirador.Form1
			' A first argument names the site ("just the domain"); Form1_Load copies wsite into rebrandsite.
			If Me.CommandLineArgs.Count > 0 Then
				Global.prirador.Form1.wsite = Me.CommandLineArgs(0)
			End If
		End Sub
	End Class
End Namespace
