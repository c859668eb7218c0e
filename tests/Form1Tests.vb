<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Form1's jobs, reached as the program reaches them: Load through Show, Write and Restore through
''' the Click of their labels. Each test has its own stand-in Windows folder.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new Form1Tests for each test, so each test gets a fresh folder.
    ''' </summary>
    Private ReadOnly windir As String = NewWindowsFolder()
    Private ReadOnly live As String = windir & "\ImageRes.dll.mui"

    ''' <summary>Shows a new Form1, answering any message box it shows on Load.</summary>
    Private Shared Function Started() As Form1
        ' The timer is disposed once Show returns, so it acts only while Load runs inside Show.
        ' Each Tick closes any form that is open as modal at that moment, which needs a message
        ' loop to be pumping, as a modal dialog's loop does.
        Dim form As New Form1()
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If open.Modal Then open.Close()
                                       Next
                                   End Sub
            timer.Start()
            form.Show()
        End Using
        Return form
    End Function

    Private Shared Sub Click(ByVal form As Form1, ByVal name As String)
        ' OnClick is protected, so it is called by reflection; it raises Click as a mouse click
        ' would, and the label is looked up by Name among the form's own controls.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.Controls(name), {EventArgs.Empty})
    End Sub

    Private Function LogAfterWaiting() As String
        Dim log As String = Path.Combine(windir, "log")
        ' Waits up to about 5 seconds (50 polls of 100 ms) for the log to contain the ie4uinit
        ' line, then reads the log whatever it holds.
        For wait As Integer = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllText(log).Contains("ie4uinit.exe -show") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return File.ReadAllText(log)
    End Function

    Private Shared Function PictureFile(ByVal color As Color) As String
        ' The picture is 120 by 90, so a square stored size shows that it was stretched rather
        ' than padded.
        Dim file As String = Path.GetTempFileName()
        Resizer.ResizeImage(color, 120, 90).Save(file, Imaging.ImageFormat.Png)
        Return file
    End Function

    Private Shared Function Center(ByVal picture As Image) As Integer
        ' Comparing only the centre pixel tolerates the blended edges that scaling produces.
        Return CType(picture, Bitmap).GetPixel(picture.Width \ 2, picture.Height \ 2).ToArgb()
    End Function

    <Fact>
    Public Sub LoadShowsThePicturesOfImageResMui()
        Dim form As Form1 = Started()
        For Each preview In {("PictureBox1", 7455UI), ("PictureBox2", 7376UI), ("PictureBox3", 7304UI)}
            Dim image As Image = CType(form.Controls(preview.Item1), PictureBox).Image
            ' The preview keeps its proportions, and its longer side is 86.
            Assert.True(image.Width <= 86 AndAlso image.Height <= 86 AndAlso Math.Max(image.Width, image.Height) = 86)
            Assert.Equal(Center(Picture(live, preview.Item2)), Center(image))
        Next

        ' Windows keeps the chosen display languages as a list of names; the field ids stay.
        Dim desktop As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
        ' Tests in this assembly run one at a time, so no other test sees this value before the
        ' Finally block removes it.
        desktop.SetValue("PreferredUILanguages", {"de-DE"}, Microsoft.Win32.RegistryValueKind.MultiString)
        Try
            form = Started()
        Finally
            desktop.DeleteValue("PreferredUILanguages")
        End Try
        ' With de-DE listed, the first two previews come from ids 7461 and 7361.
        Assert.Equal(Center(Resizer.ResizeImage(Picture(live, 7461UI), 86, 86, True)), Center(CType(form.Controls("PictureBox1"), PictureBox).Image))
        Assert.Equal(Center(Resizer.ResizeImage(Picture(live, 7361UI), 86, 86, True)), Center(CType(form.Controls("PictureBox2"), PictureBox).Image))
    End Sub

    <Fact>
    Public Sub WriteStoresTheChosenPicturesAtTheirIdsAndSizes()
        Dim old As Byte() = File.ReadAllBytes(live)
        Dim form As Form1 = Started()
        For Each chosen In {("userpicture", Color.Red), ("defaultuserpicture", Color.Lime), ("recyclebin", Color.Blue)}
            ' The chosen file paths go straight into Form1's private fields.
            GetType(Form1).GetField(chosen.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, PictureFile(chosen.Item2))
        Next
        Click(form, "GLabel7")

        Assert.Equal(old, File.ReadAllBytes(live & ".bak"))
        For Each stored In {(7455UI, 86, Color.Red), (7454UI, 67, Color.Red), (7453UI, 48, Color.Red),
                            (7304UI, 86, Color.Lime), (7299UI, 67, Color.Lime), (7294UI, 48, Color.Lime),
                            (7376UI, 443, Color.Blue), (7375UI, 344, Color.Blue), (7374UI, 246, Color.Blue)}
            Dim picture As Bitmap = StandIn.Picture(live, stored.Item1)
            Assert.Equal(New Size(stored.Item2, stored.Item2), picture.Size)
            Assert.Equal(stored.Item3.ToArgb(), Center(picture))
        Next
        Dim rescanned As String = Path.GetTempFileName()
        File.Copy(live, rescanned, True)
        ' Scanning a copy and finding no change shows that the written file already carries the
        ' checksum Scan computes.
        RestoreDefaultDesktop.Scan(rescanned)
        Assert.Equal(File.ReadAllBytes(rescanned), File.ReadAllBytes(live))
        Dim log As String = LogAfterWaiting()
        Assert.Contains("explorer.exe", log)
        Assert.Contains("ie4uinit.exe -show", log)
    End Sub

    <Fact>
    Public Sub RestorePutsTheBackupBackOrElseImageResDll()
        Dim form As Form1 = Started()
        Click(form, "GLabel7")
        ' Write on its own changes the live file, so the Restore below has something to undo.
        Assert.NotEqual(File.ReadAllBytes(live & ".bak"), File.ReadAllBytes(live))
        Click(form, "GLabel8")
        Assert.Equal(File.ReadAllBytes(live & ".bak"), File.ReadAllBytes(live))

        File.Delete(live & ".bak")
        ' With no backup and a one-byte live file, Restore has to fall back to ImageRes.dll in the
        ' same folder.
        File.WriteAllBytes(live, {0})
        Click(form, "GLabel8")
        Assert.Equal(File.ReadAllBytes(windir & "\ImageRes.dll"), File.ReadAllBytes(live))
        Assert.Contains("ie4uinit.exe -show", LogAfterWaiting())
    End Sub

    <Fact>
    Public Sub LoadClosesWithoutWritingWhenImageResMuiIsMissing()
        File.Delete(live)
        Dim folder As String = Path.GetDirectoryName(windir)
        ' The whole parent of the Windows folder is listed, so any file that Load creates or
        ' removes there fails the comparison.
        Dim before As String() = Directory.GetFileSystemEntries(folder, "*", SearchOption.AllDirectories)
        Dim form As Form1 = Started()
        Assert.True(form.IsDisposed OrElse Not form.Visible)
        Assert.Equal(before, Directory.GetFileSystemEntries(folder, "*", SearchOption.AllDirectories))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after each test and disposes every form the test left open.
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
            open.Dispose()
        Next
    End Sub

End Class
