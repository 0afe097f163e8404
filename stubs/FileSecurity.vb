' Stand-in for Windows file security, compiled in only where the build does not run on Windows.
' Mono reads and writes Windows ACLs only on Windows and throws PlatformNotSupportedException
' elsewhere, so these classes take the place of System.IO's Directory, DirectoryInfo and FileInfo
' for the program's own calls. The file work goes to System.IO; the security rules are kept in
' memory for each full path and never reach the disk.

Friend Class Directory
    Public Shared Function Exists(path As String) As Boolean
        Return IO.Directory.Exists(path)
    End Function

    Public Shared Function CreateDirectory(path As String) As DirectoryInfo
        IO.Directory.CreateDirectory(path)
        Return New DirectoryInfo(path)
    End Function

    Public Shared Function GetDirectories(path As String) As String()
        Return IO.Directory.GetDirectories(path)
    End Function

    Public Shared Function GetFiles(path As String) As String()
        Return IO.Directory.GetFiles(path)
    End Function

    Public Shared Function GetAccessControl(path As String) As Security.AccessControl.DirectorySecurity
        Return New DirectoryInfo(path).GetAccessControl()
    End Function

    Public Shared Sub SetAccessControl(path As String, security As Security.AccessControl.DirectorySecurity)
        Call New DirectoryInfo(path).SetAccessControl(security)
    End Sub
End Class

Friend Class DirectoryInfo
    Inherits ZapisSigurnosti(Of Security.AccessControl.DirectorySecurity)

    Public Sub New(path As String)
        MyBase.New(New IO.DirectoryInfo(path))
    End Sub
End Class

Friend Class FileInfo
    Inherits ZapisSigurnosti(Of Security.AccessControl.FileSecurity)

    Public Sub New(path As String)
        MyBase.New(New IO.FileInfo(path))
    End Sub
End Class

Friend MustInherit Class ZapisSigurnosti(Of T As {Security.AccessControl.ObjectSecurity, New})
    Private Shared ReadOnly Pravila As New Dictionary(Of String, T)
    Private ReadOnly info As IO.FileSystemInfo
    Private ReadOnly kljuc As String

    Protected Sub New(info As IO.FileSystemInfo)
        Me.info = info
        kljuc = info.FullName.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Sub

    Public WriteOnly Property Attributes As IO.FileAttributes
        Set(value As IO.FileAttributes)
            info.Attributes = value
        End Set
    End Property

    ' What SetAccessControl stored for this path, or a new, empty rule set.
    Public Function GetAccessControl() As T
        Dim pravilo As T = Nothing
        If Pravila.TryGetValue(kljuc, pravilo) Then Return pravilo
        Return New T()
    End Function

    Public Sub SetAccessControl(security As T)
        Pravila(kljuc) = security
    End Sub
End Class
