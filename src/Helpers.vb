Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' File and window helpers that Form1 calls.
''' </summary>
Public Module Helpers

    ''' <summary>Makes the folder when it is not there.</summary>
    Public Sub CreateDirectory(ByVal folder As String)
        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Windows lets a file in use be renamed but not overwritten, so the live file is first renamed
    ''' aside into folder under name, with a number added while that name is taken, then source is
    ''' copied to the live path. Source stays where it is.
    ''' </summary>
    Public Sub CopyRename(ByVal live As String, ByVal source As String, ByVal folder As String, ByVal name As String)
        Dim aside As String = Path.Combine(folder, name)
        Dim number As Integer = 0
        While File.Exists(aside)
            number += 1
            aside = Path.Combine(folder, name & "." & number)
        End While
        File.Move(live, aside)
        File.Copy(source, live)
    End Sub

    ''' <summary>Copies source to destination, replacing it when overwrite is True.</summary>
    Public Sub CopyRename(ByVal source As String, ByVal destination As String, ByVal overwrite As Boolean)
        File.Copy(source, destination, overwrite)
    End Sub

    ''' <summary>Ends the process with the exit code.</summary>
    <DllImport("kernel32.dll")>
    Public Function TerminateProcess(ByVal hProcess As IntPtr, ByVal uExitCode As UInteger) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    <DllImport("dwmapi.dll")>
    Private Function DwmIsCompositionEnabled(<MarshalAs(UnmanagedType.Bool)> ByRef enabled As Boolean) As Integer
    End Function

    <DllImport("dwmapi.dll")>
    Public Function DwmEnableBlurBehindWindow(ByVal hWnd As IntPtr, ByRef blurBehind As DWM_BLURBEHIND) As Integer
    End Function

    ''' <summary>True only on Windows Vista or later with DWM composition on.</summary>
    Public Function IsAeroDwmGlass() As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 Then Return False
        Dim enabled As Boolean = False
        DwmIsCompositionEnabled(enabled)
        Return enabled
    End Function

    <StructLayout(LayoutKind.Sequential)>
    Public Structure DWM_BLURBEHIND
        Public dwFlags As Integer
        <MarshalAs(UnmanagedType.Bool)> Public fEnable As Boolean
        Public hRgnBlur As IntPtr
        <MarshalAs(UnmanagedType.Bool)> Public fTransitionOnMaximized As Boolean

        Public Sub New(ByVal dwFlags As Integer, ByVal fEnable As Boolean, ByVal hRgnBlur As IntPtr, ByVal fTransitionOnMaximized As Boolean)
            Me.dwFlags = dwFlags
            Me.fEnable = fEnable
            Me.hRgnBlur = hRgnBlur
            Me.fTransitionOnMaximized = fTransitionOnMaximized
        End Sub
    End Structure

End Module
