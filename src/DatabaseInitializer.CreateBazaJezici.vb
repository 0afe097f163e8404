' Creates the language and print-template tables of a SQLite database and seeds them, all from one
' SQL script run as a single batch. The script is placed on a SQLiteCommand supplied by the caller
' and run with one ExecuteNonQuery call, so the command's connection must already be open. It adds
' one language row (Hrvatski, ID 1), its document labels and its number words, plus a default row
' with ID 1, IDFirma 0 and Osnovni 1 in each of the four Predlozak tables. Those tables use
' AUTOINCREMENT, so SQLite gives the next automatically numbered row ID 2. Errors raised during
' execution come back as a text report instead of an exception, and an empty return means the
' batch finished without one.
Imports System.Data.SQLite

Partial Public Class DatabaseInitializer

    ''' <summary>
    ''' The script is written into dbKomanda.CommandText, replacing any earlier text, and it stays
    ''' there after the method returns. A caller that reuses the same command for its next query
    ''' must set new text first. dbKomanda must not be Nothing: that assignment sits outside the
    ''' Try, so a null command raises NullReferenceException to the caller rather than being
    ''' reported in the returned string. A Connection that is missing or not open makes
    ''' ExecuteNonQuery throw inside the Try, and that failure is returned as a message.
    ''' </summary>
    Private Function CreateBazaJezici(dbKomanda As SQLiteCommand) As String
        ' Holds the error report, which stays empty when execution succeeds, so the caller tells
        ' success from failure by checking whether it is empty. There is only one execution and
        ' one Catch, so the &= below appends at most one block.
        Dim _ErrSQLKreiranje As String = String.Empty
        ' The seed data is one language set keyed by IDJezik 1. It holds the Jezici row with ID 1,
        ' marked Osnovni = 1, and that language's labels in Rijeci, all with Vrsta 0 and stored
        ' exactly as written, trailing colons and spaces included (for example 'Tecaj   : '). It
        ' also holds one IznosiGrupe row with two forms each of sto, tisuća, milijun and
        ' milijarda. IznosiBroj gets rows for 1 to 20, the tens 30 to 90 and the hundreds 100 to
        ' 900; a value such as 45 has no row, but 40 and 5 do. Only Broj 1 and 2 have different
        ' words across the columns (jedan/jedna, dva/dvije); from 3 upward all four columns hold
        ' the same word.
        dbKomanda.CommandText = "
CREATE TABLE IF NOT EXISTS GDPR (
    ID       INTEGER  PRIMARY KEY AUTOINCREMENT,
    IDTvrtke INTEGER  NOT NULL,
    Postavke TEXT     NOT NULL,
    Datum    DATETIME NOT NULL
);
CREATE TABLE IF NOT EXISTS IznosiBroj (
    IDJezik   INTEGER NOT NULL,
    Broj      INTEGER NOT NULL,
    Jedinicno TEXT    NOT NULL,
    Tisuca    TEXT    NOT NULL,
    Milion    TEXT    NOT NULL,
    Milijarda TEXT    NOT NULL
);
CREATE TABLE IF NOT EXISTS IznosiGrupe (
    IDJezik    INTEGER NOT NULL
                       UNIQUE,
    Sto        TEXT    NOT NULL,
    StoM       TEXT    NOT NULL,
    Tisuca     TEXT    NOT NULL,
    TisucaM    TEXT    NOT NULL,
    Milion     TEXT    NOT NULL,
    MilionM    TEXT    NOT NULL,
    Milijarda  TEXT    NOT NULL,
    MilijardaM TEXT    NOT NULL
);
CREATE TABLE IF NOT EXISTS Jezici (
    ID      INTEGER PRIMARY KEY AUTOINCREMENT
                    NOT NULL,
    Naziv   TEXT    NOT NULL,
    Osnovni INTEGER NOT NULL
                    DEFAULT 0,
    GID     NUMERIC DEFAULT -1,
    Veznik  TEXT    NOT NULL
                    DEFAULT ''
);

CREATE TABLE IF NOT EXISTS Opcije (
    IDTvrtka     INTEGER PRIMARY KEY
                         UNIQUE
                         NOT NULL,
    OpcijeString TEXT    NOT NULL
);

