' Stand-in for Windows file security, compiled in only where the build does not run on Windows.
' Mono reads and writes Windows ACLs only on Windows and throws PlatformNotSupportedException
' elsewhere, so these classes take the place of System.IO's Directory, DirectoryInfo and FileInfo
' for the program's own calls. The file work goes to System.IO; the security rules are kept in
' memory for each full path and never reach the disk.

Friend Module SecurityPravila
    Friend ReadOnly Pravila As New Dictionary(Of String, Security.AccessControl.ObjectSecurity)

    Friend Function Kljuc(path As String) As String
        Return IO.Path.GetFullPath(path.Replace("\"c, IO.Path.DirectorySeparatorChar))
    End Function

    Friend Function Procitaj(Of T As {Security.AccessControl.ObjectSecurity, New})(path As String) As T
        Dim pravilo As Security.AccessControl.ObjectSecurity = Nothing
        If Pravila.TryGetValue(Kljuc(path), pravilo) Then Return DirectCast(pravilo, T)
        Return New T()
    End Function
End Module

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
        Return Procitaj(Of Security.AccessControl.DirectorySecurity)(path)
    End Function

    Public Shared Sub SetAccessControl(path As String, security As Security.AccessControl.DirectorySecurity)
        Pravila(Kljuc(path)) = security
    End Sub
End Class

Friend Class DirectoryInfo
    Private ReadOnly info As IO.DirectoryInfo

    Public Sub New(path As String)
        info = New IO.DirectoryInfo(path)
    End Sub

    Public WriteOnly Property Attributes As IO.FileAttributes
        Set(value As IO.FileAttributes)
            info.Attributes = value
        End Set
    End Property

    Public Function GetAccessControl() As Security.AccessControl.DirectorySecurity
        Return Directory.GetAccessControl(info.FullName)
    End Function

    Public Sub SetAccessControl(security As Security.AccessControl.DirectorySecurity)
        Directory.SetAccessControl(info.FullName, security)
    End Sub
End Class

Friend Class FileInfo
    Private ReadOnly info As IO.FileInfo

    Public Sub New(path As String)
        info = New IO.FileInfo(path)
    End Sub

    Public WriteOnly Property Attributes As IO.FileAttributes
        Set(value As IO.FileAttributes)
            info.Attributes = value
        End Set
    End Property

    Public Function GetAccessControl() As Security.AccessControl.FileSecurity
        Return Procitaj(Of Security.AccessControl.FileSecurity)(info.FullName)
    End Function

    Public Sub SetAccessControl(security As Security.AccessControl.FileSecurity)
        Pravila(Kljuc(info.FullName)) = security
    End Sub
End Class
