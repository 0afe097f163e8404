Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Text
Imports System.IO
Imports System.Environment
Imports System.IO.Compression

Module Module1
    ''' <summary>
    ''' Main turns its arguments into one command string of the form action*field*field*field. It
    ''' runs the matching action, then unpacks any pending Updater.zip next to the executable. Each
    ''' action catches and shows its own errors, except RESTORE. If RESTORE throws, Main ends before
    ''' the package step runs.
    ''' </summary>
    Sub Main()
        Dim strArg As String = String.Empty
        ' Arguments are joined with no separator, so a caller may split one command over several
        ' arguments. For example, "UPDATE*0" and "*0" together give "UPDATE*0*0". Empty arguments
        ' add nothing.
        If My.Application.CommandLineArgs IsNot Nothing AndAlso My.Application.CommandLineArgs.Count > 0 Then
            Dim MySB As New StringBuilder
            For Each arg As String In My.Application.CommandLineArgs
                If arg.Length > 0 Then
                    ' The literal token <SPACE> becomes a real space. This lets a path with spaces
                    ' travel inside one argument: "MOVE*C:\Old<SPACE>Data¸D:\New" becomes
                    ' "MOVE*C:\Old Data¸D:\New".
                    MySB.Append(arg.Replace("<SPACE>", " "))
                End If
            Next
            strArg = MySB.ToString
        End If

        ' With no usable arguments, a default UPDATE command is built for the shared data folder
        ' under CommonApplicationData. Every number from 1 to 100 is tested and gaps are skipped.
        ' If only folders 1 and 3 exist, the result is "UPDATE*0*0|1|3*<data folder>". That splits
        ' into four fields, which is the length the UPDATE case needs before it sets permissions.
        If strArg.Length = 0 Then
            Dim _DataPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje")

            strArg = "UPDATE*0*0"
            For i As Integer = 1 To 100
                If System.IO.Directory.Exists(System.IO.Path.Combine(_DataPath, i.ToString)) Then
                    strArg = strArg & "|" & i.ToString
                End If
            Next i
            strArg = strArg & "*" & _DataPath
        End If

        ' After splitting, field 0 is the action and field 1 is the action's data. For UPDATE,
        ' field 2 is the database list and field 3 is the install or data path. Fields that an
        ' action reads but the command lacks raise IndexOutOfRangeException.
        Dim args() As String = strArg.Split("*".ToCharArray)

        Dim akcija As String = args(0)

        ' An action name that matches no case does nothing here, and execution goes straight on to
        ' the update package step.
        Select Case akcija
            Case "MojERacun"
                ' The data field is split on the same separator character that MOVE and LICENCA
                ' use. Nothing else is done for this action before the package step.
                Dim podaci As String() = args(1).Split("¸".ToCharArray)

            Case "UPDATE"
                ' This stays Nothing unless exactly four fields arrived, so the permission step
                ' below runs only when a path was given.
                Dim strPutDoInstalacionogFoldera As String = Nothing
                If args.Length = 4 Then
                    strPutDoInstalacionogFoldera = args(3)
                    Try
                        ' This is the well-known local Users group. Builtin SIDs need no domain
                        ' SID, hence Nothing. A failure to set file permissions is swallowed on
                        ' purpose, so that database initialisation below still runs.
                        Dim korisnici As New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)
                        FilesSecurity(korisnici, strPutDoInstalacionogFoldera)
                    Catch ex As Exception

                    End Try
                End If

                Try
                    ' Field 2 is either one number or a "|"-separated list. Entry "0" means the
                    ' root data folder and any other number means that numbered subfolder. "0|1|3"
                    ' gives initializers for (0, path), (1, path\1) and (3, path\3). A non-numeric
                    ' entry makes CInt throw; the message is shown and the remaining entries are
                    ' skipped.
                    If args(2).Length > 0 Then
                        If args(2).Contains("|") Then
                            Dim u() As String = args(2).Split("|".ToCharArray)
                            For i As Integer = 0 To u.Length - 1
                                ' The entry is compared as text, so only the exact string "0"
                                ' selects the root folder. "00" would be treated as subfolder 00.
                                If u(i) = "0" Then
                                    Dim otv As New DatabaseInitializer(CInt(u(i)), strPutDoInstalacionogFoldera)
                                Else
                                    ' Path.Combine inserts the separator, so a path given with or
                                    ' without a trailing backslash both produce path\n.
                                    Dim otv As New DatabaseInitializer(CInt(u(i)), Path.Combine(strPutDoInstalacionogFoldera, u(i)))
                                End If
                            Next
                        Else
                            ' With no "|" the single value is used as the number, and the path is
                            ' passed unchanged whatever the number is.
                            Dim otv As New DatabaseInitializer(CInt(args(2)), strPutDoInstalacionogFoldera)
                        End If
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            ' MOVE copies data from an old location to a new one. The order is: prepare and copy
            ' into the new root, create the fiscal folders, initialise the root database, then the
            ' numbered ones, and set file permissions last. Setting permissions last means files
            ' copied in the earlier steps also receive the Users rule.
            Case "MOVE"

                Try
                    Dim korisnici As IdentityReference = New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)

                    ' The data field holds "old path¸new path". Element 0 is the source and
                    ' element 1 is the destination. A missing separator throws here, and the outer
                    ' Catch shows it.
                    Dim podaci() As String = args(1).Split("¸".ToCharArray)
                    MoveDirektoriji(podaci(0), podaci(1), korisnici)
                    FiskalizacijaDirektoriji(podaci(0), podaci(1), korisnici)
                    Dim otv As New DatabaseInitializer(0, podaci(1))

                    ' This inner Try means a failing database initialisation still lets
                    ' FilesSecurity run afterwards.
                    Try
                        For i As Integer = 1 To 100
                            ' The scan stops at the first number without a Baza.db. With databases
                            ' in 1, 2 and 4, only 1 and 2 are initialised.
                            If File.Exists(podaci(1) & "\" & i.ToString & "\Baza.db") = False Then Exit For
                            Dim otv1 As New DatabaseInitializer(i, System.IO.Path.Combine(podaci(1), i.ToString))

                        Next
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    FilesSecurity(korisnici, podaci(1))

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            ' LICENCA prepares the folder tree for one numbered company, then initialises
            ' databases and grants file permissions in the same order as MOVE. The data field is
            ' "data path¸number".
            Case "LICENCA"
                Try
                    Dim korisnici As IdentityReference = New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)

                    Dim podaci() As String = args(1).Split("¸".ToCharArray)

                    ' CInt throws on a non-numeric number. The outer Catch reports it, and nothing
                    ' after this call runs.
                    LicencaDirektoriji(podaci(0), CInt(podaci(1)), korisnici)

                    Dim otv As New DatabaseInitializer(0, podaci(0))

                    Try
                        For i As Integer = 1 To 100
                            ' Same stop-at-first-gap rule as in MOVE, but here the path is joined
                            ' with a literal backslash.
                            If File.Exists(podaci(0) & "\" & i.ToString & "\Baza.db") = False Then Exit For

                            Dim otv1 As New DatabaseInitializer(i, podaci(0) & "\" & i.ToString)

                        Next
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    ' FilesSecurity walks the numbered subfolders itself, so one call covers the
                    ' root and folders 1, 2 and so on up to the first gap.
                    FilesSecurity(korisnici, podaci(0))

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Case "RESTORE"
                ' RESTORE passes the whole data field to RestoreSve and runs it outside any Try
                ' here.
                Dim restore_ As New RestoreSve(args(1))
                restore_.DoWork()

        End Select

        ' A pending update package is looked for in the shared data folder, whatever action ran
        ' before.
        Dim strPutDoFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "Updater.zip")

        ' Updater.exe is written into the folder of the running assembly, replacing any existing
        ' copy.
        Dim strExecutingDirectory As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Try
            If File.Exists(strPutDoFile) = True Then
                DecompressFile(strPutDoFile, System.IO.Path.Combine(strExecutingDirectory, "Updater.exe"))
                ' The package is removed after unpacking, so the next run does not unpack it
                ' again.
                File.Delete(strPutDoFile)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' DecompressFile reads the whole gzip stream into memory and writes it to the destination. The
    ''' size stored in the gzip trailer is used to pre-size the buffer. A missing source file throws
    ''' to the caller. Every other error is shown in a message box and not rethrown, so the caller
    ''' carries on.
    ''' </summary>
    Public Sub DecompressFile(sourceFile As String, destinationFile As String)

        If Not System.IO.File.Exists(sourceFile) Then
            ' This check sits outside the Try, so the exception reaches the caller. In Main, that
            ' caller's Catch shows the message.
            Throw New FileNotFoundException()
        End If

        Dim fsIn As System.IO.FileStream = Nothing
        Dim fsOut As System.IO.FileStream = Nothing
        Dim gzip As GZipStream = Nothing

        Dim buffer As Byte() = Nothing
        Dim origByteCnt As Integer = 0
        Dim readByteCnt As Integer = 0
        Dim origSize As Int32
        Dim data As Byte()

        Try
            fsIn = New System.IO.FileStream(sourceFile, System.IO.FileMode.Open)
            ' leaveOpen is True, so closing gzip does not close fsIn. Each stream is therefore
            ' closed separately in Finally.
            gzip = New GZipStream(fsIn, CompressionMode.Decompress, True)

            ' VB array bounds are inclusive, so this makes five bytes. Only the first four are
            ' filled and read.
            buffer = New [Byte](4) {}
            ' The gzip format keeps the uncompressed length, modulo 2^32 and little-endian, in the
            ' last four bytes of the file. The position is moved there to read it before decoding.
            Dim lenLeft As Integer = CInt(fsIn.Length) - 4
            fsIn.Position = lenLeft
            fsIn.Read(buffer, 0, 4)
            ' Rewinding is required because the decoder must start at the gzip header. Without it,
            ' gzip.Read would begin at end of file and fail.
            fsIn.Position = 0

            ' BitConverter.ToInt32 takes the bytes in machine order, which matches the trailer on
            ' little-endian hardware. Trailer bytes 00 10 00 00 give 4096.
            origSize = BitConverter.ToInt32(buffer, 0)
            ' ReDim gives origSize + 100 elements. For 4096 that is 4196, leaving room for the
            ' last 100-byte read without resizing.
            ReDim data(origSize + 99)

            ' Each pass makes sure at least 100 free bytes follow the filled part, then reads up
            ' to 100 more. Take origSize 250: the array has 350 elements, and reads return 100,
            ' 100 and 50. At count 250 the length 350 is still enough, the next read returns 0,
            ' and the loop ends. If the trailer understates the size, Array.Resize grows the array
            ' as needed.
            Do
                If data.Length < origByteCnt + 100 Then
                    Array.Resize(data, origByteCnt + 100)
                End If
                ' Read may return fewer than 100 bytes, so only the returned count advances the
                ' offset.
                readByteCnt = gzip.Read(data, origByteCnt, 100)
                If readByteCnt = 0 Then
                    Exit Do
                End If
                origByteCnt = origByteCnt + readByteCnt
            Loop

            ' Any previous file is removed first, so the new one is written from empty.
            If System.IO.File.Exists(destinationFile) Then
                System.IO.File.Delete(destinationFile)
            End If

            fsOut = New System.IO.FileStream(destinationFile, System.IO.FileMode.Create)
            ' Only origByteCnt bytes are written, so the spare padding at the end of the array
            ' never reaches the file.
            fsOut.Write(data, 0, origByteCnt)
            fsOut.Flush()
        Catch ex As Exception

            ' The error is only displayed. Main then goes on to delete the package whatever
            ' happened here.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "An Error occured during compression")


        Finally
            ' Finally runs on success and on error. Each stream is closed only if it was opened
            ' before the failure point.
            If fsIn IsNot Nothing Then

                fsIn.Close()
            End If
            If gzip IsNot Nothing Then
                gzip.Close()
            End If
            If fsOut IsNot Nothing Then
                fsOut.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the EnableLUA policy value from HKLM. The result is True only when its text is exactly
    ''' "1". A missing value gives False. If reading throws, the empty Catch ends the function
    ''' without a Return, and a Boolean function then yields False.
    ''' </summary>
    Private Function UACEnabled() As Boolean
        Try

            Dim VarLua As Object = My.Computer.Registry.GetValue( _
"HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLUA", Nothing)

            If Not VarLua Is Nothing Then
                If VarLua.ToString = "1" Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return False

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Napravi od Licencnog Broja direktorije i dodijeli im ovlasti
    ''' </summary>
    Private Function LicencaDirektoriji(DataPath As String, id_firme As Integer, korisnici As IdentityReference) As Byte

        ' Prepares DataPath\id. Each folder is created if absent and always given a Users
        ' full-control rule. Then subfolders are added under the fixed shared data root through
        ' NapraviPodDirektorije, and Fiskalizacija with OUT and IN under DataPath\id. No value is
        ' assigned to the result, so callers get 0.
        Dim Security As DirectorySecurity
        If File.Exists(System.IO.Path.Combine(DataPath, id_firme.ToString)) = False Then
            Dim MainDir As DirectoryInfo
            ' Directory.CreateDirectory returns the existing folder rather than failing when the
            ' folder is already there, so this branch also works on an existing folder.
            MainDir = Directory.CreateDirectory(System.IO.Path.Combine(DataPath, id_firme.ToString))
            ' Setting Normal clears flags such as ReadOnly and Hidden on the folder.
            MainDir.Attributes = FileAttributes.Normal
            Security = MainDir.GetAccessControl
            ' This FileSystemAccessRule constructor sets no inheritance flags. The rule therefore
            ' covers only this folder, which is why each subfolder below gets its own rule.
            ' SetAccessControl needs the right to change the ACL and throws
            ' UnauthorizedAccessException without it.
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            MainDir.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString))
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString), Security)
        End If

        ' NapraviPodDirektorije builds its paths from CommonApplicationData, not from DataPath. If
        ' DataPath points elsewhere, Slike, Backup and MojERacun end up in the shared folder, not
        ' beside Fiskalizacija.
        NapraviPodDirektorije(id_firme)

        ' The parent is handled before OUT and IN, so it receives its own rule. CreateDirectory on
        ' a child would otherwise create the parent silently, without one.
        If Not Directory.Exists(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija")) Then
            Dim FSDir As DirectoryInfo
            FSDir = Directory.CreateDirectory(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija"))
            FSDir.Attributes = FileAttributes.Normal
            Security = FSDir.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDir.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija"))
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija"), Security)
        End If
        ' OUT and IN get the same create-or-update treatment, so running this again only adds the
        ' rule again and never fails on an existing folder.
        If Not Directory.Exists(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "OUT")) Then
            Dim FSDirOut As DirectoryInfo
            FSDirOut = Directory.CreateDirectory(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "OUT"))
            FSDirOut.Attributes = FileAttributes.Normal
            Security = FSDirOut.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDirOut.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "OUT"))
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "OUT"), Security)
        End If

        If Not Directory.Exists(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "IN")) Then
            Dim FSDirIn As DirectoryInfo
            FSDirIn = Directory.CreateDirectory(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "IN"))
            FSDirIn.Attributes = FileAttributes.Normal
            Security = FSDirIn.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDirIn.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "IN"))
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(System.IO.Path.Combine(DataPath, id_firme.ToString, "Fiskalizacija", "IN"), Security)
        End If

    End Function

    ''' <summary>
    ''' Napravi poddirektorije (TEMP, Slike, Backup, MojERacun) i dodijeli im ovlasti
    ''' </summary>
    ''' <param name="id_firme">Sifra firme</param>
    Public Function NapraviPodDirektorije(Optional ByVal id_firme As Integer = 0) As Byte

        ' Zero means the shared data root, where TEMP, Slike, Backup and MojERacun are ensured.
        ' Any other number means that company's subfolder, where Slike, Backup and MojERacun are
        ' ensured. At the root, existing TEMP, Slike and MojERacun are re-secured, but Backup is
        ' only secured when created. In a company folder, each folder is only secured when
        ' created. No result is assigned, so callers get 0.
        If id_firme = 0 Then
            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "TEMP")) = False Then
                Dim FSDirInsDirTemp As DirectoryInfo
                FSDirInsDirTemp = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "TEMP"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                ' A new Users SID is built for every rule. The second argument is Nothing because
                ' builtin SIDs need no domain.
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)
            Else
                ' For an existing folder, its attributes are reset to Normal and the Users rule is
                ' added again. This re-applies access to a folder that an earlier install created.
                Dim FSDirInsDirTemp As New DirectoryInfo(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "TEMP"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)
            End If

            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "Slike")) = False Then
                Dim FSDirSlike As DirectoryInfo
                FSDirSlike = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "Slike"))
                FSDirSlike.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirSlike.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirSlike.SetAccessControl(Security)
            Else
                Dim FSDirSlike As New DirectoryInfo(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "Slike"))
                FSDirSlike.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirSlike.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirSlike.SetAccessControl(Security)
            End If

            ' Unlike TEMP and Slike, an existing Backup folder is left untouched, so it keeps
            ' whatever ACL it already has.
            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "Backup")) = False Then
                Dim FSDirInsDirTemp As DirectoryInfo
                FSDirInsDirTemp = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "Backup"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)
            End If

            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "MojERacun")) = False Then
                Dim FSDirInsDirTemp As DirectoryInfo
                FSDirInsDirTemp = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "MojERacun"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)

                ' IN and OUT are created only in the same pass that creates MojERacun itself. If
                ' MojERacun already exists without them, they are not added.
                Dim ERAC_IN As DirectoryInfo
                ERAC_IN = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "MojERacun", "IN"))
                ERAC_IN.Attributes = FileAttributes.Normal
                Security = ERAC_IN.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                ERAC_IN.SetAccessControl(Security)

                Dim ERAC_OUT As DirectoryInfo
                ERAC_OUT = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "MojERacun", "OUT"))
                ERAC_OUT.Attributes = FileAttributes.Normal
                Security = ERAC_OUT.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                ERAC_OUT.SetAccessControl(Security)

            Else
                ' An existing MojERacun is re-secured, but its IN and OUT children are neither
                ' checked nor given a rule here.
                Dim FSDirInsDirTemp As New DirectoryInfo(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", "MojERacun"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)
            End If
        Else
            ' CreateDirectory also makes any missing intermediate folders, such as the numbered
            ' company folder itself. Those folders get no explicit rule from this method.
            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "Slike")) = False Then
                Dim FSDirInsDirTemp As DirectoryInfo
                FSDirInsDirTemp = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "Slike"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)
            End If

            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "Backup")) = False Then
                Dim FSDirInsDirTemp As DirectoryInfo
                FSDirInsDirTemp = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "Backup"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)
            End If

            If Directory.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "MojERacun")) = False Then
                Dim FSDirInsDirTemp As DirectoryInfo
                FSDirInsDirTemp = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "MojERacun"))
                FSDirInsDirTemp.Attributes = FileAttributes.Normal
                Dim Security As DirectorySecurity = FSDirInsDirTemp.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                FSDirInsDirTemp.SetAccessControl(Security)

                Dim ERAC_IN As DirectoryInfo
                ERAC_IN = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "MojERacun", "IN"))
                ERAC_IN.Attributes = FileAttributes.Normal
                Security = ERAC_IN.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                ERAC_IN.SetAccessControl(Security)

                Dim ERAC_OUT As DirectoryInfo
                ERAC_OUT = Directory.CreateDirectory(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje", id_firme.ToString, "MojERacun", "OUT"))
                ERAC_OUT.Attributes = FileAttributes.Normal
                Security = ERAC_OUT.GetAccessControl
                Security.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing), FileSystemRights.FullControl, AccessControlType.Allow))
                ERAC_OUT.SetAccessControl(Security)
            End If
        End If


    End Function

    ''' <summary>
    ''' Ensures Fiskalizacija with OUT and IN under DataPath, then under each numbered subfolder
    ''' from 1 to 10 that exists. Every folder gets the Users full-control rule whether new or
    ''' existing. Paths mix "/" and "\"; Windows accepts both as separators. Only DataPath is read.
    ''' No result is assigned, so callers get 0.
    ''' </summary>
    Private Function FiskalizacijaDirektoriji(_StariPutDoBaze As String, DataPath As String, korisnici As IdentityReference) As Byte

        Dim Security As DirectorySecurity
        ' Same create-or-update pattern as in LicencaDirektoriji, but rooted at DataPath itself
        ' rather than a company subfolder.
        If Not Directory.Exists(DataPath & "/Fiskalizacija") Then
            Dim FSDir As DirectoryInfo
            FSDir = Directory.CreateDirectory(DataPath & "/Fiskalizacija")
            FSDir.Attributes = FileAttributes.Normal
            Security = FSDir.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDir.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(DataPath & "/Fiskalizacija")
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(DataPath & "/Fiskalizacija", Security)
        End If


        If Not Directory.Exists(DataPath & "/Fiskalizacija/OUT") Then
            Dim FSDirOut As DirectoryInfo
            FSDirOut = Directory.CreateDirectory(DataPath & "/Fiskalizacija/OUT")
            FSDirOut.Attributes = FileAttributes.Normal
            Security = FSDirOut.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDirOut.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(DataPath & "/Fiskalizacija/OUT")
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(DataPath & "/Fiskalizacija/OUT", Security)
        End If

        If Not Directory.Exists(DataPath & "/Fiskalizacija/IN") Then
            Dim FSDirIn As DirectoryInfo
            FSDirIn = Directory.CreateDirectory(DataPath & "/Fiskalizacija/IN")
            FSDirIn.Attributes = FileAttributes.Normal
            Security = FSDirIn.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDirIn.SetAccessControl(Security)
        Else
            Security = Directory.GetAccessControl(DataPath & "/Fiskalizacija/IN")
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(DataPath & "/Fiskalizacija/IN", Security)
        End If

        ' Every number from 1 to 10 is tested independently, so a gap does not stop the scan,
        ' unlike FilesSecurity. Numbered folders above 10 get no fiscal folders here.
        For i As Integer = 1 To 10
            If Directory.Exists(DataPath & "\" & i.ToString) Then
                If Directory.Exists(DataPath & "\" & i.ToString) AndAlso Not Directory.Exists(DataPath & "\" & i.ToString & "/Fiskalizacija") Then
                    Dim FSDirCetrino As DirectoryInfo
                    ' The numbered folder already exists at this point, so only the Fiskalizacija
                    ' level is new.
                    FSDirCetrino = Directory.CreateDirectory(DataPath & "\" & i.ToString & "/Fiskalizacija")
                    FSDirCetrino.Attributes = FileAttributes.Normal
                    Security = FSDirCetrino.GetAccessControl
                    Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                    FSDirCetrino.SetAccessControl(Security)
                Else ' ako već postoji dajem ovlasti i tom foldu
                    Security = Directory.GetAccessControl(DataPath & "\" & i.ToString & "/Fiskalizacija")
                    Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                    Directory.SetAccessControl(DataPath & "\" & i.ToString & "/Fiskalizacija", Security)
                End If

                ' OUT and IN follow their parent, which is guaranteed to exist because the branch
                ' above either found it or created it.
                If Not Directory.Exists(DataPath & "\" & i.ToString & "/Fiskalizacija/OUT") Then
                    Dim FSDirOut As DirectoryInfo
                    FSDirOut = Directory.CreateDirectory(DataPath & "\" & i.ToString & "/Fiskalizacija/OUT")
                    FSDirOut.Attributes = FileAttributes.Normal
                    Security = FSDirOut.GetAccessControl
                    Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                    FSDirOut.SetAccessControl(Security)
                Else
                    Security = Directory.GetAccessControl(DataPath & "\" & i.ToString & "/Fiskalizacija/OUT")
                    Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                    Directory.SetAccessControl(DataPath & "\" & i.ToString & "/Fiskalizacija/OUT", Security)
                End If

                If Not Directory.Exists(DataPath & "\" & i.ToString & "/Fiskalizacija/IN") Then
                    Dim FSDirIn As DirectoryInfo
                    FSDirIn = Directory.CreateDirectory(DataPath & "\" & i.ToString & "/Fiskalizacija/IN")
                    FSDirIn.Attributes = FileAttributes.Normal
                    Security = FSDirIn.GetAccessControl
                    Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                    FSDirIn.SetAccessControl(Security)
                Else
                    Security = Directory.GetAccessControl(DataPath & "\" & i.ToString & "/Fiskalizacija/IN")
                    Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                    Directory.SetAccessControl(DataPath & "\" & i.ToString & "/Fiskalizacija/IN", Security)
                End If

            End If
        Next

    End Function

    ''' <summary>
    ''' Adds a Users full-control rule to each known data file in DataPath. With subdirectories
    ''' True, it does the same in folders 1, 2 and so on until the first missing one. The recursive
    ''' call passes False, so only one level of numbered folders is visited. bs starts True and only
    ''' ever receives the recursive result, so the method returns True whenever it completes; a
    ''' failure surfaces as an exception.
    ''' </summary>
    Private Function FilesSecurity(korisnici As IdentityReference, DataPath As String, Optional subdirectories As Boolean = True) As Boolean
        Dim bs As Boolean = True
        ' Absent files are skipped silently, so one list serves the root and company folders even
        ' though not every file exists in each.
        For Each File As String In {"Baza.db", "Auti.db", "Jezici.sqlite", "Poste.sqlite", "FakturiranjeLog.db", "Logo.png",
                          "Licenca.license", "KPD2025.xlsx"}
            If System.IO.File.Exists(DataPath & "\" & File) Then
                Dim MyFile As New FileInfo(DataPath & "\" & File)
                ' Clearing ReadOnly matters because the files are meant to be writable by ordinary
                ' users once the rule is added.
                MyFile.Attributes = FileAttributes.Normal

                Dim Security As FileSecurity = MyFile.GetAccessControl
                ' File rules need no inheritance, so each file listed is secured individually.
                Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
                MyFile.SetAccessControl(Security)
            End If
        Next

        If subdirectories = True Then
            For i As Integer = 1 To 100
                ' The walk stops at the first gap. With folders 1, 2 and 4, only 1 and 2 are
                ' processed.
                If Not System.IO.Directory.Exists(DataPath & "\" & i.ToString) Then Exit For
                bs = FilesSecurity(korisnici, DataPath & "\" & i.ToString, False)
                If bs = False Then Exit For
            Next
        End If

        Return bs
    End Function

    ''' <summary>
    ''' Makes sure DataPath exists and carries the Users rule, then copies each known data file from
    ''' the old location without overwriting anything already in DataPath. With UAC enabled, a file
    ''' missing from the old path may instead come from the per-user VirtualStore, which Windows
    ''' virtualization fills when old programs write under Program Files. File.Copy errors propagate
    ''' to Main's MOVE Catch, which skips the remaining MOVE steps.
    ''' </summary>
    Private Function MoveDirektoriji(_StariPutDoBaze As String, DataPath As String, korisnici As IdentityReference) As Byte

        ' The root is secured before any copying, so the copied files land in a folder that
        ' already grants Users full control.
        If Not Directory.Exists(DataPath) Then

            Dim FSDirMain As DirectoryInfo
            FSDirMain = Directory.CreateDirectory(DataPath)
            FSDirMain.Attributes = FileAttributes.Normal
            Dim Security As DirectorySecurity = FSDirMain.GetAccessControl
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            FSDirMain.SetAccessControl(Security)

        Else

            Dim Security As DirectorySecurity = Directory.GetAccessControl(DataPath)
            Security.AddAccessRule(New FileSystemAccessRule(korisnici, FileSystemRights.FullControl, AccessControlType.Allow))
            Directory.SetAccessControl(DataPath, Security)

        End If

        If UACEnabled() = True Then ' prvo će skidati originalnu bazu koju će kopirati u lokalni direktorije

            ' Each file is copied only when absent in DataPath, which keeps the unguarded
            ' File.Copy from throwing on an existing target. The first source found wins, checked
            ' in order: the old path, VirtualStore\ProgramFiles, then VirtualStore\Program Files
            ' (x86).
            If Not File.Exists(DataPath & "\Baza.db") Then
                If System.IO.File.Exists(_StariPutDoBaze & "\Baza.db") Then
                    File.Copy(_StariPutDoBaze & "\Baza.db", DataPath & "\Baza.db")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Baza.db") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Baza.db", DataPath & "\Baza.db")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Baza.db") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Baza.db", DataPath & "\Baza.db")
                End If
            End If

            If Not File.Exists(DataPath & "\Logo.png") Then
                If System.IO.File.Exists(_StariPutDoBaze & "\Logo.png") Then
                    File.Copy(_StariPutDoBaze & "\Logo.png", DataPath & "\Logo.png")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Logo.png") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Logo.png", DataPath & "\Logo.png")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Logo.png") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Logo.png", DataPath & "\Logo.png")
                End If
            End If

            If Not File.Exists(DataPath & "\Auti.db") Then
                If File.Exists(_StariPutDoBaze & "\Auti.db") Then
                    File.Copy(_StariPutDoBaze & "\Auti.db", DataPath & "\Auti.db")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Auti.db") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Auti.db", DataPath & "\Auti.db")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Auti.db") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Auti.db", DataPath & "\Auti.db")
                End If
            End If

            If Not File.Exists(DataPath & "\Jezici.sqlite") Then
                If File.Exists(_StariPutDoBaze & "\Jezici.sqlite") Then
                    File.Copy(_StariPutDoBaze & "\Jezici.sqlite", DataPath & "\Jezici.sqlite")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Jezici.sqlite") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Jezici.sqlite", DataPath & "\Jezici.sqlite")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Jezici.sqlite") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Jezici.sqlite", DataPath & "\Jezici.sqlite")
                End If
            End If

            If Not File.Exists(DataPath & "\Poste.sqlite") Then
                If File.Exists(_StariPutDoBaze & "\Poste.sqlite") Then
                    File.Copy(_StariPutDoBaze & "\Poste.sqlite", DataPath & "\Poste.sqlite")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Poste.sqlite") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Poste.sqlite", DataPath & "\Poste.sqlite")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Poste.sqlite") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Poste.sqlite", DataPath & "\Poste.sqlite")
                End If
            End If

            If Not File.Exists(DataPath & "\FakturiranjeLog.db") Then
                If File.Exists(_StariPutDoBaze & "\FakturiranjeLog.db") Then
                    File.Copy(_StariPutDoBaze & "\FakturiranjeLog.db", DataPath & "\FakturiranjeLog.db")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\FakturiranjeLog.db") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\FakturiranjeLog.db", DataPath & "\FakturiranjeLog.db")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\FakturiranjeLog.db") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\FakturiranjeLog.db", DataPath & "\FakturiranjeLog.db")
                End If
            End If

            If Not File.Exists(DataPath & "\Licenca.license") Then
                If File.Exists(_StariPutDoBaze & "\Licenca.license") Then
                    File.Copy(_StariPutDoBaze & "\Licenca.license", DataPath & "\Licenca.license")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Licenca.license") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\ProgramFiles\Fakturiranje\Licenca.license", DataPath & "\Licenca.license")
                ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Licenca.license") Then
                    File.Copy(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "VirtualStore\Program Files (x86)\Fakturiranje\Licenca.license", DataPath & "\Licenca.license")
                End If
            End If

            ' In the UAC branch, a numbered folder is created and filled only when it is missing
            ' in DataPath but present at the old path. Only Baza.db and Logo.png are copied, and
            ' only from the old path. An existing destination folder is left as it is.
            For i As Integer = 1 To 10
                If Not Directory.Exists(DataPath & "\" & i.ToString) Then
                    If Directory.Exists(_StariPutDoBaze & "\" & i.ToString) Then
                        ' The new folder gets no explicit rule here. FiskalizacijaDirektoriji and
                        ' FilesSecurity, called later from Main, add rules for its subfolders and
                        ' known files.
                        Directory.CreateDirectory(DataPath & "\" & i.ToString)

                        If System.IO.File.Exists(_StariPutDoBaze & "\" & i.ToString & "\Baza.db") = True Then

                            File.Copy(_StariPutDoBaze & "\" & i.ToString & "\Baza.db", DataPath & "\" & i.ToString & "\Baza.db")

                        End If
                        If System.IO.File.Exists(_StariPutDoBaze & "\" & i.ToString & "\Logo.png") = True Then

                            File.Copy(_StariPutDoBaze & "\" & i.ToString & "\Logo.png", DataPath & "\" & i.ToString & "\Logo.png")

                        End If
                    End If

                End If
            Next

        Else

            ' Without UAC, only the old path is a source. Files that exist solely in the
            ' VirtualStore are not looked for.
            If Not File.Exists(DataPath & "\Baza.db") Then
                If File.Exists(_StariPutDoBaze & "\Baza.db") Then
                    File.Copy(_StariPutDoBaze & "\Baza.db", DataPath & "\Baza.db")
                End If
            End If

            If Not File.Exists(DataPath & "\Logo.png") Then
                If File.Exists(_StariPutDoBaze & "\Logo.png") Then
                    File.Copy(_StariPutDoBaze & "\Logo.png", DataPath & "\Logo.png")
                End If
            End If

            If Not File.Exists(DataPath & "\Auti.db") Then
                If File.Exists(_StariPutDoBaze & "\Auti.db") Then
                    File.Copy(_StariPutDoBaze & "\Auti.db", DataPath & "\Auti.db")
                End If
            End If

            If Not File.Exists(DataPath & "\Jezici.sqlite") Then
                If File.Exists(_StariPutDoBaze & "\Jezici.sqlite") Then
                    File.Copy(_StariPutDoBaze & "\Jezici.sqlite", DataPath & "\Jezici.sqlite")
                End If
            End If

            If Not File.Exists(DataPath & "\Poste.sqlite") Then
                If File.Exists(_StariPutDoBaze & "\Poste.sqlite") Then
                    File.Copy(_StariPutDoBaze & "\Poste.sqlite", DataPath & "\Poste.sqlite")
                End If
            End If

            If Not File.Exists(DataPath & "\FakturiranjeLog.db") Then
                If File.Exists(_StariPutDoBaze & "\FakturiranjeLog.db") Then
                    File.Copy(_StariPutDoBaze & "\FakturiranjeLog.db", DataPath & "\FakturiranjeLog.db")
                End If
            End If

            If Not File.Exists(DataPath & "\Licenca.license") Then
                If File.Exists(_StariPutDoBaze & "\Licenca.license") Then
                    File.Copy(_StariPutDoBaze & "\Licenca.license", DataPath & "\Licenca.license")
                End If
            End If

            ' In this branch the folder is created only when the old one exists. Each of the two
            ' files is then copied independently, even into a destination folder that already
            ' existed, as long as that file is absent there.
            For i As Integer = 1 To 10
                If Not Directory.Exists(DataPath & "\" & i.ToString) Then
                    If Directory.Exists(_StariPutDoBaze & "\" & i.ToString) Then

                        Directory.CreateDirectory(DataPath & "\" & i.ToString)

                    End If
                End If

                ' The destination folder is guaranteed here, because an old file implies the old
                ' folder existed, and the step above created the new one.
                If File.Exists(_StariPutDoBaze & "\" & i.ToString & "\Baza.db") = True Then
                    If Not File.Exists(DataPath & "\" & i.ToString & "\Baza.db") Then
                        File.Copy(_StariPutDoBaze & "\" & i.ToString & "\Baza.db", DataPath & "\" & i.ToString & "\Baza.db")
                    End If
                End If

                If File.Exists(_StariPutDoBaze & "\" & i.ToString & "\Logo.png") = True Then
                    If Not File.Exists(DataPath & "\" & i.ToString & "\Logo.png") Then
                        File.Copy(_StariPutDoBaze & "\" & i.ToString & "\Logo.png", DataPath & "\" & i.ToString & "\Logo.png")
                    End If

                End If
            Next

        End If



    End Function


End Module
