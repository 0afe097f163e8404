' The database work of DatabaseInitializer on files that a test makes, as the program's jobs call it.
Public Class DatabaseInitializerTests

    ''' <summary>
    ''' Builds an old-style database by hand: untyped Artikli columns, an index, a view on Artikli,
    ''' an empty placeholder ArtikalDnevnikNovi view, and a Verzije row at 1000. The upgrade must
    ''' reshape all of this without losing rows.
    ''' </summary>
    <Fact>
    Public Sub StaraBazaSeNadograduje()
        Dim mapa As String = NovaMapa()
        Dim baza As String = Path.Combine(mapa, "Baza.db")
        Izvrsi(baza, "CREATE TABLE Artikli (ID INTEGER PRIMARY KEY, Sifra, Naziv, Cijena, NabCijena, Kolicina);" &
               "INSERT INTO Artikli VALUES (1, 'A1', 'Prvi', 10.5, 8, 1), (2, 'A2', 'Drugi', 20, 15, 2);" &
               "CREATE INDEX IDX_ARTIKLI_SIFRA ON Artikli (Sifra);" &
               "CREATE VIEW Cjenik AS SELECT Sifra, Cijena FROM Artikli; CREATE VIEW ArtikalDnevnikNovi AS SELECT 1;" &
               "CREATE TABLE Partneri (ID INTEGER PRIMARY KEY, Naziv TEXT); INSERT INTO Partneri VALUES (1, 'Kupac');" &
               "CREATE TABLE Mjere (ID INTEGER PRIMARY KEY, Naziv TEXT, XMLOznaka TEXT); INSERT INTO Mjere VALUES (1, 'kom', 'H87');" &
               "CREATE TABLE AvansRacun (ID INTEGER PRIMARY KEY, IDPonuda, Datum, Broj, Ukupno, Porez, Sveukupno, IDNacPlac);" &
               "INSERT INTO AvansRacun VALUES (1, 0, '2020-01-01', 1, 100, 25, 125, 1);" &
               "CREATE TABLE AvansRacunPorezi (ID INTEGER PRIMARY KEY, IDAvans, IDPorez, Stopa, Osnovica, Iznos);" &
               "INSERT INTO AvansRacunPorezi VALUES (1, 1, 1, 25, 30, 7.5), (2, 1, 1, 25, 50, 12.5), (3, 1, 1, 25, -5, 5);" &
               "CREATE TABLE Verzije (ID INTEGER PRIMARY KEY AUTOINCREMENT, Verzija INTEGER NOT NULL, Datum DATETIME NOT NULL);" &
               "INSERT INTO Verzije (Verzija, Datum) VALUES (1000, '2020-01-01')")
        File.WriteAllText(Path.Combine(mapa, "Promijene.txt"), "UPDATE Partneri SET Naziv = 'Promijenjen' WHERE ID = 1")

        ' The constructor does all the work, so a new instance is a full run over mapa.
        Dim otv As New DatabaseInitializer(0, mapa)

        ' Cijena is now declared DECIMAL, and 10.5 is unchanged, so the table was rebuilt with its
        ' data copied over.
        Assert.Equal("DECIMAL", Upit(baza, "SELECT type FROM pragma_table_info('Artikli') WHERE name = 'Cijena'"))
        Assert.Equal(10.5, Upit(baza, "SELECT Cijena FROM Artikli WHERE ID = 1"))
        ' Both old rows get the new columns: Aktivan is 1 and KPD2025 is NULL.
        Assert.Equal(2L, Upit(baza, "SELECT COUNT(*) FROM Artikli WHERE Aktivan = 1 AND KPD2025 IS NULL"))
        Assert.Equal(2L, Upit(baza, "SELECT COUNT(*) FROM Cjenik"))
        ' The placeholder view is replaced by a definition that contains UNION ALL.
        Assert.Equal(1L, Upit(baza, "SELECT COUNT(*) FROM sqlite_master WHERE name = 'ArtikalDnevnikNovi' AND sql LIKE '%UNION ALL%'"))
        Assert.Equal(3L, Upit(baza, "SELECT COUNT(*) FROM sqlite_master WHERE name IN ('IDX_ARTIKLI_SIFRA', 'Fakture', 'PartnerDnevnik')"))
        Assert.Equal(1L, Upit(baza, "SELECT COUNT(*) FROM pragma_table_info('Partneri') WHERE name = 'IBAN'"))
        Assert.Equal("Promijenjen", Upit(baza, "SELECT Naziv FROM Partneri WHERE ID = 1"))
        Assert.False(File.Exists(Path.Combine(mapa, "Promijene.txt")))
        ' An existing XMLOznaka value is kept, not overwritten.
        Assert.Equal("H87", Upit(baza, "SELECT XMLOznaka FROM Mjere WHERE ID = 1"))
        ' The row with Osnovica -5 becomes 20, which matches Iznos 5 at Stopa 25 (5 × 100 / 25),
        ' in line with rows 1 and 2.
        Assert.Equal(20L, Upit(baza, "SELECT Osnovica FROM AvansRacunPorezi WHERE ID = 3"))
        Assert.Equal(1408, Verzija(mapa))

        ' The second run must leave the schema text byte for byte the same.
        Dim izgled As Object = Upit(baza, "SELECT group_concat(type || name || sql) FROM sqlite_master")
        otv = New DatabaseInitializer(0, mapa)
        Assert.Equal(izgled, Upit(baza, "SELECT group_concat(type || name || sql) FROM sqlite_master"))
        ' There are two rows: the seeded 1000 and the one the first run added. So the second run
        ' adds no version row.
        Assert.Equal(2L, Upit(baza, "SELECT COUNT(*) FROM Verzije"))
        Assert.Equal("H87", Upit(baza, "SELECT XMLOznaka FROM Mjere WHERE ID = 1"))
    End Sub

    ''' <summary>
    ''' Starts from an empty folder, so every database is created from scratch.
    ''' </summary>
    <Fact>
    Public Sub NoveBazeCuvajuPonovljeneStavke()
        Dim mapa As String = NovaMapa()
        Dim otv As New DatabaseInitializer(0, mapa)
        Dim baza As String = Path.Combine(mapa, "Baza.db")
        ' Two invoice lines that are identical except for ID. Both must reach the journal view, so
        ' duplicates are not collapsed.
        Izvrsi(baza, "INSERT INTO Fakture (ID, storno, Datum, Broj) VALUES (1, 0, '2026-01-01', 1);" &
               "INSERT INTO FakturaArtikli (ID, IDFaktura, artikal, IDArtikal, Kolicina) VALUES (1, 1, 1, 5, 2), (2, 1, 1, 5, 2)")
        Assert.Equal(2L, Upit(baza, "SELECT COUNT(*) FROM ArtikalDnevnikNovi WHERE IDArtikal = 5"))
        Dim jezici As String = Path.Combine(mapa, "Jezici.sqlite")
        ' Two rows for the same IDJezik must both be accepted, so no uniqueness rule on IDJezik
        ' alone blocks them.
        Izvrsi(jezici, "INSERT INTO Sucelje (IDJezik, Sta, Vrijednost) VALUES (1, 'Spremi', 'Spremi'), (1, 'Zatvori', 'Zatvori')")
        Assert.Equal(2L, Upit(jezici, "SELECT COUNT(*) FROM Sucelje WHERE IDJezik = 1"))
    End Sub

    <Fact>
    Public Sub PosteDobivaTablicuIZadrzavaRedove()
        Dim mapa As String = NovaMapa()
        Dim poste As String = Path.Combine(mapa, "Poste.sqlite")
        Dim otv As New DatabaseInitializer(0, mapa)
        ' Checks the column names and their order in the new Poste table.
        Assert.Equal("ID,Posta,Mjesto", Upit(poste, "SELECT group_concat(name) FROM pragma_table_info('Poste')"))
        Izvrsi(poste, "INSERT INTO Poste (Posta, Mjesto) VALUES ('10000', 'Zagreb')")
        ' The rerun must keep the inserted row, not recreate the table.
        otv = New DatabaseInitializer(0, mapa)
        Assert.Equal("Zagreb", Upit(poste, "SELECT Mjesto FROM Poste WHERE Posta = '10000'"))
    End Sub
End Class
