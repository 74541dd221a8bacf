Option Strict Off
Option Explicit On 
''' <summary>
''' Chooses what to do with the downloaded members and stores it in PriProc: 0 print every card,
''' 1 print the chosen cards, 2 mail the chosen members, -1 (cancel or closing) nothing.
''' </summary>
Public Class priSelect
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub priSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Stays -1 when the dialog is closed without a choice (Button4 is the CancelButton).
		PriProc = -1
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		PriProc = 0
		Me.Close()
	End Sub
	
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		PriProc = 1
		Me.Close()
	End Sub
	
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		PriProc = 2
		Me.Close()
	End Sub
End Class
