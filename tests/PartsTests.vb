''' <summary>
''' Checks the small parts on their own: Resizer's stretching, proportional and colour-fill modes,
''' GLabel drawing its shadow only when ShadowVisible is set, both CopyRename overloads, and
''' IsAeroDwmGlass. Files go to the temp folder, and the label is painted off screen through
''' DrawToBitmap.
''' </summary>
Public Class PartsTests

    <Fact>
    Public Sub ResizeImageStretchesOrKeepsProportions()
        Using wide As New Bitmap(200, 100)
            Assert.Equal(New Size(86, 86), Resizer.ResizeImage(wide, 86, 86, False).Size)
            ' In the proportional case, scale = Min(86/200, 86/100) = 0.43, so 200 by 100 becomes
            ' 86 by 43.
            Assert.Equal(New Size(86, 43), Resizer.ResizeImage(wide, 86, 86, True).Size)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeImageOfAColourFillsThePicture()
        Dim picture As Bitmap = Resizer.ResizeImage(Color.Red, 443, 443)
        Assert.Equal(New Size(443, 443), picture.Size)
        ' The far corner pixel shows that the fill reaches the whole picture.
        Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(442, 442).ToArgb())
    End Sub

    <Fact>
    Public Sub GLabelDrawsTheShadowOnlyWhenVisible()
        ' Lime can only come from the shadow, since the background is black and the text blends
        ' red into blue.
        Dim label As New GLabel With {.Size = New Size(200, 50), .Text = "Write", .BackColor = Color.Black,
            .Font = New Font(FontFamily.GenericSansSerif, 24, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter,
            .ShadowColor = Color.Lime, .ShadowOffset = 5,
            .Gradient = New GradientColorBlend With {.Colors = {Color.Red, Color.Blue}, .Positions = {0.0!, 1.0!}}}
        For Each visible As Boolean In {False, True}
            label.ShadowVisible = visible
            Using bitmap As New Bitmap(200, 50)
                label.DrawToBitmap(bitmap, New Rectangle(0, 0, 200, 50))
                Dim found As Boolean = False
                For x As Integer = 0 To 199
                    For y As Integer = 0 To 49
                        found = found OrElse bitmap.GetPixel(x, y).ToArgb() = Color.Lime.ToArgb()
                    Next
                Next
                Assert.Equal(visible, found)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub CopyRenameMovesTheLiveFileAsideWithAFreeName()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim live As String = Path.Combine(folder, "live")
        Dim source As String = Path.Combine(folder, "source")
        File.WriteAllBytes(source, {2})
        For Each old As Byte In {0, 1}
            File.WriteAllBytes(live, {old})
            ' The second call finds "aside" taken and moves the live file to "aside.1".
            CopyRename(live, source, folder, "aside")
        Next
        Assert.Equal({2}, File.ReadAllBytes(live))
        Assert.Equal({2}, File.ReadAllBytes(source))
        Assert.Equal({0}, File.ReadAllBytes(Path.Combine(folder, "aside")))
        Assert.Equal({1}, File.ReadAllBytes(Path.Combine(folder, "aside.1")))
    End Sub

    <Fact>
    Public Sub CopyRenameWithOverwriteReplacesTheDestination()
        Dim source As String = Path.GetTempFileName()
        Dim destination As String = Path.GetTempFileName()
        File.WriteAllBytes(source, {5})
        CopyRename(source, destination, True)
        Assert.Equal({5}, File.ReadAllBytes(destination))
    End Sub

    <Fact>
    Public Sub IsAeroDwmGlassIsFalseOffWindows()
        Assert.False(IsAeroDwmGlass())
    End Sub

End Class
