Option Strict Off
Option Explicit On 
''' <summary>
''' Basic settings: the setup.ini values that LoadIniFile reads, edited here and stored with
''' SaveIniFile. When a number field does not hold a whole number, a message is shown and nothing
''' is changed or stored.
''' </summary>
Public Class frmSetup
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		TextBox1.Text = pbl_strgnrSystemName
		TextBox2.Text = MotoMise.ToString
		TextBox3.Text = pbl_CardX.ToString
		TextBox4.Text = pbl_CardY.ToString
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim intMotoMise As Int32
		Dim shtCardX As Short
		Dim shtCardY As Short

		' The ranges are those of the fields the values go into.
		If Not Int32.TryParse(TextBox2.Text, intMotoMise) _
		   OrElse Not Short.TryParse(TextBox3.Text, shtCardX) _
		   OrElse Not Short.TryParse(TextBox4.Text, shtCardY) Then
			MessageBox.Show("店舗ID・カード位置には整数を入力してください。", _
			                pbl_clsErr.MessageError, _
			                MessageBoxButtons.OK, _
			                MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		pbl_strgnrSystemName = TextBox1.Text
		MotoMise = intMotoMise
		pbl_CardX = shtCardX
		pbl_CardY = shtCardY
		SaveIniFile()
		Me.Close()
	End Sub
End Class
