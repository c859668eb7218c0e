Imports System.IO

''' <summary>
''' Brings the header checksum of an edited PE file up to date.
''' </summary>
Public Class RestoreDefaultDesktop

    ''' <summary>
    ''' Sums the file's 16-bit words with the carries folded back in, the CheckSum field itself
    ''' counted as zero, adds the file's length and writes the result into the CheckSum field.
    ''' </summary>
    Public Shared Sub Scan(ByVal file As String)
        Dim bytes As Byte() = System.IO.File.ReadAllBytes(file)
        Dim checksumOffset As Integer = ImageResource.OptionalHeaderOffset(bytes) + 64
        Dim sum As ULong = 0
        For i As Integer = 0 To bytes.Length - 1 Step 2
            If i = checksumOffset OrElse i = checksumOffset + 2 Then Continue For
            sum += bytes(i) + If(i + 1 < bytes.Length, CULng(bytes(i + 1)) << 8, 0UL)
            sum = (sum And &HFFFFUL) + (sum >> 16)
        Next
        sum = (sum And &HFFFFUL) + (sum >> 16)
        Dim checksum As UInteger = CUInt(sum + CULng(bytes.Length))
        Using stream As New FileStream(file, FileMode.Open, FileAccess.Write)
            stream.Position = checksumOffset
            stream.Write(BitConverter.GetBytes(checksum), 0, 4)
        End Using
    End Sub

End Class
