''' <summary>
''' Round-trips ImageResource against a fresh copy of the test ImageRes.dll.mui for each test.
''' SaveAndCheck records the bytes of every listed picture, saves data under one RESOURCE_TYPE id
''' for language 1033, then requires that id to read back as the data and every other listed id to
''' stay unchanged. The tests cover replacing, adding and growing data, looking up an absent id, and
''' the checksum RestoreDefaultDesktop.Scan writes.
''' </summary>
Public Class ImageResourceTests

    Private ReadOnly ids As UInteger() = {7455, 7458, 7467, 7473, 7476, 7470, 7464, 7479, 7461, 7376, 7355, 7352, 7361, 7367, 7370, 7364, 7358, 7373, 7304}

    ''' <summary>Saves data under id and checks that it reads back and the stand-in's pictures stay.</summary>
    Private Function SaveAndCheck(ByVal id As UInteger, ByVal data As Byte()) As String
        Dim file As String = CopyOfMui()
        Dim before As New Dictionary(Of UInteger, Byte())
        For Each other As UInteger In ids
            before(other) = Bytes(file, other)
        Next
        Dim saved As New ImageResource(New ResourceId("RESOURCE_TYPE"), New ResourceId(id), 1033)
        saved.SetBytes(data)
        saved.SaveTo(file)
        Assert.Equal(data, Bytes(file, id))
        For Each other As UInteger In ids
            If other <> id Then Assert.Equal(before(other), Bytes(file, other))
        Next
        Return file
    End Function

    <Fact>
    Public Sub SaveToReplacesOnePictureAndKeepsTheOthers()
        Dim file As String = SaveAndCheck(7455, Enumerable.Repeat(CByte(9), 300).ToArray())
        ' The file keeps its length because the 300 bytes need no more raw room in the section.
        Assert.Equal(New FileInfo(Path.Combine(Stubs, "ImageRes.dll.mui")).Length, New FileInfo(file).Length)
    End Sub

    <Fact>
    Public Sub SaveToAddsANewId()
        SaveAndCheck(7454, {1, 2, 3})
    End Sub

    <Fact>
    Public Sub SaveToGrowsTheFileForALargePicture()
        ' 100,000 bytes exceed the section, so its raw size grows and the file gets longer.
        Dim large(99999) As Byte
        large(99999) = 7
        Dim file As String = SaveAndCheck(7376, large)
        Assert.True(New FileInfo(file).Length > 100000)
    End Sub

    <Fact>
    Public Sub LoadFromThrowsForAnIdThatIsNotThere()
        Assert.Throws(Of KeyNotFoundException)(Sub() Bytes(CopyOfMui(), 7454))
    End Sub

    ''' <summary>GNU ld wrote 0xFB4D into the stand-in's header when it linked it.</summary>
    <Fact>
    Public Sub ScanWritesTheChecksumThatGnuLdComputed()
        Dim file As String = CopyOfMui()
        Dim image As Byte() = System.IO.File.ReadAllBytes(file)
        Dim field As Integer = BitConverter.ToInt32(image, &H3C) + 24 + 64
        ' Clearing the field first means the value checked below is one that Scan computed.
        Array.Clear(image, field, 4)
        System.IO.File.WriteAllBytes(file, image)
        RestoreDefaultDesktop.Scan(file)
        Assert.Equal(&HFB4DUI, BitConverter.ToUInt32(System.IO.File.ReadAllBytes(file), field))
    End Sub

End Class
