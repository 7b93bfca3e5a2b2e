' Stand-in for the SevenSegments control library's SevenSegmentArray, which no registry serves:
' a control that shows its Value (text) lit in ColorLight on a dark background.
Namespace SevenSegments
    Public Class SevenSegmentArray
        Inherits System.Windows.Forms.Control

        Private _value As String = ""
        Private _colorLight As System.Drawing.Color = System.Drawing.Color.Red

        Public Sub New()
            BackColor = System.Drawing.Color.Black
            DoubleBuffered = True
        End Sub

        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal v As String)
                _value = v
                Invalidate()
            End Set
        End Property

        Public Property ColorLight() As System.Drawing.Color
            Get
                Return _colorLight
            End Get
            Set(ByVal v As System.Drawing.Color)
                _colorLight = v
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            ' Digits are drawn as right-aligned, vertically centred monospace text at 60% of the
            ' control height, whereas a seven-segment display draws segment shapes.
            Using digits As New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, Math.Max(1, Height * 0.6F), System.Drawing.GraphicsUnit.Pixel), light As New System.Drawing.SolidBrush(_colorLight)
                Dim layout As New System.Drawing.StringFormat With {.Alignment = System.Drawing.StringAlignment.Far, .LineAlignment = System.Drawing.StringAlignment.Center}
                e.Graphics.DrawString(_value, digits, light, ClientRectangle, layout)
            End Using
        End Sub
    End Class
End Namespace
