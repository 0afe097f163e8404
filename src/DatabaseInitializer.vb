' Opens or creates several SQLite database files under one folder when the object is constructed,
' and brings each schema to the expected state. For each file it reads the table list from
' sqlite_master into one shared DataTable. A file with no tables is built from scratch, with
' foreign keys switched off around the create transaction, while a file that has tables goes
' through an update routine inside a transaction. The files are handled in a fixed order: Baza.db,
' Jezici.sqlite, FakturiranjeLog.db and Auti.db (the last two only when the file is missing), then
' Poste.sqlite. An error is shown in a message box and, for every file but the last, ends the
' constructor.
Imports System
Imports System.Data.SQLite
Imports System.Data.Common
Imports System.IO

Partial Public Class DatabaseInitializer
    ''' <summary>
    ''' Set only in the branch where no directory is passed: True when ID_Firme is nonzero. In the
    ''' directory branch it keeps its default False, and ID_Firme has no effect there.
    ''' </summary>
    Private imaDodatak As Boolean

    Public Sub New(ID_Firme As Integer, Optional _DirectoryPath As String = "")
        Dim AplicationdataPath As String = String.Empty
        Dim strKonekcija As String
        Dim strSQLGreska As String
        NapraviPodDirektorije(0)
        strKonekcija = String.Empty
        strSQLGreska = String.Empty
        ' A passed path with an extension is taken as a file path, and only its folder is used.
        ' For example, D:\data\app.exe gives D:\data. Every database file of this run then lives
        ' in that folder.
        If Not _DirectoryPath Is Nothing AndAlso _DirectoryPath.Length > 0 Then
            If Path.HasExtension(_DirectoryPath) Then
                AplicationdataPath = Path.GetDirectoryName(_DirectoryPath)
            Else
                AplicationdataPath = _DirectoryPath
            End If

            ' Replace turns every backslash in the whole string into a forward slash. So D:\data
            ' gives "Data Source=D:/data/Baza.db;...". New=True lets opening create the file when
            ' it is missing.
            strKonekcija = String.Format("Data Source={0}\Baza.db;Version=3;New=True;Compress=True;", AplicationdataPath).Replace("\", "/")
        Else
            If ID_Firme = 0 Then
                imaDodatak = False
            Else
                imaDodatak = True
            End If
            ' When ID_Firme is not 0, only Baza.db goes into a subfolder named after the company.
            ' For example, ID_Firme 7 gives ...\DrabeRauriranje\7\Baza.db. The language, log,
            ' vehicle and postal databases always stay directly under AplicationdataPath and are
            ' shared by all companies.
            AplicationdataPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Drabera d.o.o.", "DrabeRauriranje")
            If imaDodatak Then
                strKonekcija = String.Format("Data Source={0}\{1}\Baza.db;Version=3;New=True;Compress=True;", AplicationdataPath, ID_Firme.ToString).Replace("\", "/")
            Else
                strKonekcija = String.Format("Data Source={0}\Baza.db;Version=3;New=True;Compress=True;", AplicationdataPath).Replace("\", "/")
            End If
        End If
        ' Reused for every database. Its columns mirror the name, sql and type columns of
        ' sqlite_master, and it is cleared before each fill so rows from one file never mix with
        ' another.
        Dim GlavnefirmetablePostojece As New DataTable
        With GlavnefirmetablePostojece
            .Columns.Add("naziv", GetType(String))
            .Columns.Add("sql", GetType(String))
            .Columns.Add("type", GetType(String))
        End With


        If strKonekcija.Length > 0 Then
            Dim dbKomanda As SQLiteCommand
            Dim transakcija As SQLiteTransaction = Nothing
            Dim SQLreader As SQLiteDataReader
            Using dbConekcija As New SQLiteConnection(strKonekcija)
                Try
                    GlavnefirmetablePostojece.Rows.Clear()
                    dbConekcija.Open()
                    dbKomanda = New SQLiteCommand("SELECT name, sql, type FROM SQLITE_MASTER where type='table'", dbConekcija)
                    ' The reader is drained and closed before the same connection runs anything
                    ' else on the command.
                    SQLreader = dbKomanda.ExecuteReader()

                    With SQLreader
                        Do While .Read
                            GlavnefirmetablePostojece.Rows.Add(.Item(0), .Item(1), .Item(2))
                        Loop
                        .Close()
                    End With


                    ' At least one table means the file already exists. Its table list, the
                    ' command, the reader and the folder go to UpdateTablice. A non-empty returned
                    ' string counts as an error: it is shown and ends the constructor, after the
                    ' commit has already happened.
                    If GlavnefirmetablePostojece.Select("type = 'table'", "naziv").Length > 0 Then
                        transakcija = dbConekcija.BeginTransaction
                        strSQLGreska = UpdateTablice(GlavnefirmetablePostojece, dbKomanda, SQLreader, AplicationdataPath)
                        transakcija.Commit()

                    Else
                        dbKomanda.CommandText = "PRAGMA foreign_keys = 'off'"
                        dbKomanda.ExecuteNonQuery()

                        transakcija = dbConekcija.BeginTransaction
                        strSQLGreska = CreateDatabase(dbKomanda)
                        transakcija.Commit()

                        dbKomanda.CommandText = "PRAGMA foreign_keys = 'on'"
                        dbKomanda.ExecuteNonQuery()
                    End If

                    ' VACUUM cannot run inside a transaction, so it comes after the commit. It
                    ' runs on every successful pass over Baza.db, whether the schema was created
                    ' or updated.
                    dbKomanda.CommandText = "VACUUM"
                    dbKomanda.ExecuteNonQuery()

                Catch ex As Exception
                    ' The transaction is still Nothing when the failure happens before
                    ' BeginTransaction, for example on Open or on the schema query, and has no
                    ' connection once it is committed, for example when VACUUM fails.
                    If Not transakcija Is Nothing AndAlso Not transakcija.Connection Is Nothing Then transakcija.Rollback()
                    ' The connection string is appended after "P=" so the message shows which file
                    ' failed.
                    strSQLGreska = ex.Message & vbCrLf & "P=" & strKonekcija
                Finally
                    dbConekcija.Close()
                    transakcija = Nothing
                End Try
                ' Checked after the Try, so the message appears once the connection is closed.
                ' Exit Sub inside Using still disposes the connection.
                If strSQLGreska.Length > 0 Then
                    MsgBox(strSQLGreska)
                    Exit Sub
                End If

            End Using
            ' Cleared so a result from Baza.db cannot count as an error for the files that follow.
            strSQLGreska = String.Empty


            strKonekcija = String.Format("Data Source={0}\Jezici.sqlite;Version=3;New=True;Compress=True", AplicationdataPath).Replace("\", "/")
            Using dbConekcija As New SQLiteConnection(strKonekcija)
                Try
                    dbConekcija.Open()
                    dbKomanda = New SQLiteCommand("SELECT name, sql, type FROM SQLITE_MASTER where type='table'", dbConekcija)
                    SQLreader = dbKomanda.ExecuteReader()
                    GlavnefirmetablePostojece.Rows.Clear()
                    With SQLreader
                        Do While .Read
                            GlavnefirmetablePostojece.Rows.Add(.Item(0), .Item(1), .Item(2))
                        Loop
                        .Close()
                    End With
                    ' Sorted by naziv. Only this row array reaches UpdateTabliceJezici, and its
                    ' result is not kept, so on the update path only an exception is reported.
                    Dim drTablice As DataRow() = GlavnefirmetablePostojece.Select("type = 'table'", "naziv")

                    If drTablice.Length > 0 Then
                        transakcija = dbConekcija.BeginTransaction
                        UpdateTabliceJezici(drTablice, dbKomanda)
                        transakcija.Commit()
                    Else
                        dbKomanda.CommandText = "PRAGMA foreign_keys = 'off'"
                        dbKomanda.ExecuteNonQuery()

                        transakcija = dbConekcija.BeginTransaction
                        ' Unlike the update path, the create routine's returned text is treated as
                        ' an error.
                        strSQLGreska = CreateBazaJezici(dbKomanda)
                        transakcija.Commit()

                        dbKomanda.CommandText = "PRAGMA foreign_keys = 'on'"
                        dbKomanda.ExecuteNonQuery()
                    End If

                Catch ex As Exception
                    If Not transakcija Is Nothing AndAlso Not transakcija.Connection Is Nothing Then transakcija.Rollback()
                    strSQLGreska = ex.Message
                Finally
                    transakcija = Nothing
                    dbConekcija.Close()
                End Try
                If strSQLGreska.Length > 0 Then
                    MsgBox(strSQLGreska)
                    Exit Sub
                End If

            End Using

            ' Handled only when the file does not yet exist, so no update step ever runs for an
            ' existing log file. Opening with New=True creates the empty file, and the table check
            ' then finds no tables.
            If Not File.Exists(Path.Combine(AplicationdataPath, "FakturiranjeLog.db")) Then
                strSQLGreska = String.Empty
                strKonekcija = String.Format("Data Source={0}\FakturiranjeLog.db;Version=3;New=True;Compress=True;", AplicationdataPath).Replace("\", "/")
                Using dbConekcija As New SQLiteConnection(strKonekcija)
                    Try
                        dbConekcija.Open()
                        dbKomanda = New SQLiteCommand("SELECT name, sql, type FROM SQLITE_MASTER where type='table'", dbConekcija)
                        SQLreader = dbKomanda.ExecuteReader()
                        GlavnefirmetablePostojece.Rows.Clear()
                        With SQLreader
                            Do While .Read
                                GlavnefirmetablePostojece.Rows.Add(.Item(0), .Item(1), .Item(2))
                            Loop
                            .Close()
                        End With
                        If GlavnefirmetablePostojece.Select("type = 'table'", "naziv").Length = 0 Then
                            transakcija = dbConekcija.BeginTransaction
                            CreateBazaFakturiranjeLog(dbKomanda)
                            transakcija.Commit()
                        End If
                    Catch ex As Exception
                        If Not transakcija Is Nothing AndAlso Not transakcija.Connection Is Nothing Then transakcija.Rollback()
                        strSQLGreska = ex.Message
                    Finally
                        dbConekcija.Close()
                        transakcija = Nothing
                    End Try
                    If strSQLGreska.Length > 0 Then
                        MsgBox(strSQLGreska)
                        Exit Sub
                    End If

                End Using
            End If

            ' Same rule as the log file: an existing Auti.db is left untouched, and a new one gets
            ' its tables created in one transaction.
            If Not File.Exists(Path.Combine(AplicationdataPath, "Auti.db")) Then
                strSQLGreska = String.Empty
                strKonekcija = String.Format("Data Source={0}\Auti.db;Version=3;New=True;Compress=True;", AplicationdataPath).Replace("\", "/")
                Using dbConekcija As New SQLiteConnection(strKonekcija)
                    Try
                        dbConekcija.Open()
                        dbKomanda = New SQLiteCommand("SELECT name, sql, type FROM SQLITE_MASTER where type='table'", dbConekcija)
                        SQLreader = dbKomanda.ExecuteReader()
                        GlavnefirmetablePostojece.Rows.Clear()
                        With SQLreader
                            Do While .Read
                                GlavnefirmetablePostojece.Rows.Add(.Item(0), .Item(1), .Item(2))
                            Loop
                            .Close()
                        End With
                        If GlavnefirmetablePostojece.Select("type = 'table'", "naziv").Length = 0 Then
                            transakcija = dbConekcija.BeginTransaction
                            CreateBazaAuti(dbKomanda)
                            transakcija.Commit()
                        End If
                    Catch ex As Exception
                        If Not transakcija Is Nothing AndAlso Not transakcija.Connection Is Nothing Then transakcija.Rollback()
                        strSQLGreska = ex.Message
                    Finally
                        dbConekcija.Close()
                        transakcija = Nothing
                    End Try
                    If strSQLGreska.Length > 0 Then
                        MsgBox(strSQLGreska)
                        Exit Sub
                    End If

                End Using
            End If

            strSQLGreska = String.Empty
            ' No table check here. CreateBazaPoste runs on every construction inside a
            ' transaction, with foreign keys off around it. Being the last step, an error is only
            ' shown and there is nothing after it to skip.
            strKonekcija = String.Format("Data Source={0}\Poste.sqlite;Version=3;New=True;Compress=True;", AplicationdataPath).Replace("\", "/")
            Using dbConekcija As New SQLiteConnection(strKonekcija)
                Try
                    dbConekcija.Open()
                    dbKomanda = New SQLiteCommand("PRAGMA foreign_keys = 'off'", dbConekcija)
                    dbKomanda.ExecuteNonQuery()
                    transakcija = dbConekcija.BeginTransaction
                    CreateBazaPoste(dbKomanda)
                    transakcija.Commit()

                    dbKomanda.CommandText = "PRAGMA foreign_keys = 'on'"
                    dbKomanda.ExecuteNonQuery()
                Catch ex As Exception
                    If Not transakcija Is Nothing AndAlso Not transakcija.Connection Is Nothing Then transakcija.Rollback()
                    strSQLGreska = ex.Message
                Finally
                    dbConekcija.Close()
                    transakcija = Nothing
                End Try
                If strSQLGreska.Length > 0 Then
                    MsgBox(strSQLGreska)
                End If
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Finds AvansRacunPorezi rows whose Osnovica is negative. Each one is reset to the Ukupno of
    ''' its AvansRacun minus the sum of the positive Osnovica rows with the same IDAvans. For
    ''' example, Ukupno 100 with positive rows 60 and 30 sets the negative row to 10. If there are
    ''' no positive rows, the SUM is NULL and the whole expression becomes NULL.
    ''' </summary>
    Private Function ProvijeraAvansi(dbkomanda As SQLiteCommand) As Byte
        Try

            dbkomanda.CommandText = "SELECT ID, IDAvans FROM AvansRacunPorezi WHERE Osnovica <0"
            Dim Avansi As New DataTable("Avansi")
            With Avansi.Columns

                .Add("ID", GetType(Integer))
                .Add("IDAvans", GetType(Integer))
            End With
            ' All matching rows are buffered in Avansi first, because the reader must be closed
            ' before the same command can run the updates.
            Dim SQLreader As SQLiteDataReader = dbkomanda.ExecuteReader()
            Do While SQLreader.Read
                Avansi.Rows.Add(SQLreader(0), SQLreader(1))
            Loop
            SQLreader.Close()
            SQLreader = Nothing
            ' The two parameters added here stay on the caller's command after the function
            ' returns.
            dbkomanda.Parameters.Clear()
            dbkomanda.Parameters.Add(New SQLiteParameter("@ID", DbType.Int32))
            dbkomanda.Parameters.Add(New SQLiteParameter("@IDAvans", DbType.Int32))
            dbkomanda.CommandText = "UPDATE AvansRacunPorezi  SET Osnovica = (SELECT Ukupno FROM AvansRacun WHERE ID = @IDAvans) - (SELECT SUM(Osnovica) FROM AvansRacunPorezi T1 WHERE T1.IDAvans = @IDAvans AND Osnovica >0) WHERE ID = @ID"

            ' One UPDATE per buffered row, reusing the same command text and only changing the
            ' parameter values. Any exception ends the loop silently, and rows already updated
            ' keep their new values.
            For i = 0 To Avansi.Rows.Count - 1 Step 1
                dbkomanda.Parameters(0).Value = Avansi.Rows(i).Item(0)
                dbkomanda.Parameters(1).Value = Avansi.Rows(i).Item(1)
                dbkomanda.ExecuteNonQuery()
            Next

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' If Promijene.txt is in the given folder, its entire text becomes one command text run on the
    ''' caller's command. The folder and file name are joined with a forward slash.
    ''' </summary>
    Private Function Promijene(_AppPath As String, ByVal dbkomanda As SQLiteCommand) As Byte
        If File.Exists(_AppPath & "/Promijene.txt") Then
            Try
                Dim nizPromijene As String
                Dim FS As New FileStream(_AppPath & "/Promijene.txt", FileMode.Open)
                Dim SR As New StreamReader(FS)
                nizPromijene = SR.ReadToEnd
                SR.Close()
                FS.Close()
                dbkomanda.CommandText = nizPromijene
                dbkomanda.ExecuteNonQuery()
                ' Deleted only after the command succeeds. A failing script makes the Catch skip
                ' the delete, so the file is still there on the next run.
                File.Delete(_AppPath & "/Promijene.txt")
            Catch ex As Exception

            End Try
        End If

    End Function


End Class
