' Stand-in for the CircularProgressBar and WinFormAnimation packages: a ProgressBar that paints itself as a
' ring (outer circle, progress arc from StartAngle, inner disc) with Text in the middle and optional
' superscript/subscript texts, with the properties the designers in src/ set.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace WinFormAnimation
    Public Enum KnownAnimationFunctions
        Liner
        CubicEaseInOut
    End Enum
End Namespace

Namespace CircularProgressBar
    Public Class CircularProgressBar
        Inherits ProgressBar

        ''' <summary>
        ''' Stored but not used: a new Value repaints at once, whereas the package animates the arc
        ''' toward it with this function and speed.
        ''' </summary>
        Public Property AnimationFunction As WinFormAnimation.KnownAnimationFunctions = WinFormAnimation.KnownAnimationFunctions.Liner
        Public Property AnimationSpeed As Integer = 500
        Public Property InnerColor As Color = Color.FromArgb(224, 224, 224)
        Public Property InnerMargin As Integer = 2
        ''' <summary>
        ''' InnerWidth and OuterWidth are never read by OnPaint here. The ring's sizes come only
        ''' from the margins and ProgressWidth, whereas the package draws with them.
        ''' </summary>
        Public Property InnerWidth As Integer = -1
        Public Property OuterColor As Color = Color.Gray
        Public Property OuterMargin As Integer = -25
        Public Property OuterWidth As Integer = 26
        Public Property ProgressColor As Color
            Get
                Return _progressColor
            End Get
            Set(value As Color)
                _progressColor = value : Invalidate()
            End Set
        End Property
        Private _progressColor As Color = Color.FromArgb(255, 128, 0)
        Public Property ProgressWidth As Integer = 25
        Public Property SecondaryFont As Font = New Font("Microsoft Sans Serif", 36.0F)
        Public Property StartAngle As Integer = 270
        Public Property SubscriptColor As Color = Color.FromArgb(166, 166, 166)
        Public Property SubscriptMargin As Padding
        Public Property SubscriptText As String = ""
        Public Property SuperscriptColor As Color = Color.FromArgb(166, 166, 166)
        Public Property SuperscriptMargin As Padding
        Public Property SuperscriptText As String = ""
        Public Property TextMargin As Padding

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(v As Integer)
                MyBase.Value = v : Invalidate()
            End Set
        End Property

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(v As String)
                MyBase.Text = v : Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            If BackColor.A = 255 Then g.Clear(BackColor) Else If Parent IsNot Nothing Then g.Clear(Parent.BackColor)
            ' The ring fits the smaller side; margins and widths as the designer set them (negative margins grow inwards).
            Dim side = Math.Min(Width, Height) - 2
            Dim box As New RectangleF((Width - side) / 2.0F, (Height - side) / 2.0F, side, side)
            Dim outer = RectangleF.Inflate(box, -Math.Max(0, OuterMargin), -Math.Max(0, OuterMargin))
            Using b As New SolidBrush(OuterColor)
                g.FillEllipse(b, outer)
            End Using
            Dim pw = Math.Max(1, Math.Min(ProgressWidth, CInt(outer.Width / 2)))
            Dim arc = RectangleF.Inflate(outer, -pw / 2.0F, -pw / 2.0F)
            Dim range = Math.Max(1, Maximum - Minimum)
            Dim sweep = 360.0F * (MyBase.Value - Minimum) / range
            If sweep > 0 Then
                Using p As New Pen(ProgressColor, pw)
                    g.DrawArc(p, arc, StartAngle, sweep)
                End Using
            End If
            Dim inner = RectangleF.Inflate(outer, -(pw + InnerMargin), -(pw + InnerMargin))
            If inner.Width > 0 Then
                Using b As New SolidBrush(InnerColor)
                    g.FillEllipse(b, inner)
                End Using
            End If
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                Dim textBox = New RectangleF(box.X + TextMargin.Left, box.Y + TextMargin.Top, box.Width - TextMargin.Horizontal, box.Height - TextMargin.Vertical)
                Using b As New SolidBrush(ForeColor)
                    g.DrawString(Text, Font, b, textBox, sf)
                End Using
                DrawSide(g, SuperscriptText, SuperscriptColor, SuperscriptMargin, box, -1)
                DrawSide(g, SubscriptText, SubscriptColor, SubscriptMargin, box, 1)
            End Using
        End Sub

        Private Sub DrawSide(g As Graphics, s As String, c As Color, m As Padding, box As RectangleF, dir As Integer)
            If String.IsNullOrEmpty(s) Then Return
            Using f As New Font(SecondaryFont.FontFamily, SecondaryFont.Size / 2), b As New SolidBrush(c)
                Dim size = g.MeasureString(s, f)
                Dim x = box.X + box.Width * 0.72F + m.Left
                Dim y = box.Y + box.Height / 2 + dir * box.Height * 0.12F - size.Height / 2 + m.Top
                g.DrawString(s, f, b, x, y)
            End Using
        End Sub
    End Class
End Namespace
