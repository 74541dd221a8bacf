Imports SelmeRix

Public Class PrintTests

    <Fact>
    Public Sub Explore()
        OnUi(Sub()
                 LoadIniFile()
                 mstLoginID = clsEncode.EncryptString("admin", clsEncode.MakeKeypt())
                 mstLoginPass = clsEncode.EncryptString("admin123", clsEncode.MakeKeypt())
                 Dim frm As New frmMaster
                 frm.Show()
                 Console.WriteLine("loc " & frm.AxWebBrowser1.LocationURL & " MotoMise " & MotoMise)
                 frm.AxWebBrowser1.Navigate("http://service.example/HakkouOK.aspx?fnm=5")
                 Console.WriteLine("b4 " & frm.Button4.Visible)
                 Dialogs("priSelect") = Sub(f) Click(f, "Button1")
                 Dialogs("frmPriPlace") = Sub(f) Click(f, "Button3")
                 Dialogs("DialogForm") = Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                 Click(frm, "Button4")
                 Console.WriteLine(String.Join(" | ", Opened))
                 Console.WriteLine(String.Join(" | ", Messages))
                 Console.WriteLine(Now.ToString("HH:mm:ss.fff"))
             End Sub)
    End Sub

End Class
