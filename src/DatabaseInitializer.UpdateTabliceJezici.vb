' Brings an existing SQLite database up to the table layout the rest of the program reads, working
' from an array of rows whose first column is matched against table names. One pass over the rows
' records which tables are present. When the Jezici row is seen, the same pass adds the GID and
' Veznik columns to Jezici if they are missing and seeds missing Rijeci labels for every language.
' After the pass, each table whose name was not seen is created, and the number-word tables
' IznosiGrupe and IznosiBroj are filled for every language in Jezici. Every statement goes through
' the one command object passed in, and its CommandText is overwritten before each execute.
Partial Public Class DatabaseInitializer
    ''' <summary>
    ''' The caller supplies the command already bound to a connection; nothing here opens, closes or
    ''' disposes it or starts a transaction. Statements outside the two Try blocks let their
    ''' exceptions propagate to the caller and end the method at that point.
    ''' </summary>
    Private Function UpdateTabliceJezici(ByVal redovi() As DataRow, ByVal dbKomanda As SQLite.SQLiteCommand) As String
        ' Never assigned after this line.
        Dim tmpString As String = String.Empty
        ' Shared holder for every ExecuteScalar result below; each count query overwrites it just
        ' before it is read.
        Dim tmpVrijednost As Object = Nothing
        ' Each Ima flag starts False and is set only when its table name appears in the loop; a
        ' flag still False after the loop makes the matching CREATE TABLE block run.
        Dim ImaPonude As Boolean
        Dim ImaIznosiBroj As Boolean
        Dim ImaJezici As Boolean
        Dim ImaOpcije As Boolean
        ' Set by either of two names, so a database that has only OpcijeTvrtka also skips creating
        ' OpcijeLokalno and OpcijeOperater.
        Dim ImaOpcijeOperater As Boolean
        Dim ImaGDPR As Boolean
        ' An empty array leaves every flag False, so every creation block after the loop runs,
        ' while the Jezici column and label work is skipped because it runs only inside this loop.
        For i = 0 To redovi.Length - 1
            ' Names not listed in any Case are ignored, and a name listed twice just sets the same
            ' flag again.
            Select Case redovi(i).Item(0).ToString
                Case "OpcijeOperater", "OpcijeTvrtka"
                    ImaOpcijeOperater = True
                Case "Opcije"
                    ImaOpcije = True
                ' A match on any one of these labels sets the flag, and that stops all four
                ' template tables from being created after the loop.
                Case "PredlozakFaktura", "PredlozakOtpremnica ", "PredlozakPonuda", "PredlozakNarudzbenica"
                    ImaPonude = True
                Case "IznosiBroj"
                    ImaIznosiBroj = True
                Case "Jezici"
                    ' The second column is searched as plain text, so a substring hit anywhere,
                    ' even inside a longer word, counts as the column being present and skips the
                    ' ALTER.
                    If Not redovi(i).Item(1).ToString().Contains("GID") Then

                        ' Existing rows take -1 from the default. GID has to exist before the
                        ' Veznik updates below, which filter on it.
                        dbKomanda.CommandText = "ALTER TABLE Jezici ADD GID INTEGER DEFAULT -1"
                        dbKomanda.ExecuteNonQuery()
                        ' Only the row named Hrvatski gets 17; every other row keeps -1, so the
                        ' GID lists in later statements match the other languages only through
                        ' Naziv.
                        dbKomanda.CommandText = "UPDATE Jezici SET GID = 17 WHERE Naziv='Hrvatski'"
                        dbKomanda.ExecuteNonQuery()

                    End If

                    If Not redovi(i).Item(1).ToString().Contains("Veznik") Then

                        ' SQLite will not add a NOT NULL column to an existing table without a
                        ' non-null default, so the empty default lets current rows take the column
                        ' before the two updates fill it.
                        dbKomanda.CommandText = "ALTER TABLE Jezici ADD Veznik TEXT NOT NULL DEFAULT ''"
                        dbKomanda.ExecuteNonQuery()
                        ' Example: a row named Srpski, or one with GID 68, gets 'i'; a row named
                        ' Engleski with GID -1 fails both lists and gets 'and' from the next
                        ' statement.
                        dbKomanda.CommandText = "UPDATE Jezici SET Veznik = 'i' WHERE Naziv IN ('Hrvatski' ,'Srpski', 'Bosanski','Makedonski', 'Slovenski') OR GID IN (17, 68, 51,72)"
                        dbKomanda.ExecuteNonQuery()
                        ' A row whose Naziv or GID is NULL makes a NOT IN test unknown, so it
                        ' never gets 'and' and keeps the empty default unless the 'i' statement
                        ' already matched it.
                        dbKomanda.CommandText = "UPDATE Jezici SET Veznik = 'and' WHERE Naziv NOT IN ('Hrvatski' ,'Srpski', 'Bosanski','Makedonski', 'Slovenski') AND GID NOT IN (17, 68, 51,72)"
                        dbKomanda.ExecuteNonQuery()
                    End If

                    ' COUNT(*) gives 0 rather than NULL on an empty table; if a null or Nothing
                    ' still comes back, the empty branch below skips all label seeding without
                    ' error.
                    dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Jezici),0)"
                    tmpVrijednost = dbKomanda.ExecuteScalar
                    If tmpVrijednost Is Nothing OrElse tmpVrijednost.Equals(DBNull.Value) Then

                    Else
                        ' An exception inside, such as a missing Rijeci table, ends the remaining
                        ' label checks and is discarded, while the labels already inserted stay.
                        Try
                            ' Labels are seeded only when at least one language exists, because
                            ' each INSERT copies its IDs from Jezici.
                            If CInt(tmpVrijednost) > 0 Then
                                ' The count covers all languages together, not each one. With
                                ' languages 1 and 2 and no DatumIsporuke rows, two rows are
                                ' inserted with the same text. If language 1 already has the key
                                ' and language 2 does not, the count is 1 and language 2 gets
                                ' nothing.
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'DatumIsporuke'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'DatumIsporuke', 'Datum isporuke :' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If
                                ' The same count-then-insert pair repeats for each key below; a
                                ' new label needs its own pair with its own Sta key, and every
                                ' language receives the same default text whatever its Naziv.
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'BrojPonude'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'BrojPonude', 'PONUDA br. ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'DevizniRacun'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'DevizniRacun', 'Dev.rčn. : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'BrojRacuna'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'BrojRacuna', 'RAČUN br. ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'ZiroRacun'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'ZiroRacun', 'ž.r. ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'OIB_TEXT'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'OIB_TEXT', 'OIB : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'SWIFT_TEXT'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'SWIFT_TEXT', 'SWIFT : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'IBAN_TEXT'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'IBAN_TEXT', 'IBAN : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'VALUTA_TEXT'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'VALUTA_TEXT', 'Valuta : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'TECAJ_TEXT'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'TECAJ_TEXT', 'Tečaj   : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'KataloskiBroj'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'KataloskiBroj', 'Kat.br.' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If
                                ' PonudeIzradioTekst and FaktureIzradioTekst share a default text
                                ' but are checked separately, so either can already exist while
                                ' the other is still inserted.
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'PonudeIzradioTekst'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'PonudeIzradioTekst', 'Izradio :' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'FaktureIzradioTekst'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'FaktureIzradioTekst', 'Izradio :' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If
                                ' Last key in the block; any exception from an earlier key means
                                ' this one is never reached on that run.
                                dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Rijeci WHERE Sta = 'PozivNaBroj'),0)"
                                tmpVrijednost = dbKomanda.ExecuteScalar
                                If CInt(tmpVrijednost) = 0 Then
                                    'Nema podataka
                                    dbKomanda.CommandText = "INSERT INTO Rijeci (IDJezik, Sta, Vrijednost) SELECT ID, 'PozivNaBroj', 'Mod. i poz. na br. : ' FROM Jezici"
                                    dbKomanda.ExecuteNonQuery()
                                End If

                            End If
                        Catch ex As Exception
                        End Try

                    End If
                Case "Sucelje"
                    ImaJezici = True
                Case "GDPR"
                    ImaGDPR = True
            End Select
        Next
        ' Runs before the OpcijeOperater block so that Opcije exists for the copies there; when
        ' Opcije is created at this point it is empty and those copies insert nothing.
        If Not ImaOpcije Then
            ' No CREATE TABLE here uses IF NOT EXISTS, so a table that exists while its name is
            ' absent from the rows makes this throw outside any Try, and every later table is left
            ' uncreated.
            dbKomanda.CommandText = "CREATE TABLE Opcije (IDTvrtka INTEGER PRIMARY KEY UNIQUE NOT NULL, OpcijeString TEXT NOT NULL)"
            dbKomanda.ExecuteNonQuery()
        End If
        If Not ImaOpcijeOperater Then
            dbKomanda.CommandText = "CREATE TABLE OpcijeLokalno (ID INTEGER PRIMARY KEY AUTOINCREMENT, Opcije TEXT NOT NULL)"
            dbKomanda.ExecuteNonQuery()
            ' Copies at most one options string, the one stored for IDTvrtka 0; with no such row
            ' OpcijeLokalno stays empty.
            dbKomanda.CommandText = "INSERT INTO OpcijeLokalno (Opcije) SELECT OpcijeString FROM Opcije WHERE IDTvrtka = 0 LIMIT 1"
            dbKomanda.ExecuteNonQuery()

            dbKomanda.CommandText = "CREATE TABLE OpcijeOperater (ID INTEGER PRIMARY KEY AUTOINCREMENT, IDTvrtka INTEGER  NOT NULL, IDOperater INTEGER  NOT NULL, Opcije TEXT NOT NULL)"
            dbKomanda.ExecuteNonQuery()
            ' Copies every company's options with IDOperater -1. For example, Opcije rows for
            ' IDTvrtka 0 and 3 become two OpcijeOperater rows, (0, -1, …) and (3, -1, …); Opcije
            ' itself is left as it was.
            dbKomanda.CommandText = "INSERT INTO OpcijeOperater (IDTvrtka,IDOperater, Opcije) SELECT IDTvrtka, -1, OpcijeString FROM Opcije "
            dbKomanda.ExecuteNonQuery()
        End If
        If Not ImaGDPR Then
            ' Created empty; nothing in this method writes to it.
            dbKomanda.CommandText = "CREATE TABLE GDPR (ID INTEGER PRIMARY KEY AUTOINCREMENT, IDTvrtke INTEGER  NOT NULL,Postavke TEXT NOT NULL, Datum DATETIME NOT NULL)"
            dbKomanda.ExecuteNonQuery()
        End If
        ' One flag covers both IznosiBroj and IznosiGrupe, so a database that has IznosiBroj but
        ' lacks IznosiGrupe never gets IznosiGrupe from this method.
        If Not ImaIznosiBroj Then
            'ne postoji
            dbKomanda.CommandText = "CREATE TABLE IznosiBroj (IDJezik INTEGER NOT NULL , Broj INTEGER NOT NULL , Jedinicno TEXT NOT NULL , Tisuca TEXT NOT NULL , Milion TEXT NOT NULL , Milijarda TEXT NOT NULL )"
            dbKomanda.ExecuteNonQuery()

            ' IDJezik is UNIQUE, so each language can hold only one group row, and the five
            ' inserts below must never select the same language twice.
            dbKomanda.CommandText = "CREATE TABLE IznosiGrupe (IDJezik INTEGER NOT NULL  UNIQUE , Sto TEXT NOT NULL , StoM TEXT NOT NULL , Tisuca TEXT NOT NULL , TisucaM TEXT NOT NULL , Milion TEXT NOT NULL , MilionM TEXT NOT NULL , Milijarda TEXT NOT NULL , MilijardaM TEXT NOT NULL )"
            dbKomanda.ExecuteNonQuery()

            ' This count runs before the Try below, so a missing Jezici table throws to the caller
            ' instead of being discarded.
            dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM Jezici),0)"

            tmpVrijednost = dbKomanda.ExecuteScalar
            If tmpVrijednost Is Nothing OrElse tmpVrijednost.Equals(DBNull.Value) Then


            Else
                ' An exception here, such as a UNIQUE violation on IznosiGrupe, skips every later
                ' insert into both tables and is discarded.
                Try
                    ' Groups and number words are written only when Jezici has rows, since every
                    ' INSERT takes its IDs from Jezici.
                    If CInt(tmpVrijednost) > 0 Then
                        dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM IznosiGrupe),0)"
                        tmpVrijednost = dbKomanda.ExecuteScalar
                        ' Each language found by Naziv or GID as Hrvatski, Srpski, Slovenski or
                        ' English gets its own word set; the GID filters rely on the column added
                        ' in the Jezici case. Example: Naziv 'Srpski' with GID -1 gets 'hiljada'.
                        ' A row named Hrvatski but carrying GID 68 is picked by the first two
                        ' inserts, and the second then fails on UNIQUE.
                        If CInt(tmpVrijednost) = 0 Then
                            'Nema podataka
                            dbKomanda.CommandText = "INSERT INTO IznosiGrupe (IDJezik, Sto, StoM, Tisuca,TisucaM, Milion,MilionM, Milijarda, MilijardaM) SELECT ID, 'sto', 'stotine', 'tisuća', 'tisuće', 'milijun', 'milijuna', 'milijarda', 'milijarde' FROM Jezici WHERE Naziv ='Hrvatski' OR GID =17"
                            dbKomanda.ExecuteNonQuery()
                            dbKomanda.CommandText = "INSERT INTO IznosiGrupe (IDJezik, Sto, StoM, Tisuca,TisucaM, Milion,MilionM, Milijarda, MilijardaM) SELECT ID, 'sto', 'stotine', 'hiljada', 'hiljade', 'milijun', 'milijuna', 'milijarda', 'milijarde' FROM Jezici WHERE Naziv ='Srpski' OR GID =68"
                            dbKomanda.ExecuteNonQuery()
                            dbKomanda.CommandText = "INSERT INTO IznosiGrupe (IDJezik, Sto, StoM, Tisuca,TisucaM, Milion,MilionM, Milijarda, MilijardaM) SELECT ID, 'sto', 'stotine', 'tisoč', 'tisoče', 'milijon', 'milijonov', 'milijard', 'milijard' FROM Jezici WHERE Naziv = 'Slovenski' OR GID =72"
                            dbKomanda.ExecuteNonQuery()
                            dbKomanda.CommandText = "INSERT INTO IznosiGrupe (IDJezik, Sto, StoM, Tisuca,TisucaM, Milion,MilionM, Milijarda, MilijardaM) SELECT ID, 'hundred', 'hundred', 'thousand', 'thousand', 'million', 'millions', 'billion', 'billions' FROM Jezici WHERE Naziv = 'Engleski' OR Naziv='English' OR GID =22"
                            dbKomanda.ExecuteNonQuery()
                            ' Catch-all for every language not picked above. Bosanski and
                            ' Makedonski are not excluded, so they get the same words as Hrvatski;
                            ' for example Naziv 'Njemački' with GID -1 gets 'tisuća'. A row with a
                            ' NULL Naziv or GID fails the NOT IN tests and gets no group row
                            ' unless an earlier insert matched it.
                            dbKomanda.CommandText = "INSERT INTO IznosiGrupe (IDJezik, Sto, StoM, Tisuca,TisucaM, Milion,MilionM, Milijarda, MilijardaM) SELECT ID, 'sto', 'stotine', 'tisuća', 'tisuće', 'milijun', 'milijuna', 'milijarda', 'milijarde' FROM Jezici WHERE Naziv NOT IN ('Hrvatski' ,'Srpski', 'Slovenski','Engleski','English') AND GID NOT IN (17, 22, 68, 72)"
                            dbKomanda.ExecuteNonQuery()
                        End If
                        dbKomanda.CommandText = "SELECT IFNULL((SELECT COUNT(*) FROM IznosiBroj),0)"
                        tmpVrijednost = dbKomanda.ExecuteScalar
                        ' Seeds 36 rows per language: 1 through 20, the tens 30 through 90, and
                        ' the hundreds 100 through 900, so three languages give 108 rows. Every
                        ' language gets the same words, whatever its Naziv.
                        If CInt(tmpVrijednost) = 0 Then
                            'to je broj 1
                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 1, 'jedan', 'jedna', 'jedan', 'jedna' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            ' Only the rows for 1 and 2 hold a different word in Tisuca and
                            ' Milijarda than in Jedinicno and Milion; from 3 upward all four
                            ' columns hold the same word.
                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 2, 'dva', 'dvije', 'dva', 'dvije' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 3, 'tri', 'tri', 'tri', 'tri' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 4, 'četiri', 'četiri', 'četiri', 'četiri' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 5, 'pet', 'pet', 'pet', 'pet' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 6, 'šest', 'šest', 'šest', 'šest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 7, 'sedam', 'sedam', 'sedam', 'sedam' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 8, 'osam', 'osam', 'osam', 'osam' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 9, 'devet', 'devet', 'devet', 'devet' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 10, 'deset', 'deset', 'deset', 'deset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 11, 'jedanaest', 'jedanaest', 'jedanaest', 'jedanaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 12, 'dvanaest', 'dvanaest', 'dvanaest', 'dvanaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 13, 'trinaest', 'trinaest', 'trinaest', 'trinaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 14, 'četrnaest', 'četrnaest', 'četrnaest', 'četrnaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 15, 'petnaest', 'petnaest', 'petnaest', 'petnaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 16, 'šesnaest', 'šesnaest', 'šesnaest', 'šesnaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 17, 'sedamnaest', 'sedamnaest', 'sedamnaest', 'sedamnaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 18, 'osamnaest', 'osamnaest', 'osamnaest', 'osamnaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 19, 'devetnaest', 'devetnaest', 'devetnaest', 'devetnaest' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 20, 'dvadeset', 'dvadeset', 'dvadeset', 'dvadeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            ' Above 20 only whole tens get rows, so values such as 21 or 37 have
                            ' no row of their own.
                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 30, 'trideset', 'trideset', 'trideset', 'trideset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 40, 'četrdeset', 'četrdeset', 'četrdeset', 'četrdeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 50, 'pedeset', 'pedeset', 'pedeset', 'pedeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 60, 'šezdeset', 'šezdeset', 'šezdeset', 'šezdeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 70, 'sedamdeset', 'sedamdeset', 'sedamdeset', 'sedamdeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 80, 'osamdeset', 'osamdeset', 'osamdeset', 'osamdeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 90, 'devedeset', 'devedeset', 'devedeset', 'devedeset' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            ' The hundreds stop at 900; no row is written for 1000 or above.
                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 100, 'sto', 'sto', 'sto', 'sto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 200, 'dvjesto', 'dvjesto', 'dvjesto', 'dvjesto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 300, 'tristo', 'tristo', 'tristo', 'tristo' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 400, 'četristo', 'četristo', 'četristo', 'četristo' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 500, 'petsto', 'petsto', 'petsto', 'petsto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 600, 'šesto', 'šesto', 'šesto', 'šesto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 700, 'sedamsto', 'sedamsto', 'sedamsto', 'sedamsto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 800, 'osamsto', 'osamsto', 'osamsto', 'osamsto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()

                            dbKomanda.CommandText = "INSERT INTO IznosiBroj (IDJezik, Broj, Jedinicno, Tisuca, Milion, Milijarda) SELECT ID, 900, 'devetsto', 'devetsto', 'devetsto', 'devetsto' FROM Jezici"
                            dbKomanda.ExecuteNonQuery()
                        End If

                    End If
                Catch ex As Exception

                End Try
            End If
        End If
        ' The Sucelje table is what sets ImaJezici. Like Rijeci, it holds any number of labels per
        ' language.
        If Not ImaJezici Then
            ' ne postoji table Sucelje
            dbKomanda.CommandText = "CREATE  TABLE Sucelje (IDJezik INTEGER NOT NULL , Sta TEXT NOT NULL , Vrijednost TEXT NOT NULL )"
            dbKomanda.ExecuteNonQuery()
        End If
        ' Any one template table in the rows stops all four from being created. When none was
        ' seen, all four are created, and one that already exists under a name not in the rows
        ' makes its CREATE throw.
        If Not ImaPonude Then
            'ne postoji
            dbKomanda.CommandText = "CREATE TABLE [PredlozakFaktura] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT,[IDFirma] INTEGER NOT NULL, [Naziv] TEXT NOT NULL, [Opcije] TEXT NOT NULL,[Osnovni] INTEGER NOT NULL  DEFAULT 0)"
            dbKomanda.ExecuteNonQuery()
            dbKomanda.CommandText = "CREATE TABLE [PredlozakOtpremnica] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT,[IDFirma] INTEGER NOT NULL, [Naziv] TEXT NOT NULL, [Opcije] TEXT NOT NULL,[Osnovni] INTEGER NOT NULL  DEFAULT 0)"
            dbKomanda.ExecuteNonQuery()
            dbKomanda.CommandText = "CREATE TABLE [PredlozakPonuda] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT,[IDFirma] INTEGER NOT NULL, [Naziv] TEXT NOT NULL, [Opcije] TEXT NOT NULL,[Osnovni] INTEGER NOT NULL  DEFAULT 0)"
            dbKomanda.ExecuteNonQuery()
            dbKomanda.CommandText = "CREATE TABLE [PredlozakNarudzbenica] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT,[IDFirma] INTEGER NOT NULL, [Naziv] TEXT NOT NULL, [Opcije] TEXT NOT NULL,[Osnovni] INTEGER NOT NULL  DEFAULT 0)"
            dbKomanda.ExecuteNonQuery()
        End If

        ' The result is String.Empty on every path that completes, so failures reach callers only
        ' as exceptions from statements outside the two Try blocks.
        Return tmpString
    End Function
End Class
