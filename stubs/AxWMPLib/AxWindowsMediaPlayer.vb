' Stand-in for Windows Media Player's ActiveX control, which is a renderer and is not rebuilt here.
' A plain control with only what Form1 uses: it plays nothing, it shows the URL that it was given,
' and it shows nothing for "".
Public Class AxWindowsMediaPlayer
	Inherits System.Windows.Forms.Label
	Implements System.ComponentModel.ISupportInitialize

	Public Property OcxState As System.Windows.Forms.AxHost.State

	Public Property URL As String
		Get
			Return Text
		End Get
		Set(ByVal value As String)
			Text = value
		End Set
	End Property

	Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
	End Sub

	Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
	End Sub
End Class
