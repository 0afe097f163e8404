Partial Public Class DatabaseInitializer
    ''' <summary>
    ''' Brings an existing Baza.db up to the layout that CreateDatabase builds. CreateDatabase runs
    ''' on an in-memory database, and its tables, indexes and views are compared with the file's:
    ''' a missing table is created, a missing column is added, a table whose column carries
    ''' another declared type is rebuilt by PostelajTipovePodataka, and then each missing index
    ''' and view is created, and each view that reads otherwise is made anew. ProvijeraAvansi and
    ''' Promijene follow, and Verzije gets the layout's version when the file's is lower. A failing
    ''' statement throws, so the caller rolls the whole upgrade back; the return value is
    ''' String.Empty.
    ''' </summary>
    Private Function UpdateTablice(ByVal Postojece As DataTable, ByVal dbKomanda As SQLite.SQLiteCommand, ByVal SQLreader As SQLite.SQLiteDataReader, ByVal _AppPath As String) As String
        Using dbIzgled As New SQLite.SQLiteConnection("Data Source=:memory:;Version=3;")
            dbIzgled.Open()
            Dim dbIzgledKomanda As New SQLite.SQLiteCommand(dbIzgled)
            Dim greska As String = CreateDatabase(dbIzgledKomanda)
            If greska.Length > 0 Then Throw New Exception(greska)

            ' Tables come first, so that every column exists before the indexes and views that
            ' name it.
            Dim Izgled As New DataTable
            dbIzgledKomanda.CommandText = "SELECT type, name, sql FROM sqlite_master WHERE sql IS NOT NULL AND name NOT LIKE 'sqlite%' ORDER BY CASE type WHEN 'table' THEN 0 WHEN 'index' THEN 1 ELSE 2 END, rowid"
            Izgled.Load(dbIzgledKomanda.ExecuteReader())

            ' Without it the renames in PostelajTipovePodataka rewrite every view that names the
            ' table to the temporary name, and the view breaks when that copy is dropped.
            dbKomanda.CommandText = "PRAGMA legacy_alter_table = ON"
            dbKomanda.ExecuteNonQuery()

            For Each Objekt As DataRow In Izgled.Rows
                Dim naziv As String = Objekt("name").ToString
                If Objekt("type").ToString = "table" AndAlso Postojece.Select("naziv = '" & naziv & "'").Length > 0 Then
                    Dim Stupci As DataTable = StupciTablice(dbIzgledKomanda, naziv)
                    If DodajStupce(naziv, Stupci, dbKomanda) Then
                        PostelajTipovePodataka(naziv, dbKomanda)
                        DodajStupce(naziv, Stupci, dbKomanda)
                    End If
                Else
                    ' A view that reads otherwise than the layout's holds no rows, so it is made anew.
                    dbKomanda.Parameters.Clear()
                    dbKomanda.Parameters.AddWithValue("@naziv", naziv)
                    dbKomanda.Parameters.AddWithValue("@sql", Objekt("sql").ToString)
                    dbKomanda.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE name = @naziv COLLATE NOCASE AND (type <> 'view' OR sql = @sql)"
                    If CInt(dbKomanda.ExecuteScalar) = 0 Then
                        dbKomanda.CommandText = "DROP VIEW IF EXISTS [" & naziv & "]"
                        dbKomanda.ExecuteNonQuery()
                        dbKomanda.CommandText = Objekt("sql").ToString
                        dbKomanda.ExecuteNonQuery()
                    End If
                End If
            Next

            ProvijeraAvansi(dbKomanda)
            Promijene(_AppPath, dbKomanda)

            dbIzgledKomanda.CommandText = "SELECT MAX(Verzija) FROM Verzije"
            Dim verzija As Integer = CInt(dbIzgledKomanda.ExecuteScalar)
            dbKomanda.Parameters.Clear()
            dbKomanda.CommandText = "SELECT IFNULL(MAX(Verzija), 0) FROM Verzije"
            If CInt(dbKomanda.ExecuteScalar) < verzija Then
                dbKomanda.Parameters.AddWithValue("@Verzija", verzija)
                dbKomanda.CommandText = "INSERT INTO Verzije (Verzija, Datum) VALUES (@Verzija, DATETIME())"
                dbKomanda.ExecuteNonQuery()
            End If
        End Using

        Return String.Empty
    End Function

    ''' <summary>
    ''' Name, declared type, NOT NULL flag and default of each column of the table.
    ''' </summary>
    Private Function StupciTablice(ByVal dbKomanda As SQLite.SQLiteCommand, ByVal naziv As String) As DataTable
        Dim Stupci As New DataTable
        dbKomanda.Parameters.Clear()
        dbKomanda.Parameters.AddWithValue("@naziv", naziv)
        dbKomanda.CommandText = "SELECT name, type, ""notnull"", dflt_value FROM pragma_table_info(@naziv)"
        Stupci.Load(dbKomanda.ExecuteReader())
        Return Stupci
    End Function

    ''' <summary>
    ''' Adds each column of the layout that the table lacks, with its declared type, NOT NULL and
    ''' default. Returns True when a column that the table has carries another declared type than
    ''' the layout gives it; a column that the layout leaves untyped asks for no type.
    ''' </summary>
    Private Function DodajStupce(ByVal naziv As String, ByVal Izgled As DataTable, ByVal dbKomanda As SQLite.SQLiteCommand) As Boolean
        Dim DrugiTip As Boolean = False
        Dim Postojeci As DataTable = StupciTablice(dbKomanda, naziv)
        For Each Stupac As DataRow In Izgled.Rows
            Dim Nadjeni As DataRow() = Postojeci.Select("name = '" & Stupac("name").ToString & "'")
            If Nadjeni.Length = 0 Then
                dbKomanda.CommandText = "ALTER TABLE [" & naziv & "] ADD COLUMN [" & Stupac("name").ToString & "] " & Stupac("type").ToString &
                    If(CInt(Stupac("notnull")) = 1, " NOT NULL", "") &
                    If(Stupac("dflt_value") Is DBNull.Value, "", " DEFAULT " & Stupac("dflt_value").ToString)
                dbKomanda.ExecuteNonQuery()
            ElseIf Stupac("type").ToString.Length > 0 AndAlso String.Compare(Nadjeni(0)("type").ToString, Stupac("type").ToString, True) <> 0 Then
                DrugiTip = True
            End If
        Next
        Return DrugiTip
    End Function
End Class
