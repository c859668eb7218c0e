Imports System.IO
Imports System.Text

''' <summary>
''' One resource of a PE file, found by type, name and language. LoadFrom reads its data out of the
''' file's resource section; SaveTo rebuilds that section with the data put in, keeping every other
''' resource as it was.
''' </summary>
Public Class ImageResource

    ''' <summary>A leaf of the resource tree: the data and its code page.</summary>
    Private Class ResourceData
        Public Bytes As Byte()
        ''' <summary>
        ''' Written back into the data entry unchanged; entries that SaveTo adds keep 0.
        ''' </summary>
        Public CodePage As UInteger
    End Class

    Private ReadOnly type As ResourceId
    Private name As ResourceId
    Private ReadOnly language As ResourceId
    Private data As Byte()

    ''' <summary>
    ''' The language is wrapped as a numeric ResourceId so that it matches the language keys
    ''' ReadDirectory builds, which the dictionaries compare through Equals and GetHashCode.
    ''' </summary>
    Public Sub New(ByVal type As ResourceId, ByVal name As ResourceId, ByVal language As UShort)
        Me.type = type
        Me.name = name
        Me.language = New ResourceId(CUInt(language))
    End Sub

    ''' <summary>Reads the resource's data. A resource that is not in the file throws.</summary>
    Public Sub LoadFrom(ByVal file As String)
        Dim image As Byte() = System.IO.File.ReadAllBytes(file)
        ' The tree is keyed by type, then name, then language; a missing key at any level makes
        ' the Dictionary indexer throw KeyNotFoundException.
        Dim root As Dictionary(Of ResourceId, Object) = ReadDirectory(image, ResourceOffset(image), 0)
        Dim names As Dictionary(Of ResourceId, Object) = root(type)
        Dim languages As Dictionary(Of ResourceId, Object) = names(name)
        data = CType(languages(language), ResourceData).Bytes
    End Sub

    Public Function GetBytes() As Byte()
        Return data
    End Function

    Public Sub SetBytes(ByVal bytes As Byte())
        data = bytes
    End Sub

    Public Sub SetName(ByVal name As ResourceId)
        Me.name = name
    End Sub

    ''' <summary>
    ''' Replaces the data of the same type, name and language, or adds the entry, then rebuilds the
    ''' resource section. A section that grows is enlarged; it must be the file's last section.
    ''' </summary>
    Public Sub SaveTo(ByVal file As String)
        Dim image As Byte() = System.IO.File.ReadAllBytes(file)
        Dim directoryEntry As Integer = DataDirectoryEntry(image)
        ' This is the resource root's RVA from the data directory. The header then gives that
        ' section's VirtualAddress (+12), SizeOfRawData (+16) and PointerToRawData (+20), and
        ' start turns the RVA into a file offset.
        Dim directoryRva As UInteger = BitConverter.ToUInt32(image, directoryEntry)
        Dim header As Integer = SectionHeaderOf(image, directoryRva)
        Dim sectionRva As UInteger = BitConverter.ToUInt32(image, header + 12)
        Dim rawSize As Integer = BitConverter.ToInt32(image, header + 16)
        Dim rawStart As Integer = BitConverter.ToInt32(image, header + 20)
        Dim start As Integer = rawStart + CInt(directoryRva - sectionRva)
        Dim root As Dictionary(Of ResourceId, Object) = ReadDirectory(image, start, 0)
        ' Child creates the type and name levels when they are missing, so a new id is added
        ' rather than rejected.
        Dim languages As Dictionary(Of ResourceId, Object) = Child(Child(root, type), name)
        If languages.ContainsKey(language) Then
            ' Replacing data keeps the entry's code page; a new entry gets code page 0.
            CType(languages(language), ResourceData).Bytes = data
        Else
            languages(language) = New ResourceData With {.Bytes = data}
        End If

        ' Passing the directory's RVA makes BuildSection emit data RVAs that point back into this
        ' same place.
        Dim section As Byte() = BuildSection(root, directoryRva)
        ' This is the count of bytes from the section start to the end of the new tree: a
        ' 0x1200-byte tree that starts 0x10 into the section needs 0x1210.
        Dim needed As Integer = CInt(directoryRva - sectionRva) + section.Length
        Dim optionalHeader As Integer = OptionalHeaderOffset(image)
        ' The file header ends where the optional header begins, so optionalHeader - 4 holds
        ' SizeOfOptionalHeader and optionalHeader - 18 holds NumberOfSections. The section is last
        ' when its header is the final 40-byte entry of the section table.
        Dim isLast As Boolean = header = optionalHeader + BitConverter.ToUInt16(image, optionalHeader - 4) + 40 * (BitConverter.ToUInt16(image, optionalHeader - 18) - 1)
        Dim newRawSize As Integer = rawSize
        ' Only the last section may grow. Its size is rounded up to FileAlignment (+36) and never
        ' shrinks: needed 0x1234 with alignment 0x200 gives 0x1400.
        If isLast Then newRawSize = Math.Max(rawSize, Align(needed, BitConverter.ToInt32(image, optionalHeader + 36)))
        If needed > newRawSize Then Throw New NotSupportedException("The resource section has no room to grow: it is not the file's last section.")

        ' The file changes length only by the growth of the section's raw data.
        Dim result(image.Length - rawSize + newRawSize - 1) As Byte
        ' Everything up to the tree is copied, headers included, so the header fields read from
        ' image below are patched in result at the same offsets.
        Array.Copy(image, result, start)
        ' Any room between the end of the new tree and newRawSize stays zero: result starts
        ' zeroed, and the old tree is not copied.
        Array.Copy(section, 0, result, start, section.Length)
        ' Whatever followed the old raw data moves up by the amount of growth.
        Array.Copy(image, rawStart + rawSize, result, rawStart + newRawSize, image.Length - rawStart - rawSize)
        Dim virtualSize As Integer = Math.Max(BitConverter.ToInt32(image, header + 8), needed)
        ' SizeOfImage (+56) must cover the section rounded up to SectionAlignment (+32): a section
        ' at 0x3000 with a virtual size of 0x1400 and alignment 0x1000 needs 0x5000.
        Dim imageSize As Integer = Math.Max(BitConverter.ToInt32(image, optionalHeader + 56), Align(CInt(sectionRva) + virtualSize, BitConverter.ToInt32(image, optionalHeader + 32)))
        BitConverter.GetBytes(virtualSize).CopyTo(result, header + 8)
        BitConverter.GetBytes(newRawSize).CopyTo(result, header + 16)
        BitConverter.GetBytes(imageSize).CopyTo(result, optionalHeader + 56)
        ' The directory's Size now covers the rebuilt tree. The header CheckSum is left as it was;
        ' RestoreDefaultDesktop.Scan is what recomputes it.
        BitConverter.GetBytes(section.Length).CopyTo(result, directoryEntry + 4)
        System.IO.File.WriteAllBytes(file, result)
    End Sub

    Private Shared Function Align(ByVal value As Integer, ByVal alignment As Integer) As Integer
        ' Rounds up to a multiple of alignment: Align(0x1234, 0x200) = 0x1400, and a value already
        ' on a multiple comes back unchanged.
        Return ((value + alignment - 1) \ alignment) * alignment
    End Function

    Private Shared Function Child(ByVal directory As Dictionary(Of ResourceId, Object), ByVal key As ResourceId) As Dictionary(Of ResourceId, Object)
        If Not directory.ContainsKey(key) Then directory(key) = New Dictionary(Of ResourceId, Object)
        Return directory(key)
    End Function

    ''' <summary>The file offset of the optional header, which follows the PE signature and file header.</summary>
    Friend Shared Function OptionalHeaderOffset(ByVal image As Byte()) As Integer
        ' e_lfanew at 0x3C locates the PE signature; the 4-byte signature and the 20-byte file
        ' header follow it.
        Return BitConverter.ToInt32(image, &H3C) + 24
    End Function

    ''' <summary>The file offset of the resource entry in the optional header's data directory.</summary>
    Private Shared Function DataDirectoryEntry(ByVal image As Byte()) As Integer
        Dim optionalHeader As Integer = OptionalHeaderOffset(image)
        ' Magic 0x20B marks PE32+, whose data directories start at 112 instead of 96; the resource
        ' directory is entry 2, and each entry is 8 bytes.
        Return optionalHeader + If(BitConverter.ToUInt16(image, optionalHeader) = &H20B, 112, 96) + 2 * 8
    End Function

    ''' <summary>The file offset of the header of the section that holds the address.</summary>
    Private Shared Function SectionHeaderOf(ByVal image As Byte(), ByVal rva As UInteger) As Integer
        Dim optionalHeader As Integer = OptionalHeaderOffset(image)
        Dim first As Integer = optionalHeader + BitConverter.ToUInt16(image, optionalHeader - 4)
        For index As Integer = 0 To BitConverter.ToUInt16(image, optionalHeader - 18) - 1
            Dim header As Integer = first + 40 * index
            Dim address As UInteger = BitConverter.ToUInt32(image, header + 12)
            ' The larger of VirtualSize and SizeOfRawData is used, so an address inside either
            ' extent matches.
            Dim size As UInteger = Math.Max(BitConverter.ToUInt32(image, header + 8), BitConverter.ToUInt32(image, header + 16))
            If rva >= address AndAlso rva < address + size Then Return header
        Next
        Throw New InvalidDataException("No section holds the address " & rva & ".")
    End Function

    Private Shared Function FileOffset(ByVal image As Byte(), ByVal rva As UInteger) As Integer
        Dim header As Integer = SectionHeaderOf(image, rva)
        ' An RVA's file offset is its distance into the section plus the section's
        ' PointerToRawData.
        Return CInt(rva - BitConverter.ToUInt32(image, header + 12)) + BitConverter.ToInt32(image, header + 20)
    End Function

    Private Shared Function ResourceOffset(ByVal image As Byte()) As Integer
        Return FileOffset(image, BitConverter.ToUInt32(image, DataDirectoryEntry(image)))
    End Function

    ''' <summary>Reads the directory table at offset into a tree: type, then name, then language.</summary>
    Private Shared Function ReadDirectory(ByVal image As Byte(), ByVal start As Integer, ByVal offset As Integer) As Dictionary(Of ResourceId, Object)
        Dim directory As New Dictionary(Of ResourceId, Object)
        ' A table has a 16-byte header, with the named-entry count at +12 and the id-entry count
        ' at +14, followed by 8-byte entries.
        Dim count As Integer = CInt(BitConverter.ToUInt16(image, start + offset + 12)) + BitConverter.ToUInt16(image, start + offset + 14)
        For index As Integer = 0 To count - 1
            Dim entry As Integer = start + offset + 16 + 8 * index
            Dim key As UInteger = BitConverter.ToUInt32(image, entry)
            Dim target As UInteger = BitConverter.ToUInt32(image, entry + 4)
            Dim id As ResourceId
            ' When the high bit is set, the low bits give the offset from the resource root of a
            ' name, stored as a UInt16 character count followed by UTF-16 characters.
            If (key And &H80000000UI) <> 0 Then
                Dim text As Integer = start + CInt(key And &H7FFFFFFFUI)
                id = New ResourceId(Encoding.Unicode.GetString(image, text + 2, 2 * BitConverter.ToUInt16(image, text)))
            Else
                id = New ResourceId(key)
            End If
            ' When the second field has its high bit set, it points to a subdirectory at that
            ' offset from the root, which is read recursively; otherwise it points to a 16-byte
            ' data entry holding an RVA, a size and a code page.
            If (target And &H80000000UI) <> 0 Then
                directory(id) = ReadDirectory(image, start, CInt(target And &H7FFFFFFFUI))
            Else
                Dim leaf As Integer = start + CInt(target)
                Dim bytes(BitConverter.ToInt32(image, leaf + 4) - 1) As Byte
                ' The data entry holds an RVA rather than a root offset, so it is converted
                ' through FileOffset.
                Array.Copy(image, FileOffset(image, BitConverter.ToUInt32(image, leaf)), bytes, 0, bytes.Length)
                directory(id) = New ResourceData With {.Bytes = bytes, .CodePage = BitConverter.ToUInt32(image, leaf + 8)}
            End If
        Next
        Return directory
    End Function

    ''' <summary>Named entries first, then ids in ascending order.</summary>
    Private Shared Function Ordered(ByVal directory As Dictionary(Of ResourceId, Object)) As List(Of ResourceId)
        Dim keys As New List(Of ResourceId)(directory.Keys)
        ' Names sort before numbers: names ordinally on their upper-case form, numbers by value.
        ' Keys 7455, "ABC" and 7304 come out as "ABC", 7304, 7455.
        keys.Sort(Function(a, b) If(a.IsNumber <> b.IsNumber, If(a.IsNumber, 1, -1),
                                    If(a.IsNumber, a.Id.CompareTo(b.Id), String.CompareOrdinal(a.Name.ToUpperInvariant(), b.Name.ToUpperInvariant()))))
        Return keys
    End Function

    ''' <summary>
    ''' Lays the tree out as a resource section: the directory tables, then the data entries, then
    ''' the names, then the data, which the entries address as RVAs.
    ''' </summary>
    Private Shared Function BuildSection(ByVal root As Dictionary(Of ResourceId, Object), ByVal rva As UInteger) As Byte()
        Dim directories As New List(Of Dictionary(Of ResourceId, Object)) From {root}
        Dim leaves As New List(Of ResourceData)
        Dim directoryOffsets As New List(Of Integer)
        Dim size As Integer = 0
        Dim nameSize As Integer = 0
        Dim index As Integer = 0
        ' The walk is breadth-first. Subdirectories are appended to the list being walked, so
        ' every table's offset is fixed before any table is written, and size ends at the end of
        ' the last table.
        While index < directories.Count
            directoryOffsets.Add(size)
            ' Each table takes a 16-byte header plus 8 bytes per entry, so a root holding one type
            ' takes 24 bytes.
            size += 16 + 8 * directories(index).Count
            For Each key As ResourceId In directories(index).Keys
                ' Each name costs a 2-byte length plus 2 bytes per character.
                If Not key.IsNumber Then nameSize += 2 + 2 * key.Name.Length
                If TypeOf directories(index)(key) Is ResourceData Then
                    leaves.Add(directories(index)(key))
                Else
                    directories.Add(directories(index)(key))
                End If
            Next
            index += 1
        End While
        Dim leafStart As Integer = size
        ' The 16-byte data entries follow the tables, and the names follow the entries: with 0x60
        ' bytes of tables and 3 leaves, entries start at 0x60 and names at 0x90.
        Dim nameOffset As Integer = leafStart + 16 * leaves.Count
        Dim dataOffsets As New List(Of Integer)
        ' Each data block starts on an 8-byte boundary and is padded up to the next one.
        size = Align(nameOffset + nameSize, 8)
        For Each leaf As ResourceData In leaves
            dataOffsets.Add(size)
            size = Align(size + leaf.Bytes.Length, 8)
        Next

        ' The array starts zeroed, which leaves each table's characteristics, time stamp and
        ' version fields, each data entry's reserved field and all padding at 0.
        Dim section(size - 1) As Byte
        For index = 0 To directories.Count - 1
            Dim table As Integer = directoryOffsets(index)
            Dim keys As List(Of ResourceId) = Ordered(directories(index))
            Dim named As Integer = keys.FindAll(Function(k) Not k.IsNumber).Count
            BitConverter.GetBytes(CUShort(named)).CopyTo(section, table + 12)
            BitConverter.GetBytes(CUShort(keys.Count - named)).CopyTo(section, table + 14)
            For Each key As ResourceId In keys
                ' Advancing first puts entry i at the table start + 16 + 8 * i, since the writes
                ' below go to table + 8 and table + 12.
                table += 8
                If key.IsNumber Then
                    BitConverter.GetBytes(key.Id).CopyTo(section, table + 8)
                Else
                    BitConverter.GetBytes(CUInt(nameOffset) Or &H80000000UI).CopyTo(section, table + 8)
                    BitConverter.GetBytes(CUShort(key.Name.Length)).CopyTo(section, nameOffset)
                    Encoding.Unicode.GetBytes(key.Name).CopyTo(section, nameOffset + 2)
                    nameOffset += 2 + 2 * key.Name.Length
                End If
                Dim value As Object = directories(index)(key)
                If TypeOf value Is ResourceData Then
                    ' IndexOf finds the very object collected above, because neither ResourceData
                    ' nor the dictionaries override Equals.
                    Dim leaf As Integer = leaves.IndexOf(value)
                    Dim entry As Integer = leafStart + 16 * leaf
                    BitConverter.GetBytes(CUInt(entry)).CopyTo(section, table + 12)
                    ' The entry stores the data's RVA: the section's rva plus the data's offset in
                    ' the tree.
                    BitConverter.GetBytes(rva + CUInt(dataOffsets(leaf))).CopyTo(section, entry)
                    BitConverter.GetBytes(leaves(leaf).Bytes.Length).CopyTo(section, entry + 4)
                    BitConverter.GetBytes(leaves(leaf).CodePage).CopyTo(section, entry + 8)
                    leaves(leaf).Bytes.CopyTo(section, dataOffsets(leaf))
                Else
                    ' Subdirectory offsets carry the high bit; data entry offsets do not.
                    BitConverter.GetBytes(CUInt(directoryOffsets(directories.IndexOf(value))) Or &H80000000UI).CopyTo(section, table + 12)
                End If
            Next
        Next
        Return section
    End Function

End Class
