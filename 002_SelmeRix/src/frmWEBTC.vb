Option Strict Off
Option Explicit On 
''' <summary>
''' Web time card of the logged-in site, opened from top or from mstQR once mstLoginID and
''' mstLoginPass are set.
''' </summary>
Public Class frmWEBTC
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub frmWEBTC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AxWebBrowser1.Navigate(HPTcSta & "?id=" & mstLoginID & "&pass=" & mstLoginPass)
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Me.Close()
	End Sub
End Class
