' Shows the current time as HH:mm and offers five buttons, each of which writes a fixed code into
' the shared Daksel value and closes the form. The caller learns which button was pressed by
' reading Daksel after the form closes.
Option Strict Off
Option Explicit On 
Public Class frmDakSelect
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

    Private Sub frmDakSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The time is read once, when the form loads, and is not refreshed while the form stays
        ' open.
        Me.Label1.Text = Now.ToString("HH:mm")
    End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Daksel = 0
		Me.Close()
	End Sub
	
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		Daksel = 1
		Me.Close()
	End Sub
	
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		Daksel = 2
		Me.Close()
	End Sub
	
	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
		Daksel = 3
		Me.Close()
	End Sub
	
	Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
		' Button5 writes 99, which sets it apart from the four consecutive codes 0 to 3.
		Daksel = 99
		Me.Close()
	End Sub
End Class
