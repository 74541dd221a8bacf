Partial Class top
    Inherits System.Windows.Forms.Form

#Region " Visual Basic フォーム デザイナ。で作成されたコード "

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Visual Basic フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picUpdateDisbled As System.Windows.Forms.PictureBox
    Friend WithEvents picUpdate As System.Windows.Forms.PictureBox
    Friend WithEvents lblUpdate As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblOffline As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(top))
        Me.picUpdateDisbled = New System.Windows.Forms.PictureBox()
        Me.picUpdate = New System.Windows.Forms.PictureBox()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblOffline = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'picUpdateDisbled
        '
        Me.picUpdateDisbled.Enabled = False
        Me.picUpdateDisbled.Image = CType(resources.GetObject("picUpdateDisbled.Image"), System.Drawing.Image)
        Me.picUpdateDisbled.Location = New System.Drawing.Point(64, 360)
        Me.picUpdateDisbled.Name = "picUpdateDisbled"
        Me.picUpdateDisbled.Size = New System.Drawing.Size(72, 56)
        Me.picUpdateDisbled.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picUpdateDisbled.TabIndex = 23
        Me.picUpdateDisbled.TabStop = False
        '
        'picUpdate
        '
        Me.picUpdate.Enabled = False
        Me.picUpdate.Image = CType(resources.GetObject("picUpdate.Image"), System.Drawing.Image)
        Me.picUpdate.Location = New System.Drawing.Point(64, 360)
        Me.picUpdate.Name = "picUpdate"
        Me.picUpdate.Size = New System.Drawing.Size(72, 56)
        Me.picUpdate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picUpdate.TabIndex = 22
        Me.picUpdate.TabStop = False
        Me.picUpdate.Visible = False
        '
        'lblUpdate
        '
        Me.lblUpdate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUpdate.ForeColor = System.Drawing.Color.Silver
        Me.lblUpdate.Location = New System.Drawing.Point(24, 432)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(168, 24)
        Me.lblUpdate.TabIndex = 21
        Me.lblUpdate.Text = "システムの更新を行います。"
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Khaki
        Me.Button1.Location = New System.Drawing.Point(96, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 40)
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "管理者ログイン"
        '
        'lblOffline
        '
        Me.lblOffline.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOffline.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblOffline.Location = New System.Drawing.Point(456, 24)
        Me.lblOffline.Name = "lblOffline"
        Me.lblOffline.Size = New System.Drawing.Size(88, 16)
        Me.lblOffline.TabIndex = 26
        Me.lblOffline.Text = "オフライン実行中"
        Me.lblOffline.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.NavajoWhite
        Me.Button2.Location = New System.Drawing.Point(96, 88)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(128, 40)
        Me.Button2.TabIndex = 28
        Me.Button2.Text = "QRタイムカード"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LavenderBlush
        Me.Button3.Location = New System.Drawing.Point(96, 200)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(128, 40)
        Me.Button3.TabIndex = 29
        Me.Button3.Text = "新規会社登録"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(288, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 48)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "本部で既に登録をしている場合は、各設置部署の管理者ログインIDとパスワードをもらって「管理者ログイン」から従業員登録" & _
            "などを行ってください。"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(288, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(272, 32)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "全く初めて使用する場合は「新規会社登録」で本部の登録から行ってください。"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Button4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(472, 408)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(96, 48)
        Me.Button4.TabIndex = 32
        Me.Button4.Text = "　　終了"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.NavajoWhite
        Me.Button5.Location = New System.Drawing.Point(256, 88)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(128, 40)
        Me.Button5.TabIndex = 33
        Me.Button5.Text = "WEBタイムカード"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(32, 24)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 16)
        Me.LinkLabel1.TabIndex = 34
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "オンライン説明書"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.LavenderBlush
        Me.Button6.Location = New System.Drawing.Point(96, 256)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(128, 40)
        Me.Button6.TabIndex = 35
        Me.Button6.Text = "基本設定"
        '
        'top
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(592, 470)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblOffline)
        Me.Controls.Add(Me.picUpdateDisbled)
        Me.Controls.Add(Me.picUpdate)
        Me.Controls.Add(Me.lblUpdate)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "top"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BS勤務OnLine"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
