<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class YT_Video
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
		Me.SuspendLayout()
		'
		'WebBrowser1
		'
		Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
		Me.WebBrowser1.Name = "WebBrowser1"
		Me.WebBrowser1.TabIndex = 0
		'
		'YT_Video
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(640, 480)
		Me.Controls.Add(Me.WebBrowser1)
		Me.Name = "YT_Video"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Videos/Trailers"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
End Class
