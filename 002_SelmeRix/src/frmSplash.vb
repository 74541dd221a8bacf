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
End Class