CREATE TABLE IF NOT EXISTS OpcijeLokalno (
    ID     INTEGER PRIMARY KEY AUTOINCREMENT,
    Opcije TEXT    NOT NULL
);

CREATE TABLE IF NOT EXISTS OpcijeOperater (
    ID         INTEGER PRIMARY KEY AUTOINCREMENT,
    IDTvrtka   INTEGER NOT NULL,
    IDOperater INTEGER NOT NULL,
    Opcije     TEXT    NOT NULL
);

CREATE TABLE IF NOT EXISTS PredlozakFaktura (
    ID      INTEGER PRIMARY KEY AUTOINCREMENT,
    IDFirma INTEGER NOT NULL,
    Naziv   TEXT    NOT NULL,
    Opcije  TEXT    NOT NULL,
    Osnovni INTEGER NOT NULL
                    DEFAULT 0
);

CREATE TABLE IF NOT EXISTS PredlozakNarudzbenica (
    ID      INTEGER PRIMARY KEY AUTOINCREMENT,
    IDFirma INTEGER NOT NULL,
    Naziv   TEXT    NOT NULL,
    Opcije  TEXT    NOT NULL,
    Osnovni INTEGER NOT NULL
                    DEFAULT 0
);

CREATE TABLE IF NOT EXISTS PredlozakOtpremnica (
    ID      INTEGER PRIMARY KEY AUTOINCREMENT,
    IDFirma INTEGER NOT NULL,
    Naziv   TEXT    NOT NULL,
    Opcije  TEXT    NOT NULL,
    Osnovni INTEGER NOT NULL
                    DEFAULT 0
);

CREATE TABLE IF NOT EXISTS PredlozakPonuda (
    ID      INTEGER PRIMARY KEY AUTOINCREMENT,
    IDFirma INTEGER NOT NULL,
    Naziv   TEXT    NOT NULL,
    Opcije  TEXT    NOT NULL,
    Osnovni INTEGER NOT NULL
                    DEFAULT 0
);

CREATE TABLE IF NOT EXISTS Rijeci (
    IDJezik    INTEGER NOT NULL,
    Sta        TEXT    NOT NULL,
    Vrijednost TEXT    NOT NULL,
    Vrsta      INTEGER NOT NULL
                       DEFAULT 0
);

CREATE TABLE IF NOT EXISTS Sucelje (
    IDJezik    INTEGER NOT NULL,
    Sta        TEXT    NOT NULL,
    Vrijednost TEXT    NOT NULL
);

CREATE UNIQUE INDEX IF NOT EXISTS IX_Jezici_Naziv ON Jezici (
    Naziv ASC
);

CREATE INDEX IF NOT EXISTS IX_Rijeci_IDJezik ON Rijeci (
    IDJezik ASC
);

CREATE INDEX IF NOT EXISTS IX_Rijeci_Sta ON Rijeci (
    Sta ASC
);


-- Index: IX_Sucelje_IDJezik
CREATE INDEX IF NOT EXISTS IX_Sucelje_IDJezik ON Sucelje (
    IDJezik ASC
);


-- Index: IX_Sucelje_Sta
CREATE INDEX IF NOT EXISTS IX_Sucelje_Sta ON Sucelje (
    Sta ASC
);
INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'ValutaPlacanja',
                       'Valuta placanja : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'NacinPlacanja',
                       'Nacin placanja : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'MB',
                       'MB : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Rbr',
                       'Rbr.',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Sifra',
                       'Šifra',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'NazivArtikla',
                       'Naziv artikla / usluge',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'MjernaJedinica',
                       'Mjera',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Kolicina',
                       'Kolicina',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Cijena',
                       'Cijena',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'RabatPosto',
                       'Rabat (%)',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'RabatIznos',
                       'Rabat',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'CijenaMinusRabat',
                       'Cij.-Rab.',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Iznos',
                       'Iznos',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Storno',
                       'STORNO',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'Stranica',
                       'Stranica',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PrenosNaSljedecuStranu',
                       'Prijenos na sljedecu stranicu   ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'DonosSaPrethodneStrane',
                       'Donos sa prethodne stranice   ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'IznosIznos',
                       'IZNOS :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'IznosUkupno',
                       'UKUPNO :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PorezUkupno',
                       'POREZ :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'RabatUkupno',
                       'RABAT :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'DokumentUkupno',
                       'UKUPNO ZA PLATITI :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'RobuPreuzeo',
                       'Robu preuzeo :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'RobuPredao',
                       'Robu predao :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'DatumIsporuke',
                       'Datum isporuke :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'BrojPonude',
                       'PONUDA br. ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'DevizniRacun',
                       'Dev.rcn. : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'BrojRacuna',
                       'RACUN br. ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'ZiroRacun',
                       'ž.r. ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'OIB_TEXT',
                       'OIB : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'SWIFT_TEXT',
                       'SWIFT : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'IBAN_TEXT',
                       'IBAN : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'VALUTA_TEXT',
                       'Valuta : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'TECAJ_TEXT',
                       'Tecaj   : ',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PopustPosto',
                       'Popust (%)',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PopustIznos',
                       'Popust',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PopustUkupno',
                       'POPUST :',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'KataloskiBroj',
                       'Kat.br.',
                       0
                   );

INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PonudeIzradioTekst',
                       'Izradio :',
                       0
                   );
INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'FaktureIzradioTekst',
                       'Izradio :',
                       0
                   );
INSERT INTO Rijeci (
                       IDJezik,
                       Sta,
                       Vrijednost,
                       Vrsta
                   )
                   VALUES (
                       1,
                       'PozivNaBroj',
                       'Mod. i poz. na br. : ',
                       0
                   );
INSERT INTO PredlozakFaktura (
                                 ID,
                                 IDFirma,
                                 Naziv,
                                 Opcije,
                                 Osnovni
                             )
                             VALUES (
                                 1,
                                 0,
                                 'Osnovni',
                                 '',
                                 1
                             );

INSERT INTO PredlozakNarudzbenica (
                                      ID,
                                      IDFirma,
                                      Naziv,
                                      Opcije,
                                      Osnovni
                                  )
                                  VALUES (
                                      1,
                                      0,
                                      'Osnovni',
                                      '',
                                      1
                                  );
INSERT INTO PredlozakOtpremnica (
                                    ID,
                                    IDFirma,
                                    Naziv,
                                    Opcije,
                                    Osnovni
                                )
                                VALUES (
                                    1,
                                    0,
                                    'Osnovni',
                                    '',
                                    1
                                );
INSERT INTO PredlozakPonuda (
                                ID,
                                IDFirma,
                                Naziv,
                                Opcije,
                                Osnovni
                            )
                            VALUES (
                                1,
                                0,
                                'Osnovni',
                                '',
                                1
                            );
INSERT INTO Jezici (
                       ID,
                       Naziv,
                       Osnovni,
                       GID,
                       Veznik
                   )
                   VALUES (
                       1,
                       'Hrvatski',
                       1,
                       17,
                       'i'
                   );
INSERT INTO IznosiGrupe (
                            IDJezik,
                            Sto,
                            StoM,
                            Tisuca,
                            TisucaM,
                            Milion,
                            MilionM,
                            Milijarda,
                            MilijardaM
                        )
                        VALUES (
                            1,
                            'sto',
                            'stotine',
                            'tisuća',
                            'tisuće',
                            'milijun',
                            'milijuna',
                            'milijarda',
                            'milijarde'
                        );
INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           1,
                           'jedan',
                           'jedna',
                           'jedan',
                           'jedna'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           2,
                           'dva',
                           'dvije',
                           'dva',
                           'dvije'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           3,
                           'tri',
                           'tri',
                           'tri',
                           'tri'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           4,
                           'četiri',
                           'četiri',
                           'četiri',
                           'četiri'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           5,
                           'pet',
                           'pet',
                           'pet',
                           'pet'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           6,
                           'šest',
                           'šest',
                           'šest',
                           'šest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           7,
                           'sedam',
                           'sedam',
                           'sedam',
                           'sedam'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           8,
                           'osam',
                           'osam',
                           'osam',
                           'osam'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           9,
                           'devet',
                           'devet',
                           'devet',
                           'devet'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           10,
                           'deset',
                           'deset',
                           'deset',
                           'deset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           11,
                           'jedanaest',
                           'jedanaest',
                           'jedanaest',
                           'jedanaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           12,
                           'dvanaest',
                           'dvanaest',
                           'dvanaest',
                           'dvanaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           13,
                           'trinaest',
                           'trinaest',
                           'trinaest',
                           'trinaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           14,
                           'četrnaest',
                           'četrnaest',
                           'četrnaest',
                           'četrnaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           15,
                           'petnaest',
                           'petnaest',
                           'petnaest',
                           'petnaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           16,
                           'šesnaest',
                           'šesnaest',
                           'šesnaest',
                           'šesnaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           17,
                           'sedamnaest',
                           'sedamnaest',
                           'sedamnaest',
                           'sedamnaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           18,
                           'osamnaest',
                           'osamnaest',
                           'osamnaest',
                           'osamnaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           19,
                           'devetnaest',
                           'devetnaest',
                           'devetnaest',
                           'devetnaest'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           20,
                           'dvadeset',
                           'dvadeset',
                           'dvadeset',
                           'dvadeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           30,
                           'trideset',
                           'trideset',
                           'trideset',
                           'trideset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           40,
                           'četrdeset',
                           'četrdeset',
                           'četrdeset',
                           'četrdeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           50,
                           'pedeset',
                           'pedeset',
                           'pedeset',
                           'pedeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           60,
                           'šezdeset',
                           'šezdeset',
                           'šezdeset',
                           'šezdeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           70,
                           'sedamdeset',
                           'sedamdeset',
                           'sedamdeset',
                           'sedamdeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           80,
                           'osamdeset',
                           'osamdeset',
                           'osamdeset',
                           'osamdeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           90,
                           'devedeset',
                           'devedeset',
                           'devedeset',
                           'devedeset'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           100,
                           'sto',
                           'sto',
                           'sto',
                           'sto'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           200,
                           'dvjesto',
                           'dvjesto',
                           'dvjesto',
                           'dvjesto'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           300,
                           'tristo',
                           'tristo',
                           'tristo',
                           'tristo'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           400,
                           'četristo',
                           'četristo',
                           'četristo',
                           'četristo'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           500,
                           'petsto',
                           'petsto',
                           'petsto',
                           'petsto'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           600,
                           'šesto',
                           'šesto',
                           'šesto',
                           'šesto'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           700,
                           'sedamsto',
                           'sedamsto',
                           'sedamsto',
                           'sedamsto'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           800,
                           'osamsto',
                           'osamsto',
                           'osamsto',
                           'osamsto'
                       );

INSERT INTO IznosiBroj (
                           IDJezik,
                           Broj,
                           Jedinicno,
                           Tisuca,
                           Milion,
                           Milijarda
                       )
                       VALUES (
                           1,
                           900,
                           'devetsto',
                           'devetsto',
                           'devetsto',
                           'devetsto'
                       );"

        ' The Catch handles every Exception from the execution: SQL syntax errors, constraint
        ' conflicts and connection problems alike. The caller therefore never gets an exception
        ' from ExecuteNonQuery and has to check the returned string.
        Try
            ' Every CREATE statement uses IF NOT EXISTS, and each index comes after the table it
            ' covers, so the schema part can be run again without error; the inserts have no such
            ' guard. No foreign keys are declared, which lets the Rijeci rows with IDJezik 1 go in
            ' before the Jezici row with ID 1 exists. On a database that already holds the seed,
            ' the Rijeci inserts succeed a second time because that table has no key or unique
            ' index. The first failure is then the PredlozakFaktura insert with explicit ID 1, a
            ' primary key conflict. No transaction is opened here, so rows written before that
            ' point are not undone by this method.
            dbKomanda.ExecuteNonQuery()
        Catch ex As Exception
            ' The report has a fixed layout: a Croatian heading line, then the whole batch from
            ' CommandText rather than just the failing statement, then 'Opis greške: ' with
            ' ex.Message, then a blank line. Because the full script is repeated, ex.Message is
            ' the only part that identifies the failing statement or constraint.
            _ErrSQLKreiranje &= "Greška kod izvršavanja naredbe: " & vbCrLf & dbKomanda.CommandText & vbCrLf & "Opis greške: " & ex.Message & vbCrLf & vbCrLf
        End Try

        ' An empty string means ExecuteNonQuery completed. Any other value is the single block
        ' from the Catch, and in that case the statements before the failing one may already have
        ' taken effect.
        Return _ErrSQLKreiranje
    End Function

End Class
