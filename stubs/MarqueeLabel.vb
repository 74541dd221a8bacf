' Stand-in for the MarqueeLabel .NET control: a caption that scrolls across the label.
Namespace MarqueeLabel

    Public Class Label
        Inherits UserControl

        Private WithEvents tmrScroll As New System.Windows.Forms.Timer
        Private intPos As Integer = 0
        Private strCaption As String = ""

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Property Caption As String
            Get
                Return strCaption
            End Get
            Set(ByVal value As String)
                strCaption = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Pixels the caption moves each step.</summary>
        Public Property Distance As Integer

        ''' <summary>Milliseconds between steps.</summary>
        Public Property Speed As Integer
            Get
                Return tmrScroll.Interval
            End Get
            Set(ByVal value As Integer)
                tmrScroll.Interval = value
            End Set
        End Property

        Public Property EnableMarquee As Boolean
            Get
                Return tmrScroll.Enabled
            End Get
            Set(ByVal value As Boolean)
                tmrScroll.Enabled = value
            End Set
        End Property

        ''' <summary>Kept for the designer; the caption always scrolls horizontally.</summary>
        Public Property Orientation As System.Windows.Forms.Orientation

        Public Property TextFont As Font

        Private Sub tmrScroll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrScroll.Tick
            intPos -= Distance
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim fnt As Font = If(TextFont, Font)
            Dim sz As SizeF = e.Graphics.MeasureString(strCaption, fnt)
            ' Once the caption has left on the left it comes back in from the right edge.
            If intPos < -sz.Width Then intPos = ClientSize.Width
            Using br As New SolidBrush(ForeColor)
                e.Graphics.DrawString(strCaption, fnt, br, intPos, (ClientSize.Height - sz.Height) / 2)
            End Using
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then tmrScroll.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
