Imports System.Data.SQLite

Partial Public Class DatabaseInitializer

    ''' <summary>
    ''' dbKomanda must already be bound to an open connection. A missing connection surfaces as a
    ''' caught exception in the returned text, not as a thrown one. ID is declared INTEGER and named
    ''' in a table-level PRIMARY KEY, which still makes it the rowid alias.
    ''' </summary>
    Private Function CreateBazaFakturiranjeLog(ByVal dbKomanda As SQLiteCommand) As String
        Dim rezultat As String = String.Empty
        ' IF NOT EXISTS lets this run on every update; an existing Povijest table keeps its old
        ' columns unchanged.
        Dim sNaredba As String = "CREATE TABLE IF NOT EXISTS Povijest (
    ID         INTEGER  NOT NULL,
    IDTvrtka   INTEGER  NOT NULL,
    IDOperater INTEGER  NOT NULL,
    Datum      DATETIME NOT NULL,
    Radnja     INTEGER  NOT NULL,
    Dodatno    TEXT,
    RefID      INTEGER  DEFAULT -1,
    XmlOpis    TEXT,
    Sustav     INTEGER  DEFAULT ( -1),
    IPAdresa   TEXT     NOT NULL,
    PRIMARY KEY (
        ID
    )
);"

        ' Overwrites the caller's command text; the caller owns the command and its connection.
        dbKomanda.CommandText = sNaredba
        Try
            dbKomanda.ExecuteNonQuery()
        Catch ex As Exception
            ' Failures are returned, not thrown; the text includes the failed command, and an
            ' empty result means success.
            rezultat &= "Greška kod izvršavanja naredbe: " & vbNewLine & sNaredba & vbNewLine & "Opis greške: " & ex.Message & vbNewLine & vbNewLine
        End Try

        Return rezultat
    End Function

    ''' <summary>
    ''' Creates Auti if it is missing. ID is the rowid alias, so an insert without an ID gets the
    ''' next free rowid. Partner has NUMERIC affinity. Errors come back as text, the same way as in
    ''' the Povijest method.
    ''' </summary>
    Private Function CreateBazaAuti(ByVal dbKomanda As SQLiteCommand) As String
        Dim rezultat As String = String.Empty
        Dim sNaredba As String = "CREATE TABLE IF NOT EXISTS Auti (
    DatumReg     DATETIME,
    Napomena2    TEXT,
    Napomena1    TEXT,
    Godina       TEXT,
    Registracija TEXT,
    Sasija       TEXT,
    Marka        TEXT,
    Naziv        TEXT,
    ID           INTEGER  PRIMARY KEY,
    Partner      NUMERIC
);"

        dbKomanda.CommandText = sNaredba
        Try
            dbKomanda.ExecuteNonQuery()
        Catch ex As Exception
            rezultat &= "Greška kod izvršavanja naredbe: " & vbNewLine & sNaredba & vbNewLine & "Opis greške: " & ex.Message & vbNewLine & vbNewLine
        End Try

        Return rezultat
    End Function

    ''' <summary>
    ''' Creates Poste if it is missing. Posta is TEXT, so a value such as '0123' keeps its leading
    ''' zero, which a numeric column would turn into 123.
    ''' </summary>
    Private Function CreateBazaPoste(ByVal dbKomanda As SQLiteCommand) As String
        Dim rezultat As String = String.Empty
        Dim sNaredba As String = "CREATE TABLE IF NOT EXISTS Poste (
    ID     INTEGER PRIMARY KEY,
    Posta  TEXT    NOT NULL,
    Mjesto TEXT    NOT NULL
);"

        dbKomanda.CommandText = sNaredba
        Try
            dbKomanda.ExecuteNonQuery()
        Catch ex As Exception
            ' rezultat starts empty and only this Catch appends to it, so a failure returns
            ' exactly one error block.
            rezultat &= "Greška kod izvršavanja naredbe: " & vbNewLine & sNaredba & vbNewLine & "Opis greške: " & ex.Message & vbNewLine & vbNewLine
        End Try

        Return rezultat
    End Function
End Class
