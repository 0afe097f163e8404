' One test for each action of Module1, run as a user runs the program.
Public Class Poslovi

    ''' <summary>
    ''' With no argument, the program sets up the default data folder: five databases and the
    ''' working folders.
    ''' </summary>
    <Fact>
    Public Sub BezArgumenataUredujeZadanuMapu()
        Try
            Pokreni()
            For Each baza As String In {"Baza.db", "Jezici.sqlite", "FakturiranjeLog.db", "Auti.db", "Poste.sqlite"}
                Assert.True(File.Exists(Path.Combine(DataPath, baza)), baza)
            Next
            For Each mapa As String In {"TEMP", "Slike", "Backup", "MojERacun/IN", "MojERacun/OUT"}
                Assert.True(Directory.Exists(Path.Combine(DataPath, mapa)), mapa)
            Next
        Finally
            ' Deleting DataPath lets the next test that uses it start empty.
            Directory.Delete(DataPath, True)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateBezMapeUredujeZadanuMapu()
        Try
            ' Arguments are fields separated by '*'. With no folder field, the upgrade goes to
            ' DataPath.
            Pokreni("UPDATE*0*0")
            Assert.Equal(1408, Verzija(DataPath))
        Finally
            Directory.Delete(DataPath, True)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateUredujeMapuIFirmu()
        Dim mapa As String = NovaMapa()
        Directory.CreateDirectory(Path.Combine(mapa, "2"))
        ' The third field '0|2' and the folder mapa together lead to an upgrade of both mapa and
        ' its subfolder 2.
        Pokreni("UPDATE*0*0|2*" & mapa)
        For Each baza As String In {mapa, Path.Combine(mapa, "2")}
            Assert.Equal(1408, Verzija(baza))
            Assert.Equal(1L, Upit(Path.Combine(baza, "Baza.db"), "SELECT COUNT(*) FROM sqlite_master WHERE name = 'Artikli'"))
        Next
    End Sub

    <Fact>
    Public Sub MoveKopiraINadograduje()
        Dim stara As String = NovaMapa()
        ' The target folder does not exist yet, but its parent does.
        Dim nova As String = Path.Combine(NovaMapa(), "Nova")
        Directory.CreateDirectory(Path.Combine(stara, "1"))
        For Each baza As String In {stara, Path.Combine(stara, "1")}
            Izvrsi(Path.Combine(baza, "Baza.db"), "CREATE TABLE Partneri (ID INTEGER PRIMARY KEY, Naziv TEXT); INSERT INTO Partneri VALUES (7, 'Kupac');" &
                   "CREATE TABLE Verzije (ID INTEGER PRIMARY KEY AUTOINCREMENT, Verzija INTEGER NOT NULL, Datum DATETIME NOT NULL); INSERT INTO Verzije (Verzija, Datum) VALUES (1000, '2020-01-01')")
            File.WriteAllText(Path.Combine(baza, "Logo.png"), "logo")
        Next
        File.WriteAllText(Path.Combine(stara, "Licenca.license"), "licenca")

        ' The old and new folders are separated by '¸', not '*'.
        Pokreni("MOVE*" & stara & "¸" & nova)

        ' Plain files are copied too, including those in subfolder 1.
        For Each datoteka As String In {"Logo.png", "Licenca.license", "1/Logo.png"}
            Assert.True(File.Exists(Path.Combine(nova, datoteka)), datoteka)
        Next
        For Each baza As String In {nova, Path.Combine(nova, "1")}
            ' Each copied folder gains Fiskalizacija/IN and OUT, reaches version 1408, and keeps
            ' its existing Partneri row.
            Assert.True(Directory.Exists(Path.Combine(baza, "Fiskalizacija", "IN")), baza)
            Assert.True(Directory.Exists(Path.Combine(baza, "Fiskalizacija", "OUT")), baza)
            Assert.Equal(1408, Verzija(baza))
            Assert.Equal("Kupac", Upit(Path.Combine(baza, "Baza.db"), "SELECT Naziv FROM Partneri WHERE ID = 7"))
        Next
    End Sub

    <Fact>
    Public Sub LicencaPripremaMapuFirme()
        Dim mapa As String = NovaMapa()
        Try
            ' The firm number 5 follows the folder after '¸'.
            Pokreni("LICENCA*" & mapa & "¸5")
            Assert.True(Directory.Exists(Path.Combine(mapa, "5", "Fiskalizacija", "IN")))
            Assert.True(Directory.Exists(Path.Combine(mapa, "5", "Fiskalizacija", "OUT")))
            Assert.Equal(1408, Verzija(mapa))
            Assert.True(File.Exists(Path.Combine(mapa, "Poste.sqlite")))
        Finally
            ' Directory.Delete throws if the folder is missing, so this also requires the run to
            ' have left a 5 folder under DataPath.
            Directory.Delete(Path.Combine(DataPath, "5"), True)
        End Try
    End Sub

    <Fact>
    Public Sub RestoreUredujeMapuIPodmape()
        Dim mapa As String = NovaMapa()
        Directory.CreateDirectory(Path.Combine(mapa, "1"))
        ' RESTORE upgrades the named folder and each of its subfolders.
        Pokreni("RESTORE*" & mapa)
        Assert.Equal(1408, Verzija(mapa))
        Assert.Equal(1408, Verzija(Path.Combine(mapa, "1")))
    End Sub

    <Fact>
    Public Sub RestoreNepostojeceMapeJavljaGresku()
        Dim mapa As String = Path.Combine(NovaMapa(), "Nema")
        ' A missing folder still exits with 0. The output names the path, no upgrade starts, and
        ' the folder is not created.
        Dim izlaz As String = Pokreni("RESTORE*" & mapa)
        Assert.Contains(mapa, izlaz)
        Assert.DoesNotContain("Update baze", izlaz)
        Assert.False(Directory.Exists(mapa))
    End Sub

    <Fact>
    Public Sub UpdaterZipPostajeUpdaterExe()
        Dim sadrzaj(4999) As Byte
        ' The fixed seed 7 gives the same 5000 bytes on every run.
        Call New Random(7).NextBytes(sadrzaj)
        Dim updater As String = Path.Combine(Path.GetDirectoryName(ProgramPath), "Updater.exe")
        Try
            Directory.CreateDirectory(DataPath)
            ' Updater.zip is really a GZip stream of those bytes, and the program unpacks it to
            ' Updater.exe next to itself.
            Using zip As New IO.Compression.GZipStream(File.Create(Path.Combine(DataPath, "Updater.zip")), IO.Compression.CompressionMode.Compress)
                zip.Write(sadrzaj, 0, sadrzaj.Length)
            End Using
            ' The upgrade goes to a fresh folder; DataPath only needs to hold Updater.zip.
            Pokreni("UPDATE*0*0*" & NovaMapa())
            Assert.Equal(sadrzaj, File.ReadAllBytes(updater))
            ' After unpacking, the program removes the archive.
            Assert.False(File.Exists(Path.Combine(DataPath, "Updater.zip")))
        Finally
            ' Both the unpacked Updater.exe and DataPath are removed, so later tests do not find
            ' them.
            File.Delete(updater)
            Directory.Delete(DataPath, True)
        End Try
    End Sub
End Class
