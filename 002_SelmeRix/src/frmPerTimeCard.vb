Option Strict Off
Option Explicit On 
''' <summary>
''' Time card of the staff member whose id the punch page gave in TcStfID, shown by frmMain's
''' タイムカード button.
''' </summary>
Public Class frmPerTimeCard
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub frmPerTimeCard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AxWebBrowser1.Navigate(tcHPAdress & "?id=" & TcStfID)
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Me.Close()
	End Sub
End Class
