''' <summary>
''' A borderless-looking popup that the caller fills through its properties before showing it. Load
''' copies the title, description and colour into the labels, places the form at iTop and iLeft,
''' clips the window to a rounded outline with a small tail at the lower left, and keeps it on top.
''' A click on the form or on any child control closes it. The properties are read only in Load, so
''' changes made after the form is shown have no effect.
''' </summary>
Public Class frmInfo
    Inherits System.Windows.Forms.Form
	Dim hRgn1 As Integer
	Dim hRgn2 As Integer
	Private m_sTitle As String = ""
	Private m_sDescription As String = ""
	Private m_iTop As Integer = 0
	Private m_iLeft As Integer = 0
	''' <summary>
	''' If this is never set, it keeps the default Color value, and that value is what Load assigns
	''' to the description label.
	''' </summary>
	Private m_cDescriptionColor As System.Drawing.Color

	Public Property sTitle() As String
		Get
			Return (m_sTitle)
		End Get
		Set(ByVal value As String)
			m_sTitle = value
		End Set
	End Property
	Public Property sDescription() As String
		Get
			Return (m_sDescription)
		End Get
		Set(ByVal value As String)
			m_sDescription = value
		End Set
	End Property
	Public Property iTop() As Integer
		Get
			Return (m_iTop)
		End Get
		Set(ByVal value As Integer)
			m_iTop = value
		End Set
	End Property
	Public Property iLeft() As Integer
		Get
			Return (m_iLeft)
		End Get
		Set(ByVal value As Integer)
			m_iLeft = value
		End Set
	End Property
	Public Property cDescriptionColor() As System.Drawing.Color
		Get
			Return (m_cDescriptionColor)
		End Get
		Set(ByVal value As System.Drawing.Color)
			m_cDescriptionColor = value
		End Set
	End Property

	Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim Crl As Control
		For Each Crl In Me.Controls
			' Child controls do not pass their clicks up to the form, so each one is wired to
			' frmInfo_Click as well.
			AddHandler Crl.Click, AddressOf frmInfo_Click
		Next
		Me.lblTitle.Text = m_sTitle
		Me.lblDescription.Text = m_sDescription
		Me.lblDescription.ForeColor = m_cDescriptionColor

		Dim TaskbarHandle As Integer = FindWindowEx(0, 0, "Shell_TrayWnd", vbNullString)
		Dim StartButtonHandle As Integer = FindWindowEx(TaskbarHandle, 0, "Button", vbNullString)
		Dim StartButtonRectangle As RECT
		GetWindowRect(StartButtonHandle, StartButtonRectangle)
		Me.Top = m_iTop
		Me.Left = m_iLeft

		'角を丸くする
		Dim myPath As New System.Drawing.Drawing2D.GraphicsPath
		' The body ends 20 px above the bottom edge. For a 200x100 form, the lower arcs sit at
		' y=60–80, and the tail runs from (40,80) to the tip at (20,100) and back up to (20,80).
		myPath.StartFigure()
		'左上の角丸部分
		myPath.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
		'右上の角丸部分
		myPath.AddArc(New Rectangle(Me.Width - 20, 0, 20, 20), -90, 90)
		'右下の角丸部分
		myPath.AddArc(New Rectangle(Me.Width - 20, Me.Height - 20 - 20, 20, 20), 0, 90)
		myPath.AddLine(40, Me.Height - 20, 20, Me.Height)
		myPath.AddLine(20, Me.Height, 20, Me.Height - 20)
		'左下の角丸部分
		myPath.AddArc(New Rectangle(0, Me.Height - 20 - 20, 20, 20), 90, 90)
		myPath.CloseFigure()
		'フォームの輪郭を変更する
		Dim Reg As New System.Drawing.Region(myPath)
		' The region clips both painting and mouse input, so clicks outside the outline never
		' reach the form.
		Me.Region = Reg
		'使用したリソースを解放する
		myPath.Dispose()

		'ウィンドウを一番手前にする
		TopMost = True

	End Sub

	Private Sub frmInfo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim Crl As Control
		For Each Crl In Me.Controls
			' This detaches exactly the handlers that Load attached, one per control.
			RemoveHandler Crl.Click, AddressOf frmInfo_Click
		Next
	End Sub
	Private Sub frmInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
		Me.Close()
	End Sub

End Class
