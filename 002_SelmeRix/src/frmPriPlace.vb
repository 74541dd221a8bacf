Option Strict Off
Option Explicit On 
''' <summary>
''' Chooses the slot of the card sheet where printing starts and stores it in PrintPlace (0 to 9).
''' The buttons sit as pd_PrintPage prints: two columns by five rows, even slots on the left.
''' </summary>
Public Class frmPriPlace
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub frmPriPlace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Closing the dialog without a choice starts at the top-left slot.
		PrintPlace = 0
	End Sub
	
	Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click
		' Each button's Tag holds its slot number.
		PrintPlace = CShort(sender.Tag)
		Me.Close()
	End Sub
End Class
