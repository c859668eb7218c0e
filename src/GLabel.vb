Imports System.Drawing.Drawing2D

''' <summary>
''' A label whose text is filled with a gradient, with an optional shadow, underline and rounded
''' frame. Form1 uses it for its title, captions and the Write and Restore buttons.
''' </summary>
Public Class GLabel
    Inherits Label

    ''' <summary>Which corners of the frame are rounded.</summary>
    Public Enum EdgeConfig
        ''' <summary>
        ''' OnPaint rounds the frame only when EdgeConfiguration is All; with any other value the
        ''' radius is 0 and a plain rectangle is drawn.
        ''' </summary>
        All
    End Enum

    Public Property CornerRadius As Single = 1.0!
    Public Property EdgeConfiguration As EdgeConfig = EdgeConfig.All
    Public Property LinearGradientMode As LinearGradientMode = LinearGradientMode.Horizontal
    ''' <summary>
    ''' Colors and Positions are copied into the brush's InterpolationColors, so they must be the
    ''' same length, with positions running from 0 at the first colour to 1 at the last; the default
    ''' gives a plain black fill.
    ''' </summary>
    Public Property Gradient As New GradientColorBlend With {.Colors = {Color.Black, Color.Black}, .Positions = {0.0!, 1.0!}}
    Public Property ShadowOffset As Integer
    Public Property ShadowColor As Color = Color.Gray
    Public Property ShadowVisible As Boolean
    Public Property RoundedCorners As Integer
    Public Property BorderStartStretch As Boolean
    Public Property BorderLineNoGradientColor As Color = Color.White
    Public Property Underline As Color = Color.Empty

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim graphics As Graphics = e.Graphics
        graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim size As SizeF = graphics.MeasureString(Text, Font)
        Dim x As Single = 0
        Dim y As Single = 0
        ' The TextAlign masks pick out the right column (&H444), the centre column (&H222), the
        ' bottom row (&H700) and the middle row (&H70); left and top keep 0. For example,
        ' MiddleCenter in a label 200 wide with text 120 wide gives x = 40.
        If (TextAlign And &H444) <> 0 Then x = Width - size.Width
        If (TextAlign And &H222) <> 0 Then x = (Width - size.Width) / 2
        If (TextAlign And &H700) <> 0 Then y = Height - size.Height
        If (TextAlign And &H70) <> 0 Then y = (Height - size.Height) / 2

        If ShadowVisible Then
            Using shadow As New SolidBrush(ShadowColor)
                graphics.DrawString(Text, Font, shadow, x + ShadowOffset, y + ShadowOffset)
            End Using
        End If
        ' The brush spans the whole client area, so the gradient is laid across the control rather
        ' than across the text's own box; the two Black colours are replaced by the blend on the
        ' next line.
        Using brush As New LinearGradientBrush(ClientRectangle, Color.Black, Color.Black, LinearGradientMode)
            brush.InterpolationColors = New ColorBlend With {.Colors = Gradient.Colors, .Positions = Gradient.Positions}
            graphics.DrawString(Text, Font, brush, x, y)
        End Using
        If Underline <> Color.Empty Then
            Using pen As New Pen(Underline)
                graphics.DrawLine(pen, x, y + size.Height, x + size.Width, y + size.Height)
            End Using
        End If

        If BorderStartStretch Then
            ' The radius is capped so that two arcs fit across the shorter side: in a 200 by 50
            ' label with RoundedCorners 30 it becomes Min(30, 24) = 24.
            Dim radius As Integer = If(EdgeConfiguration = EdgeConfig.All, Math.Min(RoundedCorners, Math.Min(Width, Height) \ 2 - 1), 0)
            ' Taking one pixel less each way keeps the right and bottom strokes inside the client
            ' area.
            Dim frame As New Rectangle(0, 0, Width - 1, Height - 1)
            ' CornerRadius is used here as the pen's width, not as a corner size.
            Using path As New GraphicsPath(), pen As New Pen(BorderLineNoGradientColor, CornerRadius)
                If radius > 0 Then
                    path.AddArc(frame.Left, frame.Top, 2 * radius, 2 * radius, 180, 90)
                    path.AddArc(frame.Right - 2 * radius, frame.Top, 2 * radius, 2 * radius, 270, 90)
                    path.AddArc(frame.Right - 2 * radius, frame.Bottom - 2 * radius, 2 * radius, 2 * radius, 0, 90)
                    path.AddArc(frame.Left, frame.Bottom - 2 * radius, 2 * radius, 2 * radius, 90, 90)
                    path.CloseFigure()
                Else
                    path.AddRectangle(frame)
                End If
                graphics.DrawPath(pen, path)
            End Using
        End If
    End Sub

End Class
