Option Strict On

Imports System.Data.SQLite


Partial Public Class DatabaseInitializer

    ''' <summary>
    ''' Rebuilds one table in place. The old table is renamed, a table with the current layout is
    ''' created under the original name, every row is copied across, and the renamed copy is
    ''' dropped. _table_name selects the layout. dbKomanda must already be bound to an open
    ''' connection, because every branch calls ExecuteNonQuery on it.
    ''' </summary>
    Private Function PostelajTipovePodataka(_table_name As String, dbKomanda As SQLiteCommand) As Boolean
        ' A name that matches no Case runs nothing and raises no error. The SQL never embeds
        ' _table_name; it is only compared with the literals below, so only these fixed tables can
        ' be rebuilt.
        Select Case _table_name
            ' Sixteen columns are copied by position. Any index or trigger on the old Artikli
            ' table moves with it in the rename and is removed by the DROP, so the new table has
            ' only what this CREATE TABLE declares. The old table must already have IDFond and
            ' MaloprodajnaCijena, or the INSERT fails with a no such column error after the
            ' rename.
            Case "Artikli"
                ' All four statements go out as one command text separated by semicolons, and
                ' System.Data.SQLite runs them one after another. No transaction is opened here.
                ' Unless the caller already holds one on the connection, a failing INSERT leaves
                ' the table renamed and the new table empty, with the old rows only in the renamed
                ' copy. A leftover copy like that also makes every later rename to the same
                ' temporary name fail.
                dbKomanda.CommandText = "ALTER TABLE [main].[Artikli] RENAME TO [oXHFcGcd04oXHFcGcd04_Artikli]" &
                    " ;CREATE TABLE [main].[Artikli] (" &
                    "[Cijena] DECIMAL," &
                    "[TBP] INTEGER," &
                    "[NabCijena] DECIMAL," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[Grupa] INTEGER," &
                    "[Kolicina] DECIMAL," &
                    " [Mjera] INTEGER," &
                    "[Dodatno] TEXT," &
                    "[Naziv] TEXT," &
                    "[Sifra] TEXT," &
                    "[Aktivan] INTEGER NOT NULL  DEFAULT (1) ," &
                    "[IDSkladiste] INTEGER NOT NULL  DEFAULT (0) ," &
                    "[PocetnoStanje] DECIMAL DEFAULT (0) ," &
                    "[PocetnaNabavna] DECIMAL DEFAULT (0) ," &
                    "[IDFond] INTEGER, MaloprodajnaCijena DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[Artikli] SELECT [Cijena],[TBP],[NabCijena],[ID],[Grupa],[Kolicina],[Mjera],[Dodatno]," &
                    "[Naziv],[Sifra],[Aktivan],[IDSkladiste], [PocetnoStanje],[PocetnaNabavna],[IDFond], MaloprodajnaCijena FROM [main].[oXHFcGcd04oXHFcGcd04_Artikli]" &
                    " ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Artikli]"
                ' An SQLite error in any of the four statements surfaces here as an exception and
                ' leaves the method. Only one Case branch runs per call.
                dbKomanda.ExecuteNonQuery()

            ' ID sits sixteenth in the column list but is still the rowid alias, so each line
            ' keeps its key. A duplicate ID among the old rows fails the INSERT with a uniqueness
            ' error. A NULL ID gets a fresh rowid instead.
            Case "DostavnicaArtikli"
                ' Position-based copy of 21 columns. Skonto and SkontoPosto must already exist in
                ' the old table. Their DEFAULT 0 does not replace NULLs copied across.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavnicaArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_DostavnicaArtikli]" &
                    " ;CREATE TABLE [main].[DostavnicaArtikli] (" &
                    "[artikal] INTEGER," &
                    "[rbr] INTEGER," &
                    "[Mjera] INTEGER," &
                    "[Ukupno] DECIMAL," &
                    "[PorezIznos] DECIMAL," &
                    "[PorezStopa] DECIMAL," &
                    "[TBP] INTEGER," &
                    "[Cijena] DECIMAL," &
                    "[Rabat] DECIMAL," &
                    "[RabatPosto] DECIMAL," &
                    "[NabCijena] DECIMAL," &
                    "[CijenaNabava] DECIMAL," &
                    "[Kolicina] DECIMAL," &
                    "[Naziv] TEXT," &
                    "[Sifra] TEXT," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[IDArtikal] INTEGER," &
                    "[IDDostavnica] INTEGER," &
                    "[DodatniTekst] TEXT, Skonto DECIMAL DEFAULT 0, SkontoPosto DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[DostavnicaArtikli] SELECT [artikal],[rbr],[Mjera],[Ukupno],[PorezIznos],[PorezStopa],[TBP]," &
                    "[Cijena],[Rabat],[RabatPosto],[NabCijena],[CijenaNabava],[Kolicina],[Naziv],[Sifra],[ID],[IDArtikal],[IDDostavnica]," &
                    "[DodatniTekst], Skonto, SkontoPosto FROM [main].[oXHFcGcd04oXHFcGcd04_DostavnicaArtikli]" &
                    " ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_DostavnicaArtikli]"
                ' DECIMAL gives NUMERIC affinity, so a Cijena stored as the text '12.50' is stored
                ' as the REAL 12.5 after the copy. Text that does not convert, such as 'abc',
                ' stays text.
                dbKomanda.ExecuteNonQuery()

            ' The temporary name carries this table's own name, so this branch never collides with
            ' the DostavnicaArtikli copy, unlike the Dostavnice and DostavniceMalo pair.
            Case "DostavnicaMaloArtikli"

                ' Same 21-column layout as DostavnicaArtikli. The CREATE TABLE and the SELECT list
                ' have to be changed together, column by column, or values land in the wrong
                ' columns without any error.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavnicaMaloArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_DostavnicaMaloArtikli]" &
                    " ;CREATE TABLE [main].[DostavnicaMaloArtikli] (" &
                    "[artikal] INTEGER," &
                    "[rbr] INTEGER," &
                    "[Mjera] INTEGER," &
                    "[Ukupno] DECIMAL," &
                    "[PorezIznos] DECIMAL," &
                    "[PorezStopa] DECIMAL," &
                    "[TBP] INTEGER," &
                    "[Cijena] DECIMAL," &
                    "[Rabat] DECIMAL," &
                    "[RabatPosto] DECIMAL," &
                    "[NabCijena] DECIMAL," &
                    "[CijenaNabava] DECIMAL," &
                    "[Kolicina] DECIMAL," &
                    "[Naziv] TEXT," &
                    "[Sifra] TEXT," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[IDArtikal] INTEGER," &
                    "[IDDostavnica] INTEGER," &
                    "[DodatniTekst] TEXT, Skonto DECIMAL DEFAULT 0, SkontoPosto DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[DostavnicaMaloArtikli] SELECT [artikal],[rbr],[Mjera],[Ukupno],[PorezIznos]," &
                    "[PorezStopa],[TBP],[Cijena],[Rabat],[RabatPosto],[NabCijena],[CijenaNabava],[Kolicina],[Naziv],[Sifra]," &
                    "[ID],[IDArtikal],[IDDostavnica],[DodatniTekst], Skonto, SkontoPosto FROM [main].[oXHFcGcd04oXHFcGcd04_DostavnicaMaloArtikli]" &
                    " ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_DostavnicaMaloArtikli]"
                ' The new layout declares no REFERENCES clause, so IDDostavnica and IDArtikal
                ' values are copied without any check against other tables.
                dbKomanda.ExecuteNonQuery()

            ' The new rowids follow the order in which SQLite reads the renamed table. Old rowid
            ' values of these rows are not kept.
            Case "DostavnicaNormativ"
                ' Every column is NOT NULL and none has a default, so one NULL anywhere in the old
                ' rows fails the whole INSERT. With no primary key, duplicate rows are copied as
                ' they are and receive fresh rowids.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavnicaNormativ] RENAME TO [oXHFcGcd04oXHFcGcd04_DostavnicaNormativ]" &
                    " ;CREATE TABLE [main].[DostavnicaNormativ] (" &
                    "[IDDostavnicaArtikli] INTEGER NOT NULL ," &
                    "[IDDostavnica] INTEGER NOT NULL ," &
                    "[IDArtikal] INTEGER NOT NULL ," &
                    "[Kolicina] DECIMAL NOT NULL ," &
                    "[Artikal] INTEGER NOT NULL ," &
                    "[rbr] INTEGER NOT NULL ) ;" &
                    "INSERT INTO [main].[DostavnicaNormativ] SELECT [IDDostavnicaArtikli],[IDDostavnica]," &
                    "[IDArtikal],[Kolicina],[Artikal],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_DostavnicaNormativ]" &
                    " ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_DostavnicaNormativ]"
                ' Kolicina has NUMERIC affinity. A row holding the text '2.5' is stored as the
                ' REAL 2.5, while text that does not convert is kept as text rather than rejected.
                dbKomanda.ExecuteNonQuery()

            ' This table has its own temporary name, so it does not depend on the
            ' DostavnicaNormativ branch having run or not.
            Case "DostavnicaMaloNormativ"
                ' Same six NOT NULL columns as DostavnicaNormativ, with the same all-or-nothing
                ' copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavnicaMaloNormativ] RENAME TO [oXHFcGcd04oXHFcGcd04_DostavnicaMaloNormativ]" &
                    " ;CREATE TABLE [main].[DostavnicaMaloNormativ] (" &
                    "[IDDostavnicaArtikli] INTEGER NOT NULL ," &
                    "[IDDostavnica] INTEGER NOT NULL ," &
                    "[IDArtikal] INTEGER NOT NULL ," &
                    "[Kolicina] DECIMAL NOT NULL ," &
                    "[Artikal] INTEGER NOT NULL ," &
                    "[rbr] INTEGER NOT NULL ) ;" &
                    "INSERT INTO [main].[DostavnicaMaloNormativ] SELECT [IDDostavnicaArtikli],[IDDostavnica],[IDArtikal]," &
                    "[Kolicina],[Artikal],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_DostavnicaMaloNormativ]" &
                    " ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_DostavnicaMaloNormativ]"
                ' If the INSERT fails, DostavnicaMaloNormativ exists but is empty, and all its
                ' rows sit in the renamed copy.
                dbKomanda.ExecuteNonQuery()

            ' IspisJezik, Jedinica, Tecaj and Kvacica are NOT NULL with defaults 0, 1, 1 and 0.
            ' Every column is selected, so those defaults are never used for copied rows, and a
            ' NULL in any of them fails the copy.
            Case "Dostavnice"
                ' Position-based copy of 28 columns, from storno through Skonto. DATETIME and
                ' DECIMAL get NUMERIC affinity in SQLite, so copied values can end up stored as
                ' INTEGER, REAL or TEXT depending on what converts without loss.
                dbKomanda.CommandText = "ALTER TABLE [main].[Dostavnice] RENAME TO [oXHFcGcd04oXHFcGcd04_Dostavnice]" &
                    " ;CREATE TABLE [main].[Dostavnice] (" &
                    "[storno] INTEGER," &
                    "[Datum] DATETIME," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[Iznos] DECIMAL," &
                    "[Odgoda] INTEGER," &
                    "[Partner] INTEGER," &
                    "[Porez] DECIMAL," &
                    "[Sveukupno] DECIMAL," &
                    "[Ukupno] DECIMAL," &
                    "[Broj] INTEGER," &
                    "[Rabat] DECIMAL," &
                    "[Placeno] INTEGER DEFAULT (0) ," &
                    "[PlacenoDatum] DATETIME," &
                    "[BrojDodatno] TEXT," &
                    "[IDFaktura] INTEGER," &
                    "[Komentar] TEXT," &
                    "[IspisJezik] INTEGER NOT NULL  DEFAULT (0) ," &
                    "[IDValuta] INTEGER," &
                    "[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ," &
                    "[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                    "[IDPonuda] INTEGER," &
                    "[Kvacica] INTEGER NOT NULL  DEFAULT (0) ," &
                    "[IDDostavljac] INTEGER DEFAULT (-1) ," &
                    "[IDOperater] INTEGER DEFAULT (-1) ," &
                    "[Izradio] TEXT," &
                    "[IDKontakt] INTEGER DEFAULT (-1) ," &
                    "[IDVozilo] INTEGER DEFAULT (-1) , Skonto DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[Dostavnice] SELECT [storno],[Datum],[ID],[Iznos],[Odgoda]," &
                    "[Partner],[Porez],[Sveukupno],[Ukupno],[Broj],[Rabat],[Placeno],[PlacenoDatum]," &
                    "[BrojDodatno],[IDFaktura],[Komentar],[IspisJezik],[IDValuta],[Jedinica],[Tecaj]," &
                    "[IDPonuda],[Kvacica],[IDDostavljac],[IDOperater],[Izradio],[IDKontakt],[IDVozilo], Skonto" &
                    " FROM [main].[oXHFcGcd04oXHFcGcd04_Dostavnice] ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Dostavnice]"
                ' The DROP frees the temporary name again, which the DostavniceMalo branch needs
                ' before its own rename can succeed.
                dbKomanda.ExecuteNonQuery()

            ' This branch uses the same 28 columns in the same order as Dostavnice. Both CREATE
            ' statements and both SELECT lists have to be changed together.
            Case "DostavniceMalo"
                ' The temporary name is the one the Dostavnice case also uses. Each branch drops
                ' it at its end, so the two work when run one after the other. A copy left behind
                ' by either one blocks the rename in both.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavniceMalo] RENAME TO [oXHFcGcd04oXHFcGcd04_Dostavnice]" &
                    " ;CREATE TABLE [main].[DostavniceMalo] (" &
                    "[storno] INTEGER," &
                    "[Datum] DATETIME," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[Iznos] DECIMAL," &
                    "[Odgoda] INTEGER," &
                    "[Partner] INTEGER," &
                    "[Porez] DECIMAL," &
                    "[Sveukupno] DECIMAL," &
                    "[Ukupno] DECIMAL," &
                    "[Broj] INTEGER," &
                    "[Rabat] DECIMAL," &
                    "[Placeno] INTEGER DEFAULT (0) ," &
                    "[PlacenoDatum] DATETIME," &
                    "[BrojDodatno] TEXT," &
                    "[IDFaktura] INTEGER," &
                    "[Komentar] TEXT," &
                    "[IspisJezik] INTEGER NOT NULL  DEFAULT (0) ," &
                    "[IDValuta] INTEGER," &
                    "[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ," &
                    "[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                    "[IDPonuda] INTEGER," &
                    "[Kvacica] INTEGER NOT NULL  DEFAULT (0) ," &
                    "[IDDostavljac] INTEGER DEFAULT (-1) ," &
                    "[IDOperater] INTEGER DEFAULT (-1) ," &
                    "[Izradio] TEXT," &
                    "[IDKontakt] INTEGER DEFAULT (-1) ," &
                    "[IDVozilo] INTEGER DEFAULT (-1) , Skonto DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[DostavniceMalo] SELECT [storno],[Datum],[ID],[Iznos],[Odgoda]," &
                    "[Partner],[Porez],[Sveukupno],[Ukupno],[Broj],[Rabat],[Placeno],[PlacenoDatum]," &
                    "[BrojDodatno],[IDFaktura],[Komentar],[IspisJezik],[IDValuta],[Jedinica],[Tecaj]," &
                    "[IDPonuda],[Kvacica],[IDDostavljac],[IDOperater],[Izradio],[IDKontakt],[IDVozilo], Skonto" &
                    " FROM [main].[oXHFcGcd04oXHFcGcd04_Dostavnice] ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Dostavnice]"
                ' The rename is the first statement, so a clash on the shared temporary name
                ' throws before DostavniceMalo is changed at all.
                dbKomanda.ExecuteNonQuery()

            ' Ovisni has DEFAULT (0) and IDOperater has DEFAULT (-1). Both are nullable and both
            ' are selected, so old NULLs stay NULL rather than becoming 0 or -1.
            Case "DostavniceDobavljaca"

                ' Position-based copy of 21 columns, from ID through IDOperater. Kvacica, Jedinica
                ' and Tecaj are NOT NULL, so NULLs in the old rows stop the copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavniceDobavljaca] RENAME TO [oXHFcGcd04oXHFcGcd04_DostavniceDobavljaca]" &
                    " ;CREATE TABLE [main].[DostavniceDobavljaca] (" &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[Broj] INTEGER," &
                    "[Datum] DATETIME," &
                    "[Partner] INTEGER," &
                    "[Odgoda] INTEGER," &
                    "[storno] INTEGER," &
                    "[DobavljacBroj] TEXT," &
                    "[Kupovni] DECIMAL," &
                    "[Rabat] DECIMAL," &
                    "[Ukupno] DECIMAL," &
                    "[Porez] DECIMAL," &
                    "[Sveukupno] DECIMAL," &
                    "[ProdajaUkupno] DECIMAL," &
                    "[IDUFaktura] INTEGER," &
                    "[Komentar] TEXT," &
                    "[IDValuta] INTEGER," &
                    "[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ," &
                    "[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                    "[Kvacica] INTEGER NOT NULL  DEFAULT (0) ," &
                    "[Ovisni] DECIMAL DEFAULT (0) ," &
                    "[IDOperater] INTEGER DEFAULT (-1) ) ;" &
                        "INSERT INTO [main].[DostavniceDobavljaca] SELECT [ID],[Broj],[Datum],[Partner],[Odgoda],[storno]," &
                        "[DobavljacBroj],[Kupovni],[Rabat],[Ukupno],[Porez],[Sveukupno],[ProdajaUkupno],[IDUFaktura],[Komentar]" &
                        ",[IDValuta],[Jedinica],[Tecaj],[Kvacica],[Ovisni],[IDOperater] FROM [main].[oXHFcGcd04oXHFcGcd04_DostavniceDobavljaca]" &
                        ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_DostavniceDobavljaca]"
                ' Every old row must supply all 21 source columns. An older table without Ovisni
                ' or IDOperater fails the INSERT with a no such column error, after the rename has
                ' already happened.
                dbKomanda.ExecuteNonQuery()

            ' ProdCijena is declared DECIAMAL. A type name containing none of INT, CHAR, CLOB,
            ' TEXT, BLOB, REAL, FLOA or DOUB gets NUMERIC affinity, so this column behaves like
            ' the DECIMAL columns.
            Case "DostavniceDobavljacaArtikli"
                ' Here the INSERT names its 21 target columns explicitly. MaloprodajnaCijena is
                ' left out, so the old table does not need it, and every copied row gets NULL
                ' there because the column has no DEFAULT.
                dbKomanda.CommandText = "ALTER TABLE [main].[DostavniceDobavljacaArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_DostavniceDobavljacaArtikli]" &
                    " ;CREATE TABLE [main].[DostavniceDobavljacaArtikli] ([ID] INTEGER PRIMARY KEY ," &
                    "[IDArtikal] INTEGER," &
                    "[IDDostavnica] INTEGER," &
                    "[Sifra] TEXT," &
                    "[Naziv] TEXT," &
                    "[Kolicina] DECIMAL," &
                    "[Kupovna] DECIMAL," &
                    "[Rabat] DECIMAL," &
                    "[RabatPosto] DECIMAL," &
                    "[NabCijena] DECIMAL," &
                    "[ProdCijena] DECIAMAL," &
                    "[Grupa] INTEGER," &
                    "[Mjera] INTEGER," &
                    "[rbr] INTEGER," &
                    "[tbp] INTEGER," &
                    "[TBPNabava] INTEGER," &
                    "[PorezNabava] DECIMAL," &
                    "[PorezStopaNabava] DECIMAL," &
                    "[Ovisni] DECIMAL DEFAULT (0) ," &
                    "[DodatniTekst] TEXT," &
                    "[IDSkladiste] INTEGER, MaloprodajnaCijena DECIMAL) ;" &
                                      "INSERT INTO [main].[DostavniceDobavljacaArtikli] ([ID],[IDArtikal],[IDDostavnica],[Sifra]" &
                    ",[Naziv],[Kolicina],[Kupovna],[Rabat],[RabatPosto],[NabCijena],[ProdCijena],[Grupa],[Mjera],[rbr],[tbp],[TBPNabava]" &
                    ",[PorezNabava],[PorezStopaNabava],[Ovisni],[DodatniTekst],[IDSkladiste])" &
                    " SELECT [ID],[IDArtikal],[IDDostavnica],[Sifra]" &
                    ",[Naziv],[Kolicina],[Kupovna],[Rabat],[RabatPosto],[NabCijena],[ProdCijena],[Grupa],[Mjera],[rbr],[tbp],[TBPNabava]" &
                    ",[PorezNabava],[PorezStopaNabava],[Ovisni],[DodatniTekst],[IDSkladiste] FROM [main].[oXHFcGcd04oXHFcGcd04_DostavniceDobavljacaArtikli]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_DostavniceDobavljacaArtikli]"
                ' Because the target columns are named, a new column added to the CREATE is filled
                ' with its default or NULL unless it is also added to both lists.
                dbKomanda.ExecuteNonQuery()

            ' Skonto and SkontoPosto are read from the old table, so they must be present there. A
            ' table without them fails with a no such column error after the rename.
            Case "FakturaArtikli"
                ' Same 21-column layout as DostavnicaArtikli, with IDFaktura in place of
                ' IDDostavnica. The SELECT order must match the CREATE order exactly.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturaArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturaArtikli]" &
                    " ;CREATE TABLE [main].[FakturaArtikli] (" &
                    "[artikal] INTEGER," &
                    "[rbr] INTEGER," &
                    "[Mjera] INTEGER," &
                    "[Ukupno] DECIMAL," &
                    "[PorezIznos] DECIMAL," &
                    "[PorezStopa] DECIMAL," &
                    "[TBP] INTEGER," &
                    "[Cijena] DECIMAL," &
                    "[Rabat] DECIMAL," &
                    "[RabatPosto] DECIMAL," &
                    "[NabCijena] DECIMAL," &
                    "[CijenaNabava] DECIMAL," &
                    "[Kolicina] DECIMAL," &
                    "[Naziv] TEXT," &
                    "[Sifra] TEXT," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[IDArtikal] INTEGER," &
                    "[IDFaktura] INTEGER," &
                    "[DodatniTekst] TEXT, Skonto DECIMAL DEFAULT 0, SkontoPosto DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[FakturaArtikli] SELECT [artikal],[rbr],[Mjera],[Ukupno],[PorezIznos]," &
                    "[PorezStopa],[TBP],[Cijena],[Rabat],[RabatPosto],[NabCijena],[CijenaNabava]," &
                    "[Kolicina],[Naziv],[Sifra],[ID],[IDArtikal],[IDFaktura],[DodatniTekst], Skonto, SkontoPosto FROM [main].[oXHFcGcd04oXHFcGcd04_FakturaArtikli]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturaArtikli]"
                ' ID is the rowid alias, so line items keep their keys. IDFaktura values are
                ' copied as stored, with no REFERENCES clause to check them.
                dbKomanda.ExecuteNonQuery()

            ' This table has its own temporary name, separate from FakturaArtikli, so the two
            ' branches can run in either order.
            Case "FakturaArtikliMalo"
                ' Same layout and copy order as FakturaArtikli. The two lists must change
                ' together.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturaArtikliMalo] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturaArtikliMalo]" &
                    " ;CREATE TABLE [main].[FakturaArtikliMalo] (" &
                    "[artikal] INTEGER," &
                    "[rbr] INTEGER," &
                    "[Mjera] INTEGER," &
                    "[Ukupno] DECIMAL," &
                    "[PorezIznos] DECIMAL," &
                    "[PorezStopa] DECIMAL," &
                    "[TBP] INTEGER," &
                    "[Cijena] DECIMAL," &
                    "[Rabat] DECIMAL," &
                    "[RabatPosto] DECIMAL," &
                    "[NabCijena] DECIMAL," &
                    "[CijenaNabava] DECIMAL," &
                    "[Kolicina] DECIMAL," &
                    "[Naziv] TEXT," &
                    "[Sifra] TEXT," &
                    "[ID] INTEGER PRIMARY KEY ," &
                    "[IDArtikal] INTEGER," &
                    "[IDFaktura] INTEGER," &
                    "[DodatniTekst] TEXT, Skonto DECIMAL DEFAULT 0, SkontoPosto DECIMAL DEFAULT 0) ;" &
                    "INSERT INTO [main].[FakturaArtikliMalo] SELECT [artikal],[rbr],[Mjera],[Ukupno],[PorezIznos]" &
                    ",[PorezStopa],[TBP],[Cijena],[Rabat],[RabatPosto],[NabCijena],[CijenaNabava],[Kolicina],[Naziv],[Sifra]," &
                    "[ID],[IDArtikal],[IDFaktura],[DodatniTekst], Skonto, SkontoPosto FROM [main].[oXHFcGcd04oXHFcGcd04_FakturaArtikliMalo]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturaArtikliMalo]"
                ' NUMERIC affinity stores an integral REAL such as 3.0 as the INTEGER 3. Readers
                ' should not rely on the storage class of these DECIMAL values.
                dbKomanda.ExecuteNonQuery()

            ' Both lists have three columns, so the SELECT matches the new table exactly. Adding a
            ' fourth column to only one list fails with a column count error.
            Case "FakturaDostavnice"
                ' Link table with no primary key and three NOT NULL columns. Duplicate pairs are
                ' copied unchanged, and a NULL in any of them fails the copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturaDostavnice] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturaDostavnice]" &
                    ";CREATE TABLE [main].[FakturaDostavnice] ([IDFaktura] INTEGER NOT NULL ," &
                        "[IDDostavnica] INTEGER NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[FakturaDostavnice] SELECT [IDFaktura],[IDDostavnica],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_FakturaDostavnice]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturaDostavnice]"
                ' Any index on the old table was renamed along with it and is removed by the DROP.
                ' After this call the link table carries no index.
                dbKomanda.ExecuteNonQuery()

            ' Same three NOT NULL columns as FakturaDostavnice, in the same order.
            Case "FakturaMaloDostavnice"
                ' Shares the FakturaDostavnice temporary name, so the two branches can only run
                ' one after the other, each dropping the copy before the next rename.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturaMaloDostavnice] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturaDostavnice]" &
                    ";CREATE TABLE [main].[FakturaMaloDostavnice] ([IDFaktura] INTEGER NOT NULL ," &
                        "[IDDostavnica] INTEGER NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[FakturaMaloDostavnice] SELECT [IDFaktura],[IDDostavnica],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_FakturaDostavnice]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturaDostavnice]"
                ' A failing INSERT leaves FakturaMaloDostavnice's rows under the shared temporary
                ' name. That copy then also blocks the FakturaDostavnice rebuild until it is
                ' dropped.
                dbKomanda.ExecuteNonQuery()

            ' This temporary name is also the one the FakturaNormativ branch renames to.
            Case "FakturaMaloNormativ"
                ' Six NOT NULL columns with no defaults and no primary key.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturaMaloNormativ] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturaMaloNormativ]" &
                    ";CREATE TABLE [main].[FakturaMaloNormativ] ([IDFakturaArtikli] INTEGER NOT NULL ," &
                        "[IDFaktura] INTEGER NOT NULL ,[IDArtikal] INTEGER NOT NULL ," &
                        "[Kolicina] DECIMAL NOT NULL ,[Artikal] INTEGER NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[FakturaMaloNormativ] SELECT [IDFakturaArtikli],[IDFaktura],[IDArtikal],[Kolicina],[Artikal]" &
                        ",[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_FakturaMaloNormativ];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturaMaloNormativ]"
                ' IDFakturaArtikli, IDFaktura and IDArtikal keep their values. Only the hidden
                ' rowid of each row changes, because no key is declared.
                dbKomanda.ExecuteNonQuery()

            ' Same six columns, in the same order, as FakturaMaloNormativ.
            Case "FakturaNormativ"
                ' Renames to the FakturaMaloNormativ temporary name. The same rule applies: both
                ' branches rely on the other having dropped that copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturaNormativ] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturaMaloNormativ]" &
                    ";CREATE TABLE [main].[FakturaNormativ] ([IDFakturaArtikli] INTEGER NOT NULL ," &
                        "[IDFaktura] INTEGER NOT NULL ,[IDArtikal] INTEGER NOT NULL ," &
                        "[Kolicina] DECIMAL NOT NULL ,[Artikal] INTEGER NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[FakturaNormativ] SELECT [IDFakturaArtikli],[IDFaktura],[IDArtikal],[Kolicina],[Artikal]" &
                        ",[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_FakturaMaloNormativ];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturaMaloNormativ]"
                ' If a copy under the FakturaMaloNormativ temporary name still exists, this throws
                ' on the rename, before FakturaNormativ is touched.
                dbKomanda.ExecuteNonQuery()

            ' Unlike Dostavnice, this layout has IDNacPlac and DatumOtpreme but no Kvacica,
            ' IDDostavljac, IDKontakt or IDVozilo. The two column lists are not interchangeable.
            Case "Fakture"
                ' Position-based copy of 25 columns, from IDPonuda through Skonto. IspisJezik,
                ' Jedinica and Tecaj are NOT NULL, so NULLs in the old rows fail the copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[Fakture] RENAME TO [oXHFcGcd04oXHFcGcd04_Fakture]" &
                    ";CREATE TABLE [main].[Fakture] ([IDPonuda] INTEGER,[storno] INTEGER,[Datum] DATETIME,[ID] INTEGER PRIMARY KEY ," &
                            "[Iznos] DECIMAL,[Odgoda] INTEGER,[Partner] INTEGER,[Porez] DECIMAL,[Sveukupno] DECIMAL,[Ukupno] DECIMAL," &
                            "[Broj] INTEGER,[Rabat] DECIMAL,[Placeno] INTEGER DEFAULT (0) ,[PlacenoDatum] DATETIME,[BrojDodatno] TEXT," &
                            "[Komentar] TEXT,[IDNacPlac] INTEGER DEFAULT (0) ,[IspisJezik] INTEGER NOT NULL  DEFAULT (0) ," &
                            "[IDValuta] INTEGER,[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ,[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                            "[DatumOtpreme] DATETIME,[IDOperater] INTEGER DEFAULT (-1) ,[Izradio] TEXT, Skonto DECIMAL DEFAULT 0);" &
                    "INSERT INTO [main].[Fakture] SELECT [IDPonuda],[storno],[Datum],[ID],[Iznos],[Odgoda],[Partner],[Porez]," &
                        "[Sveukupno],[Ukupno],[Broj],[Rabat],[Placeno],[PlacenoDatum],[BrojDodatno],[Komentar],[IDNacPlac]," &
                        "[IspisJezik],[IDValuta],[Jedinica],[Tecaj],[DatumOtpreme],[IDOperater],[Izradio], Skonto" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Fakture];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Fakture]"
                ' Placeno and IDNacPlac are nullable, so old NULLs stay NULL. Their DEFAULT (0)
                ' applies only to later inserts that leave these columns out.
                dbKomanda.ExecuteNonQuery()

            ' Same 25 columns and order as Fakture. Both CREATE statements and both SELECT lists
            ' must be changed together.
            Case "FaktureMalo"
                ' Uses the same temporary name as the Fakture case, so a leftover copy from either
                ' branch blocks both.
                dbKomanda.CommandText = "ALTER TABLE [main].[FaktureMalo] RENAME TO [oXHFcGcd04oXHFcGcd04_Fakture]" &
                    ";CREATE TABLE [main].[FaktureMalo] ([IDPonuda] INTEGER,[storno] INTEGER,[Datum] DATETIME,[ID] INTEGER PRIMARY KEY ," &
                            "[Iznos] DECIMAL,[Odgoda] INTEGER,[Partner] INTEGER,[Porez] DECIMAL,[Sveukupno] DECIMAL,[Ukupno] DECIMAL," &
                            "[Broj] INTEGER,[Rabat] DECIMAL,[Placeno] INTEGER DEFAULT (0) ,[PlacenoDatum] DATETIME,[BrojDodatno] TEXT," &
                            "[Komentar] TEXT,[IDNacPlac] INTEGER DEFAULT (0) ,[IspisJezik] INTEGER NOT NULL  DEFAULT (0) ," &
                            "[IDValuta] INTEGER,[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ,[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                            "[DatumOtpreme] DATETIME,[IDOperater] INTEGER DEFAULT (-1) ,[Izradio] TEXT, Skonto DECIMAL DEFAULT 0);" &
                    "INSERT INTO [main].[FaktureMalo] SELECT [IDPonuda],[storno],[Datum],[ID],[Iznos],[Odgoda],[Partner],[Porez]," &
                        "[Sveukupno],[Ukupno],[Broj],[Rabat],[Placeno],[PlacenoDatum],[BrojDodatno],[Komentar]," &
                        "[IDNacPlac],[IspisJezik],[IDValuta],[Jedinica],[Tecaj],[DatumOtpreme],[IDOperater],[Izradio], Skonto " &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Fakture];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Fakture]"
                ' A clash with a leftover Fakture copy throws here before FaktureMalo changes. A
                ' later failure leaves FaktureMalo's rows under the shared name.
                dbKomanda.ExecuteNonQuery()

            ' Five columns, copied in CREATE order.
            Case "FakturePlacanje"
                ' ID is the rowid alias, so payment rows keep their keys. IDFakture, Datum, Iznos
                ' and rbr must be non-NULL in every old row.
                dbKomanda.CommandText = "ALTER TABLE [main].[FakturePlacanje] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturePlacanje]" &
                    ";CREATE TABLE [main].[FakturePlacanje] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDFakture] INTEGER NOT NULL ," &
                        "[Datum] DATETIME NOT NULL ,[Iznos] DECIMAL NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[FakturePlacanje] SELECT [ID],[IDFakture],[Datum],[Iznos],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_FakturePlacanje]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturePlacanje]"
                ' Datum has NUMERIC affinity. A date stored as text that does not convert to a
                ' number stays text, while a numeric date value stays numeric.
                dbKomanda.ExecuteNonQuery()

            ' Same column list and order as FakturePlacanje.
            Case "FaktureMaloPlacanje"
                ' Shares the FakturePlacanje temporary name.
                dbKomanda.CommandText = "ALTER TABLE [main].[FaktureMaloPlacanje] RENAME TO [oXHFcGcd04oXHFcGcd04_FakturePlacanje]" &
                    ";CREATE TABLE [main].[FaktureMaloPlacanje] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDFakture] INTEGER NOT NULL ," &
                        "[Datum] DATETIME NOT NULL ,[Iznos] DECIMAL NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[FaktureMaloPlacanje] SELECT [ID],[IDFakture],[Datum],[Iznos],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_FakturePlacanje]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FakturePlacanje]"
                ' A leftover copy from either payment branch makes this rename throw before
                ' FaktureMaloPlacanje is touched.
                dbKomanda.ExecuteNonQuery()

            ' Nine columns, copied by position. ID is copied as the rowid, so IDFondParent values
            ' still match the same ID values they matched before.
            Case "Fondovi"
                ' NVARCHAR contains "CHAR", so Naziv gets TEXT affinity. Sustav, Aktivan and
                ' Uvjetan are NOT NULL, and their defaults do not apply to copied NULLs.
                dbKomanda.CommandText = "ALTER TABLE [main].[Fondovi] RENAME TO [oXHFcGcd04oXHFcGcd04_Fondovi]" &
                    ";CREATE TABLE [main].[Fondovi] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Naziv] NVARCHAR NOT NULL ," &
                        "[IDPorez] INTEGER,[Posto] DECIMAL,[IDFondParent] INTEGER,[RbrFondParent] INTEGER DEFAULT (0) ," &
                        "[Sustav] INTEGER NOT NULL  DEFAULT (-1) ,[Aktivan] INTEGER NOT NULL  DEFAULT (1) ," &
                        "[Uvjetan] INTEGER NOT NULL  DEFAULT (1) );" &
                    "INSERT INTO [main].[Fondovi] SELECT [ID],[Naziv],[IDPorez],[Posto],[IDFondParent],[RbrFondParent],[Sustav]," &
                        "[Aktivan],[Uvjetan] FROM [main].[oXHFcGcd04oXHFcGcd04_Fondovi];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Fondovi]"
                ' RbrFondParent is nullable, so its DEFAULT (0) does not replace NULLs taken from
                ' old rows.
                dbKomanda.ExecuteNonQuery()

            ' Eight columns, copied by position, with ID kept as the rowid.
            Case "FondoviPrometi"
                ' IDDokument and VrstaDokument carry DEFAULT (-1), but they are selected
                ' explicitly, so NULLs in the old rows fail the NOT NULL check instead of becoming
                ' -1.
                dbKomanda.CommandText = "ALTER TABLE [main].[FondoviPrometi] RENAME TO [oXHFcGcd04oXHFcGcd04_FondoviPrometi]" &
                    "; CREATE TABLE [main].[FondoviPrometi] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDFond] INTEGER NOT NULL ,[IDDokument] INTEGER NOT NULL  DEFAULT (-1) ,[VrstaDokument] INTEGER NOT NULL  DEFAULT (-1) ,[Datum] DATETIME NOT NULL ,[Iznos] DECIMAL NOT NULL ,[Komentar] TEXT,[IDPrometParent] INTEGER); " &
                    "INSERT INTO [main].[FondoviPrometi] SELECT [ID],[IDFond],[IDDokument],[VrstaDokument],[Datum],[Iznos],[Komentar],[IDPrometParent] FROM [main].[oXHFcGcd04oXHFcGcd04_FondoviPrometi] ;DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_FondoviPrometi]"
                ' Komentar and IDPrometParent are the only nullable columns. Datum and Iznos have
                ' NUMERIC affinity.
                dbKomanda.ExecuteNonQuery()

            ' ID is the rowid alias and is copied, so each row keeps its number. A NULL ID would
            ' get the next free rowid.
            Case "Mjere"
                ' Two columns, copied by position.
                dbKomanda.CommandText = "ALTER TABLE [main].[Mjere] RENAME TO [oXHFcGcd04oXHFcGcd04_Mjere]" &
                ";CREATE TABLE [main].[Mjere] ([ID] INTEGER PRIMARY KEY ,[Naziv] TEXT);" &
                "INSERT INTO [main].[Mjere] SELECT [ID],[Naziv] FROM [main].[oXHFcGcd04oXHFcGcd04_Mjere]" &
                ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Mjere]"
                ' Naziv has TEXT affinity, so a numeric value such as 5 is stored as the text '5'.
                dbKomanda.ExecuteNonQuery()

            ' IDPartner, Datum and Broj are also NOT NULL with no defaults, so a row missing any
            ' of them stops the whole rebuild.
            Case "Narudzbenica"
                ' Position-based copy of 18 columns. Vrijednost, VrijediDana and Kvacica are NOT
                ' NULL, so old NULLs there stop the INSERT.
                dbKomanda.CommandText = "ALTER TABLE [main].[Narudzbenica] RENAME TO [oXHFcGcd04oXHFcGcd04_Narudzbenica]" &
                    ";CREATE TABLE [main].[Narudzbenica] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDPartner] INTEGER NOT NULL ," &
                    "[IDPartnerKontakt] INTEGER,[Datum] DATETIME NOT NULL ,[Broj] INTEGER NOT NULL ,[BrojDodatno] TEXT,[TekstPrije] TEXT," &
                    "[TekstPoslije] TEXT,[Vrijednost] DECIMAL NOT NULL  DEFAULT (0) ,[Storno] INTEGER DEFAULT (0) ,[Komentar] TEXT," &
                    "[VrijediDana] INTEGER NOT NULL  DEFAULT (0) ,[IDUFaktura] INTEGER,[IDNabavnaAkcija] INTEGER,[IDDostavnicaDobavljaca] INTEGER," &
                    "[Kvacica] INTEGER NOT NULL  DEFAULT (0) ,[IDOperater] INTEGER DEFAULT (-1) ,[Izradio] TEXT);" &
                    "INSERT INTO [main].[Narudzbenica] SELECT [ID],[IDPartner],[IDPartnerKontakt],[Datum],[Broj],[BrojDodatno],[TekstPrije]," &
                    "[TekstPoslije],[Vrijednost],[Storno],[Komentar],[VrijediDana],[IDUFaktura],[IDNabavnaAkcija],[IDDostavnicaDobavljaca]," &
                    "[Kvacica],[IDOperater],[Izradio] FROM [main].[oXHFcGcd04oXHFcGcd04_Narudzbenica];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Narudzbenica]"
                ' Storno and IDOperater are nullable, so old NULLs stay NULL instead of taking 0
                ' or -1.
                dbKomanda.ExecuteNonQuery()

            ' IDArtikal is NOT NULL with DEFAULT (-1), but it is selected, so a NULL there fails
            ' the copy rather than becoming -1. IDNarudzbenica, Naziv and Kolicina fail the same
            ' way.
            Case "NarudzbenicaArtikli"
                ' Mjera is declared TEXT, so it has TEXT affinity, and numeric values copied into
                ' it are stored as text. The table has no primary key, so rows get fresh rowids.
                dbKomanda.CommandText = "ALTER TABLE [main].[NarudzbenicaArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_NarudzbenicaArtikli]" &
                    ";CREATE TABLE [main].[NarudzbenicaArtikli] ([IDNarudzbenica] INTEGER NOT NULL ,[IDArtikal] INTEGER NOT NULL  DEFAULT (-1) ," &
                    "[Sifra] TEXT,[Naziv] TEXT NOT NULL ,[Kolicina] DECIMAL NOT NULL ,[NabCijena] DECIMAL,[DodatniTekst] TEXT,[rbr] INTEGER,[Mjera] TEXT);" &
                "INSERT INTO [main].[NarudzbenicaArtikli] SELECT [IDNarudzbenica],[IDArtikal],[Sifra],[Naziv],[Kolicina],[NabCijena],[DodatniTekst],[rbr],[Mjera]" &
                " FROM [main].[oXHFcGcd04oXHFcGcd04_NarudzbenicaArtikli];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_NarudzbenicaArtikli]"
                ' rbr is nullable and is copied as stored. Nothing in this layout keeps it unique.
                dbKomanda.ExecuteNonQuery()

            ' ID is the rowid alias. Sifra and Naziv have TEXT affinity, so a number stored there,
            ' such as 12, becomes the text '12'.
            Case "Normativ"
                ' Sifra and Naziv are NOT NULL with no default. One old row missing either one
                ' fails the copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[Normativ] RENAME TO [oXHFcGcd04oXHFcGcd04_Normativ]" &
                    ";CREATE TABLE [main].[Normativ] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Sifra] TEXT NOT NULL ,[Naziv] TEXT NOT NULL );" &
                    "INSERT INTO [main].[Normativ] SELECT [ID],[Sifra],[Naziv] FROM [main].[oXHFcGcd04oXHFcGcd04_Normativ]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Normativ]"
                ' No UNIQUE constraint is declared on Sifra, so duplicate codes among the old rows
                ' are copied as they are.
                dbKomanda.ExecuteNonQuery()

            ' IDArtikal and Artikal are separate INTEGER columns, and both must be non-NULL in
            ' every old row.
            Case "NormativArtikli"
                ' Every column is NOT NULL, including Rabat, and none has a default.
                dbKomanda.CommandText = "ALTER TABLE [main].[NormativArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_NormativArtikli]" &
                    ";CREATE TABLE [main].[NormativArtikli] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDNormativ] INTEGER NOT NULL ," &
                    "[IDArtikal] INTEGER NOT NULL ,[Artikal] INTEGER NOT NULL ,[Kolicina] DECIMAL NOT NULL ,[Rabat] DECIMAL NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[NormativArtikli] SELECT [ID],[IDNormativ],[IDArtikal],[Artikal],[Kolicina],[Rabat],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_NormativArtikli]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_NormativArtikli]"
                ' Kolicina and Rabat have NUMERIC affinity, so an old text value '10' is stored as
                ' the INTEGER 10.
                dbKomanda.ExecuteNonQuery()

            ' Cijena is a NOT NULL DECIMAL. Price text that converts is stored as a number, and
            ' anything else stays text.
            Case "NormativPravi"
                ' IDFond is the only column that may be NULL. The others must be set in every old
                ' row.
                dbKomanda.CommandText = "ALTER TABLE [main].[NormativPravi] RENAME TO [oXHFcGcd04oXHFcGcd04_NormativPravi]" &
                    ";CREATE TABLE [main].[NormativPravi] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Sifra] TEXT NOT NULL ,[Naziv] TEXT NOT NULL ,[IDPorez] INTEGER NOT NULL ,[IDMjera] INTEGER NOT NULL ,[Cijena] DECIMAL NOT NULL ,[IDFond] INTEGER);" &
                    "INSERT INTO [main].[NormativPravi] SELECT [ID],[Sifra],[Naziv],[IDPorez],[IDMjera],[Cijena],[IDFond] FROM [main].[oXHFcGcd04oXHFcGcd04_NormativPravi]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_NormativPravi]"
                ' IDPorez and IDMjera are copied unchanged. No REFERENCES clause ties them to
                ' Porezi or Mjere here.
                dbKomanda.ExecuteNonQuery()

            ' Same shape as NormativArtikli, but without Rabat.
            Case "NormativPraviArtikli"
                ' Six NOT NULL columns. ID keeps its value as the rowid.
                dbKomanda.CommandText = "ALTER TABLE [main].[NormativPraviArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_NormativPraviArtikli]" &
                    ";CREATE TABLE [main].[NormativPraviArtikli] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDNormativ] INTEGER NOT NULL ,[IDArtikal] INTEGER NOT NULL ,[Artikal] INTEGER NOT NULL ,[Kolicina] DECIMAL NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[NormativPraviArtikli] SELECT [ID],[IDNormativ],[IDArtikal],[Artikal],[Kolicina],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_NormativPraviArtikli];" &
                    "DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_NormativPraviArtikli]"
                ' If any of the six columns is NULL in an old row, the INSERT aborts. The new
                ' table then exists empty beside the renamed copy, which still holds the rows.
                dbKomanda.ExecuteNonQuery()

            ' Ime, Sifra and Lozinka are NOT NULL with no defaults, so a row missing any of them
            ' stops the copy.
            Case "Operateri"
                ' Eleven columns, copied by position and unchanged, including Lozinka. Ovlast and
                ' Aktivan are nullable, so their DEFAULT (1) does not touch copied NULLs.
                dbKomanda.CommandText = "ALTER TABLE [main].[Operateri] RENAME TO [oXHFcGcd04oXHFcGcd04_Operateri]" &
                    ";CREATE TABLE [main].[Operateri] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Ime] TEXT NOT NULL ,[Sifra] TEXT NOT NULL ," &
                        "[Lozinka] TEXT NOT NULL ,[Mail] TEXT,[Telefon] TEXT,[Mail1] TEXT,[Telefon1] TEXT,[Ovlasti] TEXT,[Ovlast] INTEGER DEFAULT (1) ," &
                        "[Aktivan] INTEGER DEFAULT (1) );" &
                    "INSERT INTO [main].[Operateri] SELECT [ID],[Ime],[Sifra],[Lozinka],[Mail],[Telefon],[Mail1],[Telefon1],[Ovlasti],[Ovlast],[Aktivan]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Operateri];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Operateri]"
                ' Lozinka is moved as stored text. This rebuild neither reads nor changes its
                ' content.
                dbKomanda.ExecuteNonQuery()

            ' OIB, MB, Ziro, Tel and Posta are TEXT, so values with leading zeros keep them. In a
            ' numeric column, '0123' would become 123.
            Case "Partneri"
                ' Seventeen columns, copied by position. Only ID has a constraint.
                dbKomanda.CommandText = "ALTER TABLE [main].[Partneri] RENAME TO [oXHFcGcd04oXHFcGcd04_Partneri]" &
                    ";CREATE TABLE [main].[Partneri] ([ID] INTEGER PRIMARY KEY ,[Rabat] DECIMAL,[Adresa] TEXT,[Kontakt] TEXT,[mail] TEXT," &
                        "[MB] TEXT,[Mjesto] TEXT,[Naziv] TEXT,[Posta] TEXT,[Tel] TEXT,[Tel1] TEXT,[Ziro] TEXT,[OIB] TEXT,[Dodatno] TEXT,[WebAdresa] TEXT," &
                        "[Drzava] TEXT,[IDGrupa] INTEGER);" &
                        "INSERT INTO [main].[Partneri] SELECT [ID],[Rabat],[Adresa],[Kontakt],[mail],[MB],[Mjesto],[Naziv],[Posta],[Tel],[Tel1],[Ziro]," &
                        "[OIB],[Dodatno],[WebAdresa],[Drzava],[IDGrupa] FROM [main].[oXHFcGcd04oXHFcGcd04_Partneri];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Partneri]"
                ' IDGrupa and Rabat are nullable and are copied as stored.
                dbKomanda.ExecuteNonQuery()

            ' Five columns, copied by position. Ime and IDPartner are NOT NULL with no default, so
            ' a row missing either fails the copy.
            Case "PartneriKontakti"
                ' ID is the rowid alias and keeps its value. Email and Telefoni are nullable TEXT.
                dbKomanda.CommandText = "ALTER TABLE [main].[PartneriKontakti] RENAME TO [oXHFcGcd04oXHFcGcd04_PartneriKontakti]" &
                    ";CREATE TABLE [main].[PartneriKontakti] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Ime] TEXT NOT NULL ,[Email] TEXT,[Telefoni] TEXT,[IDPartner] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[PartneriKontakti] SELECT [ID],[Ime],[Email],[Telefoni],[IDPartner] FROM [main].[oXHFcGcd04oXHFcGcd04_PartneriKontakti]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PartneriKontakti]"
                ' No REFERENCES clause is declared, so IDPartner values are kept even when no
                ' Partneri row has that ID.
                dbKomanda.ExecuteNonQuery()

            ' Seven columns. IDDokument is the only nullable one.
            Case "PeriodOsnovni"
                ' IDPeriod has DEFAULT (-1), but it is selected, so NULLs in the old rows fail the
                ' copy rather than becoming -1.
                dbKomanda.CommandText = "ALTER TABLE [main].[PeriodOsnovni] RENAME TO [oXHFcGcd04oXHFcGcd04_PeriodOsnovni]" &
                    ";CREATE TABLE [main].[PeriodOsnovni] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDPeriod] INTEGER NOT NULL  DEFAULT (-1) ," &
                        "[IDPartner] INTEGER NOT NULL ,[Odgoda] INTEGER NOT NULL ,[DatumIzvrsen] DATETIME NOT NULL ,[IDDokument] INTEGER,[VrstaDokumenta] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[PeriodOsnovni] SELECT [ID],[IDPeriod],[IDPartner],[Odgoda],[DatumIzvrsen],[IDDokument]," &
                        "[VrstaDokumenta] FROM [main].[oXHFcGcd04oXHFcGcd04_PeriodOsnovni];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PeriodOsnovni]"
                ' DatumIzvrsen is NOT NULL with no default, so every old row must already hold a
                ' value there.
                dbKomanda.ExecuteNonQuery()

            ' Eight columns, copied by position. DodatniTekst is the only one that may be NULL.
            Case "PeriodOsnovniArtikli"
                ' RabatPosto is NOT NULL with no default.
                dbKomanda.CommandText = "ALTER TABLE [main].[PeriodOsnovniArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_PeriodOsnovniArtikli]" &
                    ";CREATE TABLE [main].[PeriodOsnovniArtikli] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDPeriodOsnovni] INTEGER NOT NULL ," &
                        "[IDArtikal] INTEGER NOT NULL ,[artikal] INTEGER NOT NULL ,[Kolicina] DECIMAL NOT NULL ,[RabatPosto] DECIMAL NOT NULL ," &
                        "[rbr] INTEGER NOT NULL ,[DodatniTekst] TEXT);" &
                    "INSERT INTO [main].[PeriodOsnovniArtikli] SELECT [ID],[IDPeriodOsnovni],[IDArtikal],[artikal],[Kolicina]," &
                        "[RabatPosto],[rbr],[DodatniTekst] FROM [main].[oXHFcGcd04oXHFcGcd04_PeriodOsnovniArtikli];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PeriodOsnovniArtikli]"
                ' artikal and IDArtikal are both required. Kolicina and RabatPosto have NUMERIC
                ' affinity.
                dbKomanda.ExecuteNonQuery()

            ' BoolArtikliTekst, TrenutniStatus, PutaIzvrsen and OpcijaZavrsetak are NOT NULL with
            ' defaults 0, 1, 1 and 0. Those defaults apply only to later inserts that leave these
            ' columns out.
            Case "Periodicni"
                ' Position-based copy of 16 columns. The nine columns from Datum through SDUMD are
                ' NOT NULL with no default, so every old row must have them set.
                dbKomanda.CommandText = "ALTER TABLE [main].[Periodicni] RENAME TO [oXHFcGcd04oXHFcGcd04_Periodicni]" &
                ";CREATE TABLE [main].[Periodicni] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Datum] DATETIME NOT NULL ," &
                    "[BrojIzvrsiti] INTEGER NOT NULL ,[OpcijaRate] INTEGER NOT NULL ,[SDUM] INTEGER NOT NULL ," &
                    "[SBD] INTEGER NOT NULL ,[SBDV] INTEGER NOT NULL ,[SDUMK] INTEGER NOT NULL ,[SDUMD] INTEGER NOT NULL ," &
                    "[BoolArtikliTekst] INTEGER NOT NULL  DEFAULT (0) ,[DodatniTekstArtikli] TEXT,[DatumDo] DATETIME," &
                    "[TrenutniStatus] INTEGER NOT NULL  DEFAULT (1) ,[PutaIzvrsen] INTEGER NOT NULL  DEFAULT (1) ," &
                    "[OpcijaZavrsetak] INTEGER NOT NULL  DEFAULT (0) ,[IDOperater] INTEGER DEFAULT (-1) );" &
                "INSERT INTO [main].[Periodicni] SELECT [ID],[Datum],[BrojIzvrsiti],[OpcijaRate],[SDUM],[SBD],[SBDV],[SDUMK],[SDUMD]," &
                "[BoolArtikliTekst],[DodatniTekstArtikli],[DatumDo],[TrenutniStatus],[PutaIzvrsen],[OpcijaZavrsetak],[IDOperater]" &
                " FROM [main].[oXHFcGcd04oXHFcGcd04_Periodicni];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Periodicni]"
                ' DatumDo and DodatniTekstArtikli are nullable and are copied as stored.
                dbKomanda.ExecuteNonQuery()

            ' A, R, G and B are plain nullable INTEGER columns, copied as stored.
            Case "Planer"
                ' Position-based copy of nine columns. DatumOd and DatumDo must be non-NULL.
                dbKomanda.CommandText = "ALTER TABLE [main].[Planer] RENAME TO [oXHFcGcd04oXHFcGcd04_Planer]" &
                    ";CREATE TABLE [main].[Planer] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[DatumOd] DATETIME NOT NULL ," &
                        "[DatumDo] DATETIME NOT NULL ,[Tekst] TEXT,[A] INTEGER,[R] INTEGER,[G] INTEGER,[B] INTEGER," &
                        "[Vrsta] INTEGER NOT NULL  DEFAULT (0) );" &
                    "INSERT INTO [main].[Planer] SELECT [ID],[DatumOd],[DatumDo],[Tekst],[A],[R],[G],[B],[Vrsta]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Planer];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Planer]"
                ' Vrsta is NOT NULL with DEFAULT (0), but it is selected, so old NULLs there still
                ' fail the copy.
                dbKomanda.ExecuteNonQuery()

            ' Skonto and SkontoPosto must exist in the old PonudaArtikli table, because the SELECT
            ' names them.
            Case "PonudaArtikli"
                ' Same 21-column line layout as the other Artikli tables, with IDPonuda as the
                ' parent key.
                dbKomanda.CommandText = "ALTER TABLE [main].[PonudaArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_PonudaArtikli]" &
                    ";CREATE TABLE [main].[PonudaArtikli] ([artikal] INTEGER,[rbr] INTEGER,[Mjera] INTEGER,[Ukupno] DECIMAL,[PorezIznos] DECIMAL," &
                        "[PorezStopa] DECIMAL,[TBP] INTEGER,[Cijena] DECIMAL,[Rabat] DECIMAL,[RabatPosto] DECIMAL,[NabCijena] DECIMAL,[CijenaNabava] DECIMAL," &
                        "[Kolicina] DECIMAL,[Naziv] TEXT,[Sifra] TEXT,[ID] INTEGER PRIMARY KEY ,[IDArtikal] INTEGER,[IDPonuda] INTEGER,[DodatniTekst] TEXT, Skonto DECIMAL DEFAULT 0, SkontoPosto DECIMAL DEFAULT 0);" &
                    "INSERT INTO [main].[PonudaArtikli] SELECT [artikal],[rbr],[Mjera],[Ukupno],[PorezIznos],[PorezStopa],[TBP],[Cijena],[Rabat],[RabatPosto],[NabCijena]," &
                        "[CijenaNabava],[Kolicina],[Naziv],[Sifra],[ID],[IDArtikal],[IDPonuda],[DodatniTekst], Skonto, SkontoPosto FROM [main].[oXHFcGcd04oXHFcGcd04_PonudaArtikli];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PonudaArtikli]"
                ' This branch uses its own temporary name, so it does not depend on the other
                ' Artikli branches.
                dbKomanda.ExecuteNonQuery()

            ' Three NOT NULL columns with no primary key.
            Case "PonudaDostavnice"
                ' Link table with no primary key, like FakturaDostavnice.
                dbKomanda.CommandText = "ALTER TABLE [main].[PonudaDostavnice] RENAME TO [oXHFcGcd04oXHFcGcd04_PonudaDostavnice]" &
                    ";CREATE TABLE [main].[PonudaDostavnice] ([IDPonuda] INTEGER NOT NULL ,[IDDostavnica] INTEGER NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[PonudaDostavnice] SELECT [IDPonuda],[IDDostavnica],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_PonudaDostavnice]" &
                    ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PonudaDostavnice]"
                ' IDPonuda, IDDostavnica and rbr must be non-NULL in every old row. Each copied
                ' row receives a new rowid.
                dbKomanda.ExecuteNonQuery()

            ' Unlike Fakture, this layout has no Placeno, PlacenoDatum, IDNacPlac or DatumOtpreme
            ' columns.
            Case "Ponude"
                ' Position-based copy of 21 columns, from storno through Skonto.
                dbKomanda.CommandText = "ALTER TABLE [main].[Ponude] RENAME TO [oXHFcGcd04oXHFcGcd04_Ponude]" &
                    ";CREATE TABLE [main].[Ponude] ([storno] INTEGER,[Datum] DATETIME,[ID] INTEGER PRIMARY KEY ,[Iznos] DECIMAL,[Odgoda] INTEGER," &
                        "[Partner] INTEGER,[Porez] DECIMAL,[Sveukupno] DECIMAL,[Ukupno] DECIMAL,[Broj] INTEGER,[Rabat] DECIMAL,[BrojDodatno] TEXT,[Komentar] TEXT," &
                        "[IspisJezik] INTEGER NOT NULL  DEFAULT (0) ,[IDValuta] INTEGER,[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ,[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                        "[Kvacica] INTEGER NOT NULL  DEFAULT (0) ,[IDOperater] INTEGER DEFAULT (-1) ,[Izradio] TEXT, Skonto DECIMAL DEFAULT 0);" &
                    "INSERT INTO [main].[Ponude] SELECT [storno],[Datum],[ID],[Iznos],[Odgoda],[Partner],[Porez],[Sveukupno],[Ukupno],[Broj],[Rabat],[BrojDodatno]" &
                        ",[Komentar],[IspisJezik],[IDValuta],[Jedinica],[Tecaj],[Kvacica],[IDOperater],[Izradio], Skonto" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Ponude];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Ponude]"
                ' IspisJezik, Jedinica, Tecaj and Kvacica must be non-NULL in every old row. Their
                ' defaults do not fill the copy.
                dbKomanda.ExecuteNonQuery()

            ' Worked case: an old row with ID 1, Stopa 25 and Stopa1 0 arrives as ID 1, Stopa 25,
            ' Stopa1 0 and Osnovni 0, whatever the old table held in an Osnovni column.
            Case "Porezi"
                ' Here the INSERT names four columns. Osnovni is left out, so every copied row
                ' gets 0, and the old table does not need an Osnovni column. Stopa1 is named, so
                ' NULLs in it fail its NOT NULL check.
                dbKomanda.CommandText = "ALTER TABLE [main].[Porezi] RENAME TO [oXHFcGcd04oXHFcGcd04_Porezi]" &
                    ";CREATE TABLE [main].[Porezi] ([ID] INTEGER PRIMARY KEY ,[Naziv] TEXT,[Stopa] DECIMAL,[Stopa1] DECIMAL NOT NULL  DEFAULT (0),[Osnovni] INTEGER NOT NULL  DEFAULT (0) );" &
                    "INSERT INTO [main].[Porezi] ( [ID],[Naziv],[Stopa],[Stopa1])" &
                        " SELECT [ID],[Naziv],[Stopa],[Stopa1] FROM [main].[oXHFcGcd04oXHFcGcd04_Porezi];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Porezi]"
                ' A nonzero Osnovni value in the old table is not carried over. Each row reads 0
                ' after this call.
                dbKomanda.ExecuteNonQuery()

            ' ProdCijena, NabCijena and Kolicina have NUMERIC affinity. Naziv and Sifra have TEXT
            ' affinity.
            Case "PovratDobavljaciArtikli"
                ' Ten columns, copied by position, with ID as the rowid.
                dbKomanda.CommandText = "ALTER TABLE [main].[PovratDobavljaciArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_PovratDobavljaciArtikli]" &
                    ";CREATE TABLE [main].[PovratDobavljaciArtikli] ([ProdCijena] DECIMAL,[NabCijena] DECIMAL,[Kolicina] DECIMAL,[ID] INTEGER PRIMARY KEY ," &
                    "[IDArtikal] INTEGER,[IDPovrat] INTEGER,[Mjera] INTEGER,[Naziv] TEXT,[rbr] INTEGER,[Sifra] TEXT);" &
                    "INSERT INTO [main].[PovratDobavljaciArtikli] SELECT [ProdCijena],[NabCijena],[Kolicina],[ID],[IDArtikal],[IDPovrat],[Mjera],[Naziv],[rbr],[Sifra]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_PovratDobavljaciArtikli];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PovratDobavljaciArtikli]"
                ' IDPovrat values are copied unchanged. Nothing declared here checks them against
                ' PovratDobavljacima.
                dbKomanda.ExecuteNonQuery()

            ' Every column except the rowid alias ID is nullable.
            Case "PovratDobavljacima"
                ' Eight columns. IDOperater is nullable, so DEFAULT (-1) does not fill copied
                ' NULLs.
                dbKomanda.CommandText = "ALTER TABLE [main].[PovratDobavljacima] RENAME TO [oXHFcGcd04oXHFcGcd04_PovratDobavljacima]" &
                    ";CREATE TABLE [main].[PovratDobavljacima] ([NabavaUkupno] DECIMAL,[ProdajaUkupno] DECIMAL,[Broj] INTEGER,[Datum] DATETIME," &
                        "[ID] INTEGER PRIMARY KEY ,[Partner] INTEGER,[storno] INTEGER,[IDOperater] INTEGER DEFAULT (-1) );" &
                    "INSERT INTO [main].[PovratDobavljacima] SELECT [NabavaUkupno],[ProdajaUkupno],[Broj],[Datum],[ID],[Partner],[storno],[IDOperater]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_PovratDobavljacima];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PovratDobavljacima]"
                ' This branch's temporary name is distinct from the one the PovratKupcima branch
                ' uses.
                dbKomanda.ExecuteNonQuery()

            ' Its own temporary name keeps it apart from PovratDobavljaciArtikli.
            Case "PovratKupciArtikli"
                ' Same ten-column layout as PovratDobavljaciArtikli.
                dbKomanda.CommandText = "ALTER TABLE [main].[PovratKupciArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_PovratKupciArtikli]" &
                ";CREATE TABLE [main].[PovratKupciArtikli] ([ProdCijena] DECIMAL,[NabCijena] DECIMAL,[Kolicina] DECIMAL" &
                        ",[ID] INTEGER PRIMARY KEY ,[IDArtikal] INTEGER,[IDPovrat] INTEGER,[Mjera] INTEGER,[Naziv] TEXT,[rbr] INTEGER,[Sifra] TEXT);" &
                    "INSERT INTO [main].[PovratKupciArtikli] SELECT [ProdCijena],[NabCijena],[Kolicina],[ID],[IDArtikal],[IDPovrat],[Mjera],[Naziv],[rbr],[Sifra]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_PovratKupciArtikli];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PovratKupciArtikli]"
                ' Every one of the ten columns is nullable except the rowid alias ID.
                dbKomanda.ExecuteNonQuery()


            ' BrojFaktura is TEXT, while Broj is INTEGER.
            Case "PovratKupcima"
                ' Twelve columns, copied by position. Temelj and IDOperater keep whatever the old
                ' rows hold, NULL included.
                dbKomanda.CommandText = "ALTER TABLE [main].[PovratKupcima] RENAME TO [oXHFcGcd04oXHFcGcd04_PovratKupcima]" &
                    ";CREATE TABLE [main].[PovratKupcima] ([DatumFaktura] DATETIME,[BrojFaktura] TEXT,[IDFaktura] INTEGER,[NabavaUkupno] DECIMAL," &
                        "[ProdajaUkupno] DECIMAL,[Broj] INTEGER,[Datum] DATETIME,[ID] INTEGER PRIMARY KEY ,[Partner] INTEGER,[storno] INTEGER," &
                        "[Temelj] INTEGER DEFAULT (0) ,[IDOperater] INTEGER DEFAULT (-1) );" &
                    "INSERT INTO [main].[PovratKupcima] SELECT [DatumFaktura],[BrojFaktura],[IDFaktura],[NabavaUkupno],[ProdajaUkupno]" &
                        ",[Broj],[Datum],[ID],[Partner],[storno],[Temelj],[IDOperater] FROM [main].[oXHFcGcd04oXHFcGcd04_PovratKupcima];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_PovratKupcima]"
                ' IDFaktura and DatumFaktura are nullable and are copied as stored.
                dbKomanda.ExecuteNonQuery()

            ' Datum, BrojRata, OpcijaRate, SDUM, SBD, SBDV, SDUMK and SDUMD are NOT NULL with no
            ' default, so every old row must have them set.
            Case "ProdajaRate"
                ' Position-based copy of 15 columns. UvecanjePosto, VrstaDokumenta and
                ' TrenutniStatus are NOT NULL, so their defaults do not cover old NULLs.
                dbKomanda.CommandText = "ALTER TABLE [main].[ProdajaRate] RENAME TO [oXHFcGcd04oXHFcGcd04_ProdajaRate]" &
                    ";CREATE TABLE [main].[ProdajaRate] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Datum] DATETIME NOT NULL ,[BrojRata] INTEGER NOT NULL ," &
                        "[OpcijaRate] INTEGER NOT NULL ,[SDUM] INTEGER NOT NULL ,[SBD] INTEGER NOT NULL ,[SBDV] INTEGER NOT NULL ,[SDUMK] INTEGER NOT NULL ," &
                        "[SDUMD] INTEGER NOT NULL ,[BoolArtikliTekst] INTEGER NOT NULL  DEFAULT (0) ,[DodatniTekstArtikli] TEXT," &
                        "[UvecanjePosto] DECIMAL NOT NULL  DEFAULT (0) ,[VrstaDokumenta] INTEGER NOT NULL  DEFAULT (0) ,[TrenutniStatus] INTEGER NOT NULL  DEFAULT (1) " &
                        ",[IDOperater] INTEGER DEFAULT (-1) );" &
                    "INSERT INTO [main].[ProdajaRate] SELECT [ID],[Datum],[BrojRata],[OpcijaRate],[SDUM],[SBD],[SBDV],[SDUMK],[SDUMD]," &
                        "[BoolArtikliTekst],[DodatniTekstArtikli],[UvecanjePosto],[VrstaDokumenta],[TrenutniStatus],[IDOperater]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_ProdajaRate];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_ProdajaRate]"
                ' IDOperater is nullable, so its DEFAULT (-1) does not fill old NULLs.
                dbKomanda.ExecuteNonQuery()

            ' Eight columns, copied by position. DatumIzvrsen and IDDokument are the only nullable
            ' ones.
            Case "Rate"
                ' ID also declares DEFAULT (1), but it is the rowid alias and is selected here.
                ' Each row keeps its old ID, and the default never applies during the copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[Rate] RENAME TO [oXHFcGcd04oXHFcGcd04_Rate]" &
                    ";CREATE TABLE [main].[Rate] ([ID] INTEGER PRIMARY KEY  NOT NULL  DEFAULT (1) ,[IDProdajaRate] INTEGER NOT NULL ,[Rata] INTEGER NOT NULL ," &
                        "[DatumZadan] DATETIME NOT NULL ,[DatumIzvrsen] DATETIME,[IDDokument] INTEGER,[Iznos] DECIMAL NOT NULL ," &
                        "[VrstaDokumenta] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[Rate] SELECT [ID],[IDProdajaRate],[Rata],[DatumZadan],[DatumIzvrsen],[IDDokument]," &
                        "[Iznos],[VrstaDokumenta] FROM [main].[oXHFcGcd04oXHFcGcd04_Rate];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Rate]"
                ' Iznos and VrstaDokumenta must be non-NULL in every old row. Otherwise this call
                ' throws and the rows stay in the renamed copy.
                dbKomanda.ExecuteNonQuery()

            ' Nine columns, all NOT NULL. IDProdajaRate has DEFAULT (-1), which the copy never
            ' uses because the column is selected.
            Case "RateOsnovni"
                ' Odgoda is declared NUERIC. A type name containing none of INT, CHAR, CLOB, TEXT,
                ' BLOB, REAL, FLOA or DOUB gets NUMERIC affinity, so an old text value '30' is
                ' stored as the INTEGER 30.
                dbKomanda.CommandText = "ALTER TABLE [main].[RateOsnovni] RENAME TO [oXHFcGcd04oXHFcGcd04_RateOsnovni]" &
                    ";CREATE TABLE [main].[RateOsnovni] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDProdajaRate] INTEGER NOT NULL  DEFAULT (-1) " &
                        ",[IDPartner] INTEGER NOT NULL ,[Iznos] DECIMAL NOT NULL ,[Rabat] DECIMAL NOT NULL ,[Ukupno] DECIMAL NOT NULL " &
                        ",[Porez] DECIMAL NOT NULL ,[Sveukupno] DECIMAL NOT NULL ,[Odgoda] NUERIC NOT NULL );" &
                    "INSERT INTO [main].[RateOsnovni] SELECT [ID],[IDProdajaRate],[IDPartner],[Iznos],[Rabat],[Ukupno],[Porez],[Sveukupno],[Odgoda]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_RateOsnovni];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_RateOsnovni]"
                ' Iznos, Rabat, Ukupno, Porez and Sveukupno also have NUMERIC affinity.
                dbKomanda.ExecuteNonQuery()

            ' The column names overlap the invoice line tables but come in a different order, and
            ' this table has PorezPosto where those have PorezStopa.
            Case "RateOsnovniArtikli"
                ' Sixteen columns. All except DodatniTekst are NOT NULL with no default.
                dbKomanda.CommandText = "ALTER TABLE [main].[RateOsnovniArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_RateOsnovniArtikli]" &
                    ";CREATE TABLE [main].[RateOsnovniArtikli] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDRateOsnovni] INTEGER NOT NULL ,[IDArtikal] INTEGER NOT NULL " &
                        ",[artikal] INTEGER NOT NULL ,[CijenaNabava] DECIMAL NOT NULL ,[NabCijena] DECIMAL NOT NULL " &
                        ",[Kolicina] DECIMAL NOT NULL ,[Rabat] DECIMAL NOT NULL ,[RabatPosto] DECIMAL NOT NULL ,[Cijena] DECIMAL NOT NULL " &
                        ",[TBP] INTEGER NOT NULL ,[PorezPosto] DECIMAL NOT NULL ,[PorezIznos] DECIMAL NOT NULL ,[Ukupno] DECIMAL NOT NULL " &
                        ",[rbr] INTEGER NOT NULL ,[DodatniTekst] TEXT);" &
                    "INSERT INTO [main].[RateOsnovniArtikli] SELECT [ID],[IDRateOsnovni],[IDArtikal],[artikal],[CijenaNabava],[NabCijena],[Kolicina],[Rabat],[RabatPosto],[Cijena],[TBP],[PorezPosto],[PorezIznos],[Ukupno],[rbr],[DodatniTekst]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_RateOsnovniArtikli];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_RateOsnovniArtikli]"
                ' A NULL in any of the fifteen NOT NULL columns fails the whole INSERT.
                dbKomanda.ExecuteNonQuery()

            ' Column order here puts Kolicina before artikal, unlike DostavnicaNormativ. The
            ' SELECT follows this table's order.
            Case "RateOsnovniArtikliNormativ"
                ' Five NOT NULL columns, no primary key.
                dbKomanda.CommandText = "ALTER TABLE [main].[RateOsnovniArtikliNormativ] RENAME TO [oXHFcGcd04oXHFcGcd04_RateOsnovniArtikliNormativ]" &
                    ";CREATE TABLE [main].[RateOsnovniArtikliNormativ] ([IDRateOsnovniArtikli] INTEGER NOT NULL ,[IDArtikal] INTEGER NOT NULL " &
                        ",[Kolicina] DECIMAL NOT NULL ,[artikal] INTEGER NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[RateOsnovniArtikliNormativ] SELECT [IDRateOsnovniArtikli],[IDArtikal],[Kolicina],[artikal],[rbr] FROM [main].[oXHFcGcd04oXHFcGcd04_RateOsnovniArtikliNormativ]" &
                        ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_RateOsnovniArtikliNormativ]"
                ' Rows receive new rowids in read order, because no key is declared.
                dbKomanda.ExecuteNonQuery()

            ' Jedinica and Iznos are DECIMAL, so a value stored as the text '7.5' becomes the REAL
            ' 7.5.
            Case "Tecaj"
                ' Five NOT NULL columns. ID keeps its value as the rowid.
                dbKomanda.CommandText = "ALTER TABLE [main].[Tecaj] RENAME TO [oXHFcGcd04oXHFcGcd04_Tecaj]" &
                    ";CREATE TABLE [main].[Tecaj] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDValuta] INTEGER NOT NULL ,[Datum] DATETIME NOT NULL ," &
                        "[Jedinica] DECIMAL NOT NULL ,[Iznos] DECIMAL NOT NULL );" &
                "INSERT INTO [main].[Tecaj] SELECT [ID],[IDValuta],[Datum],[Jedinica],[Iznos]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Tecaj];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Tecaj]"
                ' IDValuta is copied unchanged. Nothing declared here ties it to Valute.
                dbKomanda.ExecuteNonQuery()
            ' Apart from ID, Jedinica and Tecaj are this table's only NOT NULL columns, so NULLs
            ' there stop the copy.
            Case "UFakture"
                ' Position-based copy of 24 columns in this table's own order, which starts with
                ' Rabat. The SELECT must follow that order, not the one used for the other invoice
                ' tables.
                dbKomanda.CommandText = "ALTER TABLE [main].[UFakture] RENAME TO [oXHFcGcd04oXHFcGcd04_UFakture]" &
                    ";CREATE TABLE [main].[UFakture] ([Rabat] DECIMAL,[Kupovni] DECIMAL,[ProdajaUkupno] DECIMAL,[DobavljacBroj] TEXT," &
                        "[Broj] INTEGER,[Datum] DATETIME,[ID] INTEGER PRIMARY KEY ,[Odgoda] INTEGER,[Partner] INTEGER,[storno] INTEGER," &
                        "[Sveukupno] DECIMAL,[Placeno] INTEGER DEFAULT (0) ,[PlacenoDatum] DATETIME,[Komentar] TEXT," &
                        "[Ukupno] DECIMAL,[Porez] DECIMAL,[IDValuta] INTEGER,[Jedinica] DECIMAL NOT NULL  DEFAULT (1) ,[Tecaj] DECIMAL NOT NULL  DEFAULT (1) ," &
                        "[IDNacPlac] INTEGER DEFAULT (0) ,[IDDostavnicaDobavljaca] INTEGER,[IDOperater] INTEGER DEFAULT (-1) ,[Ovisni] DECIMAL DEFAULT (0) ,[Izradio] TEXT);" &
                    "INSERT INTO [main].[UFakture] SELECT [Rabat],[Kupovni],[ProdajaUkupno],[DobavljacBroj],[Broj],[Datum],[ID]" &
                        ",[Odgoda],[Partner],[storno],[Sveukupno],[Placeno],[PlacenoDatum],[Komentar],[Ukupno],[Porez],[IDValuta]" &
                        ",[Jedinica],[Tecaj],[IDNacPlac],[IDDostavnicaDobavljaca],[IDOperater],[Ovisni],[Izradio] FROM [main].[oXHFcGcd04oXHFcGcd04_UFakture]" &
                        ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_UFakture]"
                ' Placeno, IDNacPlac, IDOperater and Ovisni are nullable. Their defaults do not
                ' replace old NULLs.
                dbKomanda.ExecuteNonQuery()

            ' Unlike DostavniceDobavljacaArtikli, this copy has no explicit target list. The old
            ' table must supply exactly these 21 columns, including IDSkladiste.
            Case "UFaktureArtikli"
                ' Position-based copy of 21 columns. The DEFAULT (1) on artikal never applies
                ' during the copy, because the column is selected.
                dbKomanda.CommandText = "ALTER TABLE [main].[UFaktureArtikli] RENAME TO [oXHFcGcd04oXHFcGcd04_UFaktureArtikli]" &
                    ";CREATE TABLE [main].[UFaktureArtikli] ([Rabat] DECIMAL,[RabatPosto] DECIMAL,[Kupovna] DECIMAL," &
                        "[ProdCijena] DECIMAL,[NabCijena] DECIMAL,[Kolicina] DECIMAL,[Grupa] INTEGER,[ID] INTEGER PRIMARY KEY ,[IDArtikal] INTEGER," &
                        "[IDUFaktura] INTEGER,[Mjera] INTEGER,[Naziv] TEXT,[rbr] INTEGER,[Sifra] TEXT,[tbp] INTEGER,[artikal] INTEGER DEFAULT (1) ,[TBPNabava] INTEGER" &
                        ",[PorezNabava] DECIMAL,[PorezStopaNabava] DECIMAL,[Ovisni] DECIMAL DEFAULT (0) ,[IDSkladiste] INTEGER);" &
                        "INSERT INTO [main].[UFaktureArtikli] SELECT [Rabat],[RabatPosto]" &
                        ",[Kupovna],[ProdCijena],[NabCijena],[Kolicina],[Grupa],[ID],[IDArtikal],[IDUFaktura],[Mjera],[Naziv],[rbr],[Sifra],[tbp]" &
                        ",[artikal],[TBPNabava],[PorezNabava],[PorezStopaNabava],[Ovisni],[IDSkladiste] FROM [main].[oXHFcGcd04oXHFcGcd04_UFaktureArtikli]" &
                        ";DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_UFaktureArtikli]"
                ' No column here is NOT NULL, so the copy cannot fail on NULLs. It can still fail
                ' on a duplicate ID or a missing source column.
                dbKomanda.ExecuteNonQuery()


            ' Same five-column layout as FakturePlacanje, with IDUFakture in place of IDFakture,
            ' and with its own temporary name.
            Case "UFakturePlacanje"
                ' Datum is declared DATETIM. That type name contains none of INT, CHAR, CLOB,
                ' TEXT, BLOB, REAL, FLOA or DOUB, so it gets NUMERIC affinity, the same as
                ' DATETIME.
                dbKomanda.CommandText = "ALTER TABLE [main].[UFakturePlacanje] RENAME TO [oXHFcGcd04oXHFcGcd04_UFakturePlacanje]" &
                    ";CREATE TABLE [main].[UFakturePlacanje] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[IDUFakture] INTEGER NOT NULL ," &
                        "[Datum] DATETIM NOT NULL ,[Iznos] DECIMAL NOT NULL ,[rbr] INTEGER NOT NULL );" &
                    "INSERT INTO [main].[UFakturePlacanje] SELECT [ID],[IDUFakture],[Datum],[Iznos],[rbr]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_UFakturePlacanje];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_UFakturePlacanje]"
                ' All five columns are NOT NULL, so an old row with any NULL stops the copy.
                dbKomanda.ExecuteNonQuery()

            ' Nine columns, copied by position. This table lacks the Kolicina, NabCijena and
            ' Aktivan columns that Artikli has.
            Case "Usluge"
                ' Nine columns, copied by position.
                dbKomanda.CommandText = "ALTER TABLE [main].[Usluge] RENAME TO [oXHFcGcd04oXHFcGcd04_Usluge]" &
                    ";CREATE TABLE [main].[Usluge] ([Cijena] DECIMAL,[Grupa] INTEGER,[ID] INTEGER PRIMARY KEY ,[Mjera] INTEGER,[Naziv] TEXT,[Sifra] TEXT,[tbp] INTEGER,[Dodatno] TEXT,[IDFond] INTEGER);" &
                    "INSERT INTO [main].[Usluge] SELECT [Cijena],[Grupa],[ID],[Mjera],[Naziv],[Sifra],[tbp],[Dodatno],[IDFond]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Usluge];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Usluge]"
                ' IDFond must exist in the old table, because the SELECT names it.
                dbKomanda.ExecuteNonQuery()

            ' Sifra, Naziv and Oznaka are NOT NULL with no default. Osnovna has DEFAULT (0), which
            ' old NULLs also do not receive.
            Case "Valute"
                ' The four print-name columns are NOT NULL DEFAULT (''). An old row with NULL in
                ' them fails the copy instead of receiving ''.
                dbKomanda.CommandText = "ALTER TABLE [main].[Valute] RENAME TO [oXHFcGcd04oXHFcGcd04_Valute]" &
                    ";CREATE TABLE [main].[Valute] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Sifra] TEXT NOT NULL ,[Naziv] TEXT NOT NULL ," &
                    "[Oznaka] TEXT NOT NULL ,[Osnovna] INTEGER NOT NULL  DEFAULT (0) ,[NazivIspis] TEXT NOT NULL  DEFAULT ('') ,[PodNazivIspis] TEXT NOT NULL  DEFAULT ('') " &
                    ",[NazivIspisMnozina] TEXT NOT NULL  DEFAULT ('') ,[PodNazivIspisMnozina] TEXT NOT NULL  DEFAULT ('') );" &
                    "INSERT INTO [main].[Valute] SELECT [ID],[Sifra],[Naziv],[Oznaka],[Osnovna],[NazivIspis],[PodNazivIspis],[NazivIspisMnozina]," &
                    "[PodNazivIspisMnozina] FROM [main].[oXHFcGcd04oXHFcGcd04_Valute];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Valute]"
                ' The print-name columns have TEXT affinity, so their stored text is copied
                ' unchanged.
                dbKomanda.ExecuteNonQuery()

            ' Six columns, copied by position. Datum and IDPartner may be NULL.
            Case "Zabiljeske"
                ' Rtf is NOT NULL with no default.
                dbKomanda.CommandText = "ALTER TABLE [main].[Zabiljeske] RENAME TO [oXHFcGcd04oXHFcGcd04_Zabiljeske]" &
                    ";CREATE TABLE [main].[Zabiljeske] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Rtf] TEXT NOT NULL ,[Datum] DATETIME," &
                    "[IDPartner] INTEGER,[Vrsta] INTEGER NOT NULL  DEFAULT (0) ,[IDOperater] INTEGER DEFAULT (-1) );" &
                    "INSERT INTO [main].[Zabiljeske] SELECT [ID],[Rtf],[Datum],[IDPartner],[Vrsta],[IDOperater]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Zabiljeske];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Zabiljeske]"
                ' Vrsta is NOT NULL, so its DEFAULT (0) does not cover old NULLs. IDOperater stays
                ' NULL where it was NULL.
                dbKomanda.ExecuteNonQuery()


            ' Five columns. Ziro is NOT NULL TEXT, so a value such as '0012' keeps its leading
            ' zeros.
            Case "Zirac"
                ' Pocetno declares DEFAULT ('0'), a text literal that NUMERIC affinity would store
                ' as the INTEGER 0 on inserts that leave the column out. In this copy Pocetno is
                ' selected, so either the old value or a NOT NULL error decides the outcome.
                dbKomanda.CommandText = "ALTER TABLE [main].[Zirac] RENAME TO [oXHFcGcd04oXHFcGcd04_Zirac]" &
                    ";CREATE TABLE [main].[Zirac] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Ziro] TEXT NOT NULL ,[Pocetno] DECIMAL NOT NULL  DEFAULT ('0') ,[Banka] TEXT,[DatumOtvoren] DATETIME);" &
                "INSERT INTO [main].[Zirac] SELECT [ID],[Ziro],[Pocetno],[Banka],[DatumOtvoren]" &
                        " FROM [main].[oXHFcGcd04oXHFcGcd04_Zirac];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_Zirac]"
                ' Banka and DatumOtvoren are nullable and are copied as stored.
                dbKomanda.ExecuteNonQuery()

            ' IDZirac is copied unchanged, and the Zirac branch also keeps its IDs, so each row
            ' still carries the same IDZirac value.
            Case "ZiracPromet"
                ' DATE gives Datum NUMERIC affinity, like DATETIME elsewhere. VrstaDokumenta and
                ' IDZirac are NOT NULL, so old NULLs stop the copy.
                dbKomanda.CommandText = "ALTER TABLE [main].[ZiracPromet] RENAME TO [oXHFcGcd04oXHFcGcd04_ZiracPromet]" &
                    ";CREATE TABLE [main].[ZiracPromet] ([ID] INTEGER PRIMARY KEY  NOT NULL ,[Datum] DATE NOT NULL ," &
                    "[Iznos] DECIMAL NOT NULL ,[IDDokument] INTEGER,[Vrsta] INTEGER,[Komentar] TEXT,[IDZirac] INTEGER NOT NULL ,[VrstaDokumenta] INTEGER NOT NULL  DEFAULT (0) );" &
                    "INSERT INTO [main].[ZiracPromet] SELECT [ID],[Datum],[Iznos],[IDDokument],[Vrsta],[Komentar],[IDZirac],[VrstaDokumenta]" &
                    " FROM [main].[oXHFcGcd04oXHFcGcd04_ZiracPromet];DROP TABLE [main].[oXHFcGcd04oXHFcGcd04_ZiracPromet]"
                ' Vrsta and IDDokument are nullable, while Datum and Iznos must be set in every
                ' old row.
                dbKomanda.ExecuteNonQuery()
        End Select


    End Function

End Class
