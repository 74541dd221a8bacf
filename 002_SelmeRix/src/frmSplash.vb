Option Strict Off
Option Explicit On 
''' <summary>
''' Shown while the program starts. ShowInfo writes each start-up step into lblInfo, and top_Load
''' hides the window.
''' </summary>
Public Class frmSplash
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	''' <summary>
	''' ShowInfo calls Refresh while start-up keeps the UI thread busy. Under Mono, Refresh alone
	''' does not map or paint the window and its labels then, so the pending messages are handled
	''' here too.
	''' </summary>
	Public Overrides Sub Refresh()
		MyBase.Refresh()
		Application.DoEvents()
	End Sub
End Class
