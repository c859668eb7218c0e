''' <summary>
''' Copies of the stand-in Windows folder from stubs/, laid out as stubs/start lays them.
''' </summary>
Module StandIn

    Public ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "Windows"))

    ''' <summary>A copy of stubs/Windows/ImageRes.dll.mui in a new temp file.</summary>
    Public Function CopyOfMui() As String
        Dim file As String = Path.GetTempFileName()
        System.IO.File.Copy(Path.Combine(Stubs, "ImageRes.dll.mui"), file, True)
        Return file
    End Function

    ''' <summary>A new folder with Windows/explorer.exe, Windows/ie4uinit.exe and the files that Mono
    ''' names windir\ImageRes.dll.mui and windir\ImageRes.dll; windir points at it.</summary>
    Public Function NewWindowsFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim windir As String = Path.Combine(folder, "Windows")
        Directory.CreateDirectory(windir)
        For Each name As String In {"explorer.exe", "ie4uinit.exe"}
            File.Copy(Path.Combine(Stubs, name), Path.Combine(windir, name))
        Next
        For Each name As String In {"ImageRes.dll.mui", "ImageRes.dll"}
            File.Copy(Path.Combine(Stubs, name), windir & "\" & name)
        Next
        Environment.SetEnvironmentVariable("windir", windir)
        Return windir
    End Function

    ''' <summary>The data of RESOURCE_TYPE id, language 1033, in file.</summary>
    Public Function Bytes(ByVal file As String, ByVal id As UInteger) As Byte()
        Dim resource As New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(id), 1033)
        resource.LoadFrom(file)
        Return resource.GetBytes()
    End Function

    Public Function Picture(ByVal file As String, ByVal id As UInteger) As Bitmap
        Return New Bitmap(New MemoryStream(Bytes(file, id)))
    End Function

End Module
