Imports System.Drawing.Drawing2D

''' <summary>
''' Scales pictures for the previews and for the sizes stored in ImageRes.dll.mui.
''' </summary>
Public Class Resizer

    ''' <summary>
    ''' With keepProportions False the result is exactly width by height; with True the picture
    ''' keeps its proportions within width by height.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal image As Image, ByVal width As Integer, ByVal height As Integer, ByVal keepProportions As Boolean) As Image
        If keepProportions Then
            Dim scale As Double = Math.Min(width / image.Width, height / image.Height)
            width = Math.Max(1, CInt(image.Width * scale))
            height = Math.Max(1, CInt(image.Height * scale))
        End If
        Dim result As New Bitmap(width, height)
        Using graphics As Graphics = Graphics.FromImage(result)
            graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
            graphics.DrawImage(image, 0, 0, width, height)
        End Using
        Return result
    End Function

    ''' <summary>A width by height picture filled with the colour.</summary>
    Public Shared Function ResizeImage(ByVal color As Color, ByVal width As Integer, ByVal height As Integer) As Image
        Dim result As New Bitmap(width, height)
        Using graphics As Graphics = Graphics.FromImage(result)
            graphics.Clear(color)
        End Using
        Return result
    End Function

End Class
