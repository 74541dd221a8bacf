Option Strict Off
Option Explicit On 
''' <summary>
''' Lists the downloaded members by name. OK marks the checked ones in QRSuru; cancel or closing
''' the dialog sets PriProc to -1.
''' </summary>
Public Class priSelect2
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
	End Sub

	Private Sub priSelect2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		' Item i is member i, so the check state maps straight onto QRSuru(i).
		For i = 0 To QRSuu - 1
			CheckedListBox1.Items.Add(clsEncode.DecryptString(QRName(i), "DECRYPTION_KEY_PLACEHOLDER"))
		Next
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim i As Short
		' Same size as the ReDim of case 0 (QRSuu + 1); the spare last flag stays False.
		ReDim QRSuru(QRSuu)
		For i = 0 To QRSuu - 1
			QRSuru(i) = CheckedListBox1.GetItemChecked(i)
		Next
	End Sub
	
	Private Sub priSelect2_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		' Button1 closes with OK; Button2, Esc and the close box close with Cancel.
		If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
			PriProc = -1
		End If
	End Sub
End Class
