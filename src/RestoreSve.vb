Imports System.IO
Imports System.Security
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading

''' <summary>
''' Opens up a data directory tree to the built-in Users group, then runs a DatabaseInitializer over
''' the tree's root and over each numbered subfolder. DoWork drives the sequence. ElevateDirectory
''' walks every folder recursively and hands each folder's files to ElevateFiles. The initializer
''' loop starts only after the whole tree has its rules. Any exception in DoWork ends the run, is
''' printed, and stays on screen for ten seconds.
''' </summary>
Public Class RestoreSve

#Region "Properties"
    Public Property DataDirectory As String

#End Region 'Properties

#Region "Constructors"

    Public Sub New(_data_directory As String)
        DataDirectory = _data_directory
    End Sub

#End Region 'Constructors

#Region "Methods"

    Public Sub DoWork()
        Try

            Dim korisnici As IdentityReference
            Console.WriteLine("Postavljam security...")
            ' Building the SID from the well-known type names the local Users group whatever the
            ' system language is, and a builtin SID needs no domain.
            korisnici = New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)

            ElevateDirectory(DataDirectory, korisnici)

            Console.WriteLine("Update baze...")
            ' The root directory itself is initialized first, with index 0.
            Dim cl As New DatabaseInitializer(0, DataDirectory)

            ' Only subfolders named exactly 0 to 100 are picked up: "7" gives
            ' DatabaseInitializer(7, DataDirectory\7), while "101" or "abc" is skipped.
            For i = 0 To 100
                If Directory.Exists(IO.Path.Combine(DataDirectory, i.ToString)) Then
                    cl = New DatabaseInitializer(i, System.IO.Path.Combine(DataDirectory, i.ToString))
                End If
            Next

        Catch ex As Exception
            Console.WriteLine(ex.Message)

            ' poruka može ostati na ekranu, no onda i ne rade update
            Thread.Sleep(10000)
            Exit Sub
        End Try
    End Sub

    Private Function DeleteMainDirectory() As Boolean
        Dim lRet As Boolean = True

        DeleteFiles(DataDirectory)
        Dim arrD As String() = Directory.GetDirectories(DataDirectory)
        For Each strDirects As String In arrD
            ' Files directly in DataDirectory were removed by DeleteFiles, and each subfolder goes
            ' here with all its contents.
            Microsoft.VisualBasic.FileIO.FileSystem.DeleteDirectory(strDirects, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Next

        Return lRet
    End Function

    Private Function DeleteFiles(ByVal dirName As String) As Boolean
        Dim lRet As Boolean = True

        Dim arrFiles As String() = Directory.GetFiles(dirName)
        For Each strFile As String In arrFiles
            Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(strFile)
        Next

        Return lRet
    End Function

    Private Function ElevateDirectory(ByVal dirName As String, korisnici As IdentityReference) As Boolean
        Dim lRet As Boolean = True

        Dim _dirInfo As New DirectoryInfo(dirName)

        ' Attributes are reset to Normal, which clears read-only and hidden, before the rule is
        ' written.
        _dirInfo.Attributes = FileAttributes.Normal
        Dim _dirSecurity As DirectorySecurity = _dirInfo.GetAccessControl()
        ' The rule has no inheritance flags, so it covers only this folder, and files and
        ' subfolders get their own rules below.
        _dirSecurity.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
        _dirInfo.SetAccessControl(_dirSecurity)
        ElevateFiles(dirName, korisnici)

        For Each folder As String In Directory.GetDirectories(dirName)
            ElevateDirectory(folder, korisnici)
        Next

        Return lRet
    End Function

    Public Function ElevateFiles(ByVal dirName As String, korisnici As IdentityReference) As Boolean
        Dim lRet As Boolean
        ' Only files directly inside dirName are handled here, and nested folders arrive through
        ' ElevateDirectory's recursion.
        For Each strFile As String In Directory.GetFiles(dirName)

            Dim _fileInfo As New FileInfo(strFile)

            _fileInfo.Attributes = FileAttributes.Normal
            Dim _fileSecurity As FileSecurity = _fileInfo.GetAccessControl()
            _fileSecurity.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            _fileInfo.SetAccessControl(_fileSecurity)

        Next

        Return lRet
    End Function

#End Region 'Methods

End Class
