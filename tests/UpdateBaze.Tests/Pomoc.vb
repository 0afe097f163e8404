' What the tests share: the program as a user starts it, and a look into a database file.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the built program as an external process and reads SQLite files directly, so the tests
''' check results on disk only.
''' </summary>
Module Pomoc
    ' Every job makes its TEMP, Slike, Backup and MojERacun folders here, so no two tests run at once.
    Public ReadOnly DataPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje")
    ''' <summary>
    ''' The program is expected to be copied next to the test assembly.
    ''' </summary>
    Public ReadOnly ProgramPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateBaze.exe")

    Public Function Pokreni(Optional argument As String = Nothing) As String
        ' The program path and the argument are both quoted, so paths with spaces reach the
        ' program as one argument.
        Dim info As New ProcessStartInfo("mono", """" & ProgramPath & """" & If(argument Is Nothing, "", " """ & argument & """"))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        ' Asks Mono to map Windows-style paths (backslashes, case) onto the real file system.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using program As Process = Process.Start(info)
            ' Output is read fully before WaitForExit, so a full output pipe cannot stall the
            ' child process.
            Dim izlaz As String = program.StandardOutput.ReadToEnd()
            program.WaitForExit()
            ' Any non-zero exit code fails the calling test, even in the tests that expect an
            ' error message.
            Assert.Equal(0, program.ExitCode)
            Return izlaz
        End Using
    End Function

    Public Function NovaMapa() As String
        Dim mapa As String = Path.Combine(Path.GetTempPath(), "UpdateBaze-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mapa)
        Return mapa
    End Function

    ''' <summary>
    ''' Each call opens its own connection. SQLite creates the file if it is missing, and several
    ''' statements separated by semicolons run in one command.
    ''' </summary>
    Public Sub Izvrsi(baza As String, sql As String)
        Using veza As New SQLiteConnection("Data Source=" & baza & ";Version=3;")
            veza.Open()
            Using komanda As New SQLiteCommand(sql, veza)
                komanda.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row. SQLite integers come back as Long, which is why
    ''' the tests compare with 2L.
    ''' </summary>
    Public Function Upit(baza As String, sql As String) As Object
        Using veza As New SQLiteConnection("Data Source=" & baza & ";Version=3;")
            veza.Open()
            Using komanda As New SQLiteCommand(sql, veza)
                Return komanda.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the highest Verzije value, not the latest row.
    ''' </summary>
    Public Function Verzija(mapa As String) As Integer
        Return CInt(Upit(Path.Combine(mapa, "Baza.db"), "SELECT MAX(Verzija) FROM Verzije"))
    End Function
End Module
