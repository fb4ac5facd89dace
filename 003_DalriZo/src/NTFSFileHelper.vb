Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' File identity on NTFS (file index, link count, volume serial number) and hard links. The file
''' index plus the volume serial number identify one file; hard links share that identity. On a
''' volume that is not NTFS the four values are stored as zeros.
''' </summary>
Public Class NTFSFileHelper

    ''' <summary>
    ''' Unique index of a file for the indexer: index high and low parts, number of links and
    ''' volume serial number, the order IndexerEngine packs and stores them in. Zeros when the file
    ''' is not on NTFS or cannot be opened.
    ''' </summary>
    Public Shared Sub GetIndexerFileUniqueIndex(ByVal sFullName As String, ByRef nIndexHigh As Long, ByRef nIndexLow As Long, ByRef nNumberOfLinks As Integer, ByRef nDriveSN As Integer)
        Try
            GetUniqueIndex(sFullName, nIndexHigh, nIndexLow, nNumberOfLinks, nDriveSN)
        Catch ex As Exception
            If Not TypeOf (ex) Is IOException And Not TypeOf (ex) Is UnauthorizedAccessException Then IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The same values for a downloaded file; errors go to the toolbar log.
    ''' </summary>
    Public Shared Sub GetFileUniqueIndex(ByVal sFullName As String, ByRef nIndexHigh As Long, ByRef nIndexLow As Long, ByRef nNumberOfLinks As Integer, ByRef nDriveSN As Integer)
        Try
            GetUniqueIndex(sFullName, nIndexHigh, nIndexLow, nNumberOfLinks, nDriveSN)
        Catch ex As Exception
            If Not TypeOf (ex) Is IOException And Not TypeOf (ex) Is UnauthorizedAccessException Then toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    Private Shared Sub GetUniqueIndex(ByVal sFullName As String, ByRef nIndexHigh As Long, ByRef nIndexLow As Long, ByRef nNumberOfLinks As Integer, ByRef nDriveSN As Integer)
        nIndexHigh = 0
        nIndexLow = 0
        nNumberOfLinks = 0
        nDriveSN = 0
        If Not IsNTFS(sFullName) Then Exit Sub
        Using FileStrm As New FileStream(sFullName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim typFileInfo As BY_HANDLE_FILE_INFORMATION
            If FileStrm.SafeFileHandle.IsInvalid OrElse Not GetFileInformationByHandle(FileStrm.SafeFileHandle, typFileInfo) Then Exit Sub
            nIndexHigh = typFileInfo.nFileIndexHigh
            nIndexLow = typFileInfo.nFileIndexLow
            nNumberOfLinks = typFileInfo.nNumberOfLinks
            nDriveSN = typFileInfo.dwVolumeSerialNumber
        End Using
    End Sub

    ''' <summary>
    ''' True when the fixed or removable volume holding the path (the drive whose root is the
    ''' longest prefix of the full path) is formatted NTFS.
    ''' </summary>
    Public Shared Function IsNTFS(ByVal sPath As String) As Boolean
        Try
            Dim sep As String = Path.DirectorySeparatorChar
            Dim cmp As StringComparison = If(sep = "\", StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            Dim full As String = Path.GetFullPath(sPath).TrimEnd(Path.DirectorySeparatorChar) & sep
            Dim best As DriveInfo = Nothing
            Dim bestLen As Integer = 0
            For Each d As DriveInfo In DriveInfo.GetDrives
                Dim root As String = d.Name.TrimEnd(Path.DirectorySeparatorChar) & sep
                If full.StartsWith(root, cmp) AndAlso root.Length > bestLen Then
                    best = d
                    bestLen = root.Length
                End If
            Next
            Return best IsNot Nothing AndAlso best.IsReady AndAlso String.Equals(best.DriveFormat, "NTFS", StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the target file by a hard link to the source file, so both names share one copy
    ''' of the data. The target is kept under a temporary name until the link exists and is put
    ''' back when linking fails; the failure is thrown to the caller.
    ''' </summary>
    Public Shared Sub HardLinkReplace(ByVal sourceFile As String, ByVal targetFile As String)
        Dim backup As String = Nothing
        If File.Exists(targetFile) Then
            backup = targetFile & "." & Guid.NewGuid.ToString("N") & ".tmp"
            File.Move(targetFile, backup)
        End If
        Try
            Dim ok As Boolean
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                ok = CreateHardLink(targetFile, sourceFile, IntPtr.Zero)
            Else
                ok = (link(sourceFile, targetFile) = 0)
            End If
            If Not ok Then Throw New IOException(String.Format("Cannot link {0} to {1} (error {2})", targetFile, sourceFile, Marshal.GetLastWin32Error))
        Catch
            If backup IsNot Nothing Then File.Move(backup, targetFile)
            Throw
        End Try
        If backup IsNot Nothing Then File.Delete(backup)
    End Sub

#Region " Native calls "
    Private Structure FILETIME
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' Field order and widths follow the Win32 BY_HANDLE_FILE_INFORMATION record.
    ''' </summary>
    Private Structure BY_HANDLE_FILE_INFORMATION
        Public dwFileAttributes As Integer
        Public ftCreationTime As FILETIME
        Public ftLastAccessTime As FILETIME
        Public ftLastWriteTime As FILETIME
        Public dwVolumeSerialNumber As Integer
        Public nFileSizeHigh As Integer
        Public nFileSizeLow As Integer
        Public nNumberOfLinks As Integer
        Public nFileIndexHigh As UInteger
        Public nFileIndexLow As UInteger
    End Structure

    <DllImport("kernel32", SetLastError:=True)>
    Private Shared Function GetFileInformationByHandle(ByVal hFile As Microsoft.Win32.SafeHandles.SafeFileHandle, ByRef lpFileInformation As BY_HANDLE_FILE_INFORMATION) As Boolean
    End Function

    <DllImport("kernel32", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Private Shared Function CreateHardLink(ByVal lpFileName As String, ByVal lpExistingFileName As String, ByVal lpSecurityAttributes As IntPtr) As Boolean
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function link(ByVal oldpath As String, ByVal newpath As String) As Integer
    End Function
#End Region

End Class
