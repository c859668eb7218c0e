' Lets the user replace pictures stored as resources in the Windows ImageRes.dll.mui file: a user
' picture, a default user picture and a recycle bin picture. On load it picks resource ids from
' the PreferredUILanguages registry value, extracts the current images to timestamped PNG files in
' a temp folder and shows each at 86x86. Clicking a box only repoints a path field (the recycle
' bin box also writes a solid-colour PNG to temp); nothing reaches the system file until the write
' button. Write and restore both end explorer, put a file over imageres, restart explorer and then
' extract and show the pictures again.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Imaging

Public Class Form1

    'Variables

    Dim appdir As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Built from the windir environment variable, so imageres and the explorer.exe and
    ''' ie4uinit.exe paths all follow the running Windows folder.
    ''' </summary>
    Dim windir As String = My.Application.GetEnvironmentVariable("windir")
    ''' <summary>
    ''' Every extracted, resized and edited file goes here; CreateDirectory is called again after
    ''' each explorer restart before new files are written into it.
    ''' </summary>
    Dim tempdir As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\My GALDAVO Start Button"
    ''' <summary>
    ''' Both the read target for previews and the file that write and restore replace; Form1_Load
    ''' closes the form if it is missing.
    ''' </summary>
    Dim imageres As String = windir & "\ImageRes.dll.mui"
    Dim userpicture As String = tempdir & "\0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png" 'C:\Users\%User%\AppData\Local\Temp\My GALDAVO Start Button\0x1339.png"
    ''' <summary>
    ''' Field initialisers give each path a time-of-day suffix; Form1_Load replaces userpicture and
    ''' defaultuserpicture with new names, while recyclebin keeps this one until ChangeRecyclebin
    ''' sets another.
    ''' </summary>
    Dim defaultuserpicture As String = tempdir & "\Default_User_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
    Dim recyclebin As String = tempdir & "\RecycleBin_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
    ''' <summary>
    ''' Defaults kept when the registry branch below matches no case; each id is also the largest of
    ''' three consecutive ids written (id, id-1, id-2).
    ''' </summary>
    Dim userpictureresourceid As Integer = 7461
    Dim recyclebinresourceid As Integer = 7361
    ''' <summary>
    ''' One shared dialog for both picture boxes, so each handler sets Filter and Title again before
    ''' showing it.
    ''' </summary>
    Dim openfile As System.Windows.Forms.OpenFileDialog = (New System.Windows.Forms.OpenFileDialog())
    Dim selectcolor As System.Windows.Forms.ColorDialog = (New System.Windows.Forms.ColorDialog())

    'Form load
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Builds below 7100 get a message and the form closes before any file or registry access.
        If System.Environment.OSVersion.Version.Build < 7100 Then
            MsgBox("My GALDAVO Start Button requires Windows 7 Release Candidate or later versions of Windows.")
            Me.Close()
            Exit Sub
        Else
            If File.Exists(imageres) = False Then
                MsgBox("The file ""ImageRes.dll.mui"" does not exist.", MsgBoxStyle.OkOnly, Nothing)
                Me.Close()
                Exit Sub
            End If
        End If

        ' Must run before the extractions below, which write into tempdir.
        CreateDirectory(tempdir)

        ' Blur-behind is only requested when IsAeroDwmGlass reports glass as on.
        If IsAeroDwmGlass() = True Then
            DwmEnableBlurBehindWindow(Me.Handle, New DWM_BLURBEHIND(-1, -1, -1, -1))
        End If

        ' Every branch reads the registry again. When the value is absent the default 0 applies
        ' and the 0 branch is taken. A list of language names (a multi-string value) or a value
        ' outside 0–8 keeps the field defaults 7461 and 7361.
        If TypeOf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) Is String() Then
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 0 Then
            ' Values 0 and 2 share the user picture id 7455 but use different recycle bin ids.
            userpictureresourceid = 7455
            recyclebinresourceid = 7376
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 1 Then
            userpictureresourceid = 7458
            recyclebinresourceid = 7355
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 2 Then
            userpictureresourceid = 7455
            recyclebinresourceid = 7352
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 3 Then
            userpictureresourceid = 7467
            recyclebinresourceid = 7361
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 4 Then
            userpictureresourceid = 7473
            recyclebinresourceid = 7367
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 5 Then
            userpictureresourceid = 7476
            recyclebinresourceid = 7370
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 6 Then
            userpictureresourceid = 7470
            recyclebinresourceid = 7364
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 7 Then
            userpictureresourceid = 7464
            recyclebinresourceid = 7358
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "PreferredUILanguages", 0) = 8 Then
            userpictureresourceid = 7479
            recyclebinresourceid = 7373
        End If

        ' The suffix is the time of day with separators removed; at 14:03:27.1234567 this gives
        ' "User_0x1403271234567.png", so a rerun does not reuse an earlier name.
        userpicture = tempdir & "\User_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
        defaultuserpicture = tempdir & "\RecycleBin_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"

        'Load in pictures
        Dim resource As New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(userpictureresourceid)), 1033)
        ' Each resource is loaded from imageres and its raw bytes written out as a .png file,
        ' which the previews below then read.
        resource.LoadFrom(imageres)
        File.WriteAllBytes(userpicture, resource.GetBytes())
        resource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(recyclebinresourceid)), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(recyclebin, resource.GetBytes())
        ' The default user picture uses the fixed id 7304 in every language case, unlike the other
        ' two.
        resource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(7304UI), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(defaultuserpicture, resource.GetBytes())

        ' Image.FromFile keeps its file locked while the image lives; these names change on every
        ' extraction, so the lock does not block later writes.
        PictureBox1.Image = Resizer.ResizeImage(Image.FromFile(userpicture), 86, 86, True)
        ' The recycle bin file is read through a MemoryStream so it stays unlocked; the same
        ' recyclebin path is overwritten by later extractions and read again by WritePictures.
        PictureBox2.Image = Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 86, 86, True)
        PictureBox3.Image = Resizer.ResizeImage(Image.FromFile(defaultuserpicture), 86, 86, True)

    End Sub

    'Browse Userpicture
    Private Sub ChangeUserPicture(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        openfile.Filter = "4 bits (16 colors) Ico (*.ico)|*.ico|16 bits (65,536 colors) Bmp (*.bmp)|*.bmp|4 bits (16 colors) Bmp (*.bmp)|*.bmp|8 bits (256 colors) Bmp (*.bmp)|*.bmp|24 bits (16,777,216 colors) Bmp (*.bmp)|*.bmp|6 bits (65,536 colors) Gif (*.gif)|*.gif|8 bits (256 colors) Gif (*.gif)|*.gif|Jpeg (*.jpg)|*.jpg|Png (*.png)|*.png"
        openfile.Title = "My GALDAVO Start Button - Change User Picture"
        If openfile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' sender is PictureBox1 here, so its old preview is disposed before being replaced.
            If CType(sender, PictureBox).Image IsNot Nothing Then
                CType(sender, PictureBox).Image.Dispose()
            End If

            PictureBox1.Image = Resizer.ResizeImage(Image.FromFile(openfile.FileName), 86, 86, True)
            ' From now on WritePictures reads the chosen file directly instead of the extracted
            ' temp copy.
            userpicture = openfile.FileName
            ' GLabel7 is the write button, so its caption changes once a picture has been chosen.
            GLabel7.Text = "Choose User Picture"
        End If


    End Sub

    'Browse Custom User Picture
    Private Sub ChangeDefaultPicture(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

        openfile.Filter = "4 bits (16 colors) Ico (*.ico)|*.ico|16 bits (65,536 colors) Bmp (*.bmp)|*.bmp|4 bits (16 colors) Bmp (*.bmp)|*.bmp|8 bits (256 colors) Bmp (*.bmp)|*.bmp|24 bits (16,777,216 colors) Bmp (*.bmp)|*.bmp|6 bits (65,536 colors) Gif (*.gif)|*.gif|8 bits (256 colors) Gif (*.gif)|*.gif|Jpeg (*.jpg)|*.jpg|Png (*.png)|*.png"
        openfile.Title = "My GALDAVO Start Button - Change Custom User Picture"
        If openfile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If CType(sender, PictureBox).Image IsNot Nothing Then
                CType(sender, PictureBox).Image.Dispose()
            End If
            PictureBox3.Image = Resizer.ResizeImage(Image.FromFile(openfile.FileName), 86, 86, True)
            ' As with the user picture, WritePictures will resize straight from this chosen path.
            defaultuserpicture = openfile.FileName
            GLabel7.Text = "Choose User Picture"
        End If

    End Sub

    ''       'Restore Button'       ''
    Private Sub RestorePictures(ByVal sender As Object, ByVal e As System.EventArgs) Handles GLabel8.Click
        ' The form is disabled because the Application.DoEvents calls below pump messages and
        ' would otherwise let clicks re-enter these handlers mid-operation.
        Me.Enabled = False
        My_GALDAVO_Start_Button.ProgressForm.Show()
        My_GALDAVO_Start_Button.ProgressForm.BringToFront()
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Visible = True
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value = 0
        ' Four steps: start, after the file swap, after the explorer restart, and after the
        ' ie4uinit run, so the bar reaches exactly 4.
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Maximum = 4
        Application.DoEvents()
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
        Application.DoEvents()
        'Processes
        For Each pr As Process In Process.GetProcessesByName("explorer")
            TerminateProcess(pr.Handle, 1)
            While (pr.HasExited = False)
                Application.DoEvents()
            End While
        Next
        ' A .bak exists only once WritePictures has run, so restore prefers that saved file.
        If System.IO.File.Exists(imageres & ".bak") = True Then
            ' Passes the backup using the same argument order WritePictures uses to put its edited
            ' copy over imageres.
            CopyRename(imageres, imageres & ".bak", tempdir, "ImageRes.dll.mui")
        Else
            ' With no backup, the three-argument CopyRename is called with ImageRes.dll from
            ' windir and imageres.
            CopyRename(windir & "\ImageRes.dll", imageres, True)
        End If
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
        Application.DoEvents()
        Process.Start(windir & "\explorer.exe")
        Application.DoEvents()
        CreateDirectory(tempdir)
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
        Application.DoEvents()
        ' Gives the new explorer half a second before ie4uinit.exe is run with -show.
        Threading.Thread.Sleep(500)
        Process.Start(windir & "\ie4uinit.exe", "-show")
        ' If no explorer process can be found after the restart and ie4uinit, explorer is started
        ' once more.
        Dim noexplorer As Boolean = True
        For Each p As Process In Process.GetProcessesByName("explorer")
            noexplorer = False
            Exit For
        Next
        If noexplorer = True Then
            Process.Start(windir & "\explorer.exe")
        End If
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
        Application.DoEvents()
        ' Label1 takes the progress bar's place on ProgressForm once the work is done.
        My_GALDAVO_Start_Button.ProgressForm.Label1.Visible = True
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Visible = False
        CreateDirectory(tempdir)
        ' Fresh names are needed because the earlier files may still be locked by the previews
        ' loaded with Image.FromFile.
        userpicture = tempdir & "\User_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
        defaultuserpicture = tempdir & "\RecycleBin_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
        ' Same extraction as Form1_Load, now reading the just-restored imageres so the boxes show
        ' what is on disk.
        Dim resource As New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(userpictureresourceid)), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(userpicture, resource.GetBytes())
        resource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(recyclebinresourceid)), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(recyclebin, resource.GetBytes())
        resource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(7304UI), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(defaultuserpicture, resource.GetBytes())
        PictureBox1.Image = Resizer.ResizeImage(Image.FromFile(userpicture), 86, 86, True)
        PictureBox2.Image = Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 86, 86, True)
        PictureBox3.Image = Resizer.ResizeImage(Image.FromFile(defaultuserpicture), 86, 86, True)
        Me.Enabled = True
    End Sub

    ''       'Write Button'       ''
    Private Sub WritePictures(ByVal sender As Object, ByVal e As System.EventArgs) Handles GLabel7.Click
        ' Unlike restore, explorer is ended before ProgressForm is shown.
        Me.Enabled = False
        For Each pr As Process In Process.GetProcessesByName("explorer")
            TerminateProcess(pr.Handle, 1)
            While (pr.HasExited = False)
                Application.DoEvents()
            End While
        Next
        My_GALDAVO_Start_Button.ProgressForm.Show()
        My_GALDAVO_Start_Button.ProgressForm.BringToFront()
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Visible = True
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value = 0
        ' The bar gains one step at the start, one per size that succeeds (up to nine), one after
        ' the swap and one after the restart, so a full run reaches 12.
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Maximum = 14
        Application.DoEvents()
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
        Application.DoEvents()
        Try
            Dim EditedCopy As String = tempdir & "\backup.dll.0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".mui"
            ' The backup is made only the first time; later writes leave the original .bak alone,
            ' so restore always returns to the file as first found.
            If System.IO.File.Exists(imageres & ".bak") = False Then
                File.Copy(imageres, imageres & ".bak")
            End If
            ' All resource edits go into this temp copy; imageres itself is only replaced at the
            ' end by CopyRename.
            File.Copy(imageres, EditedCopy)
            ' Base name for the resized PNGs; each size appends a suffix such as "_user86" after
            ' ".png", and the files are written in PNG format whatever the extension.
            Dim ResizedPicture As String = tempdir & "\backup.bmp.0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"

            'Add user picture
            Dim pictureresource As New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(userpictureresourceid)), 1033)
            ' A missing file skips all three user picture sizes and their progress steps.
            If File.Exists(userpicture) Then

                'Add user picture(86 by 86)
                Try
                    Resizer.ResizeImage(Image.FromFile(userpicture), 86, 86, False).Save(ResizedPicture & "_user86", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_user86"))
                    pictureresource.SetName(New ResourceId(CUInt(userpictureresourceid)))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try

                'Add user picture(67 by 67)
                Try
                    ' Ids count down by one per size: with the default 7461 the 86, 67 and 48
                    ' pixel pictures go to 7461, 7460 and 7459.
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(userpictureresourceid - 1)), 1033)
                    Resizer.ResizeImage(Image.FromFile(userpicture), 67, 67, False).Save(ResizedPicture & "_user67", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_user67"))
                    pictureresource.SetName(New ResourceId(CUInt(userpictureresourceid - 1)))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try

                'Add user picture(48 by 48)
                Try
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(userpictureresourceid - 2)), 1033)
                    Resizer.ResizeImage(Image.FromFile(userpicture), 48, 48, False).Save(ResizedPicture & "_user48", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_user48"))
                    pictureresource.SetName(New ResourceId(CUInt(userpictureresourceid - 2)))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try
            End If
            Application.DoEvents()

            'Add default user picture
            If File.Exists(defaultuserpicture) Then

                'Add default user picture(86 by 86)
                Try
                    ' The default user picture sizes use fixed ids stepping by five: 7304 for 86,
                    ' 7299 for 67 and 7294 for 48 pixels.
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(7304UI), 1033)
                    Resizer.ResizeImage(Image.FromFile(defaultuserpicture), 86, 86, False).Save(ResizedPicture & "_default86", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_default86"))
                    pictureresource.SetName(New ResourceId(7304UI))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try

                'Add default user picture(67 by 67)
                Try
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(7299UI), 1033)
                    Resizer.ResizeImage(Image.FromFile(defaultuserpicture), 67, 67, False).Save(ResizedPicture & "_default67", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_default67"))
                    pictureresource.SetName(New ResourceId(7299UI))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try

                'Add default user picture(48 by 48)
                Try
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(7294UI), 1033)
                    Resizer.ResizeImage(Image.FromFile(defaultuserpicture), 48, 48, False).Save(ResizedPicture & "_default48", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_default48"))
                    pictureresource.SetName(New ResourceId(7294UI))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try
            End If

            'Add Recyclebin
            If System.IO.File.Exists(recyclebin) Then

                'Add custom recyclebin(443 by 443)
                Try
                    ' Recycle bin sizes follow the same count-down: with the default 7361 the 443,
                    ' 344 and 246 pixel pictures go to 7361, 7360 and 7359.
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(recyclebinresourceid)), 1033)
                    ' The source is read through a MemoryStream so the recyclebin file stays
                    ' unlocked for the extraction at the end of this method, which overwrites it.
                    Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 443, 443, False).Save(ResizedPicture & "_recycle443", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_recycle443"))
                    pictureresource.SetName(New ResourceId(CUInt(recyclebinresourceid)))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try

                'Add custom recyclebin(344 by 344)
                Try
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(recyclebinresourceid - 1)), 1033)
                    Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 344, 344, False).Save(ResizedPicture & "_recycle344", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_recycle344"))
                    pictureresource.SetName(New ResourceId(CUInt(recyclebinresourceid - 1)))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try

                'Add custom recyclebin(246 by 246)
                Try
                    pictureresource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(recyclebinresourceid - 2)), 1033)
                    Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 246, 246, False).Save(ResizedPicture & "_recycle246", System.Drawing.Imaging.ImageFormat.Png)
                    pictureresource.SetBytes(File.ReadAllBytes(ResizedPicture & "_recycle246"))
                    pictureresource.SetName(New ResourceId(CUInt(recyclebinresourceid - 2)))
                    pictureresource.SaveTo(EditedCopy)
                    My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
                    Application.DoEvents()
                Catch

                End Try
            End If
            Application.DoEvents()

            ' Runs over the edited copy after every resource has been saved into it and before it
            ' replaces imageres.
            RestoreDefaultDesktop.Scan(EditedCopy)

            ' The edited copy is put over imageres in the temp folder under the name
            ' ImageRes.dll.mui.
            CopyRename(imageres, EditedCopy, tempdir, "ImageRes.dll.mui")
            My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
            Application.DoEvents()
        Catch ex As Exception
            ' Any error from the backup, the copy or the swap lands here; the code after the Try
            ' still runs, so explorer is restarted either way.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Nothing)
        End Try

        ' The tail from here matches RestorePictures: restart explorer, run ie4uinit, start
        ' explorer again if none is found, then re-extract.
        Process.Start(windir & "\explorer.exe")
        Application.DoEvents()
        CreateDirectory(tempdir)
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Value += 1
        Application.DoEvents()
        Threading.Thread.Sleep(500)
        Process.Start(windir & "\ie4uinit.exe", "-show")
        Dim noexplorer As Boolean = True
        For Each p As Process In Process.GetProcessesByName("explorer")
            noexplorer = False
            Exit For
        Next
        If noexplorer = True Then
            Process.Start(windir & "\explorer.exe")
        End If
        My_GALDAVO_Start_Button.ProgressForm.Label1.Visible = True
        My_GALDAVO_Start_Button.ProgressForm.ProgressBar1.Visible = False
        CreateDirectory(tempdir)
        ' The earlier chosen paths are replaced, so the boxes now show what was actually written
        ' into imageres rather than the user's source files.
        userpicture = tempdir & "\User_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
        defaultuserpicture = tempdir & "\RecycleBin_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
        Dim resource As New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(userpictureresourceid)), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(userpicture, resource.GetBytes())
        resource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(CUInt(recyclebinresourceid)), 1033)
        resource.LoadFrom(imageres)
        ' Overwrites the current recyclebin path, which works because every read of it above went
        ' through a MemoryStream.
        File.WriteAllBytes(recyclebin, resource.GetBytes())
        resource = New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(7304UI), 1033)
        resource.LoadFrom(imageres)
        File.WriteAllBytes(defaultuserpicture, resource.GetBytes())
        PictureBox1.Image = Resizer.ResizeImage(Image.FromFile(userpicture), 86, 86, True)
        PictureBox2.Image = Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 86, 86, True)
        PictureBox3.Image = Resizer.ResizeImage(Image.FromFile(defaultuserpicture), 86, 86, True)
        Me.Enabled = True
    End Sub


    ''' <summary>
    ''' A chosen color becomes a solid 443x443 picture, the largest recycle bin size, under a fresh
    ''' timestamped name.
    ''' </summary>
    Private Sub ChangeRecyclebin(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' The colour dialog is reused, so it opens on the last chosen colour.
        If selectcolor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A new timestamped name each time, so an older colour file is never overwritten.
            recyclebin = tempdir & "\RecycleBin_0x" & Now.TimeOfDay.ToString.Replace(".", String.Empty).Replace(":", String.Empty) & ".png"
            ' The colour overload of ResizeImage yields the image saved here, which WritePictures
            ' later scales down to 344 and 246 pixels.
            Resizer.ResizeImage(selectcolor.Color, 443, 443).Save(recyclebin, System.Drawing.Imaging.ImageFormat.Png)
            ' Reading through a MemoryStream keeps the new file unlocked for WritePictures and the
            ' later extraction that overwrites it.
            PictureBox2.Image = Resizer.ResizeImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(recyclebin))), 86, 86, True)
        End If
    End Sub

End Class
