Option Strict Off
Option Explicit On 
''' <summary>
''' Administrator login with the login ID and password handed out per site. OK stores both
''' encrypted in mstLoginID and mstLoginPass, closes, and opens frmMaster (LoginPat 0) or frmWEBTC
''' (LoginPat 1). Cancel stores nothing.
''' </summary>
Public Class mstQR
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		' Both fields are required; the dialog stays open otherwise.
		If TextBox1.Text = "" Or TextBox2.Text = "" Then
			MessageBox.Show(pbl_clsErr.MessageAuthorizationFailed, _
			                pbl_clsErr.MessageError, _
			                MessageBoxButtons.OK, _
			                MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		' Encrypted as frmMain encrypts LoginID and LoginPass for the web service.
		mstLoginID = clsEncode.EncryptString(Trim(TextBox1.Text), clsEncode.MakeKeypt())
		mstLoginPass = clsEncode.EncryptString(Trim(TextBox2.Text), clsEncode.MakeKeypt())
		Me.Close()

		' frmMaster and frmWEBTC build their addresses from mstLoginID and mstLoginPass, so they
		' are created after both are set.
		If LoginPat = 0 Then
			Dim fMaster As New frmMaster
			fMaster.ShowDialog()
		Else
			Dim fWEBTC As New frmWEBTC
			fWEBTC.Show()
		End If
	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		Me.Close()
	End Sub
End Class
