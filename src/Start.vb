Imports System.IO
Imports ADODB
Imports Microsoft.Win32

''' <summary>
''' Acts as the startup form: Load sets the edition and version values and warns about enlarged
''' display scaling, then hands the rest to a one-shot timer. The timer checks the template files
''' and the data folders. Outside the DEMO edition it validates a license file through
''' Zabezpieczenie_elarminit and SZYFR_CCITT. It then opens the Jet database and creates or upgrades
''' its tables, gated by a marker file. An expired license shows the RamkaSecure panel instead,
''' whose unlock code, built with Koduj, rewrites the license file. Kd and Kdd carry digits between
''' Koduj and its callers. Buttons open the other forms modally.
''' </summary>
Public Class Start
    Dim sxx As String = ""
    Dim CzasStart As Integer
    Dim KartaX As String
    ''' <summary>
    ''' Port and PortCz are read from the per-user settings at startup. PortCz names the serial port
    ''' opened by Czytnik_kart_USB_odczyt_karty and is an empty string if the setting was never
    ''' saved.
    ''' </summary>
    Dim Port, PortCz As String
    Dim CzasPin As Integer
    Dim Czy_bazaSQL_otwarta, Czy_tabelaSQL_otwarta, Autonumer, KodTymczasowy As String
    Dim S1, S2, S3, S4, S5, S6, S7, S8, S9, S10, S11, S12, S13, S14, S15, S16 As Integer
    Dim CRC_H, CRC_L As Short

    ''' <summary>
    ''' Elarminit carries the outcome of Zabezpieczenie_elarminit back to the startup timer: "error"
    ''' ends the program with Komunikat_int, "czekaj" leaves the unlock panel open, and "ok" lets
    ''' table setup go on. RodzajProgramu is compared with characters 5–6 of the license line, and
    ''' WersjaProgramu with the number derived from characters 7–14.
    ''' </summary>
    Dim Elarminit, RodzajProgramu, WersjaProgramu As String
    Dim WersjaProgramuOpcja As String = ""
    ''' <summary>
    ''' Holds the Polish message naming the license check that failed; it is shown only when
    ''' Elarminit comes back as "error".
    ''' </summary>
    Dim Komunikat_int As String = ""
    ''' <summary>
    ''' Shared with Koduj and Rozkoduj, which read one character from Kd and leave its substitute in
    ''' Kdd; Dana is the challenge text and Znak collects the encoded digits.
    ''' </summary>
    Dim Dana, Znak, Kd, Kdd As String


    Dim SposobLogowania As String = "tylkoPIN"
    ''' <summary>
    ''' kernel32 Sleep blocks the calling thread, here the UI thread, so the form does not repaint
    ''' during the pause. It is used for short waits after creating a table and between a serial
    ''' write and its read.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Runs before the form is shown and only sets identity values and checks display scaling; the
    ''' slower folder, license and database work is left to Timer_otwieranie_formy so the window can
    ''' appear first.
    ''' </summary>
    Private Sub Start_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With On Error Resume Next every failing statement is skipped. If the Desktop key cannot
        ' be opened, OpenSubKey returns Nothing, the following calls fail silently, DPI_Windows
        ' stays empty and no scaling warning appears.
        On Error Resume Next
        Dim Rejestr_Windows As RegistryKey
        Dim DPI_Windows As String
        RamkaSecure.Location = New Point(0, 0)
        'tytuł do menu
        Jaki_Rodzaj_programu = "DEMO"
        Nazwa_programu = "KD-30"
        'wersja programu
        WersjaProgramu = "20160703"
        NapisWersja.Text = "wersja: " & WersjaProgramu & WersjaProgramuOpcja
        ' In the DEMO branch RodzajProgramu stays unset; Zabezpieczenie_elarminit, which compares
        ' against it, is not called for DEMO.
        If Jaki_Rodzaj_programu = "DEMO" Then
            RodzajBaz = "MDB"
        ElseIf Jaki_Rodzaj_programu = "MDB" Then
            RodzajProgramu = "44"
            RodzajBaz = "MDB"
            RodzajWersja = "pelna"
            RodzajStanowisk = "jednostanowiskowy"
            RodzajOsob = "dowolna"
            RodzajPrzejsc = "dowolna"
        End If

        Rejestr_Windows = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\", True)

        ' LogPixels is the desktop DPI: 96 is 100% scaling, 120 and 144 are 125% and 150%. Only
        ' those two larger values trigger the warning; any other value, or a missing one, passes
        ' silently.
        DPI_Windows = Rejestr_Windows.GetValue("LogPixels")
        Rejestr_Windows.Close()
        If DPI_Windows = "96" Then
        ElseIf DPI_Windows = "120" Or DPI_Windows = "144" Then
            MsgBox("Komputer ma ustawioną funkcję wyświetlania powiększonych znaków" & vbCrLf & _
            "dane w tabelach nie będą prawidłowo wyświetlane" & vbCrLf & vbCrLf & _
            "   1.  Proszę zamknąć program" & vbCrLf & _
            "   2.  Wcisnąć prawy przycisk myszy" & vbCrLf & _
            "   3.  Wybrać funkcję Personalizuj" & vbCrLf & _
            "   4.  Następnie funkcję Ekran" & vbCrLf & _
            "   5.  Zaznaczyć 100%", MsgBoxStyle.Information, "Zalvanix")
        End If

        ' Starting the timer here lets Load return, so the form is painted before the folder,
        ' license and table checks run.
        Timer_otwieranie_formy.Enabled = True
    End Sub
    ''' <summary>
    ''' Handler of the one-shot startup timer. It checks the required files and folders and
    ''' validates the license outside DEMO. It then opens one Jet connection and, table by table,
    ''' either adds missing columns or creates the missing table.
    ''' </summary>
    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        On Error Resume Next
        ' Disabling the timer first makes the handler run once; MsgBox pumps messages, so a
        ' still-enabled timer could tick again while a message box below is open.
        Timer_otwieranie_formy.Enabled = False
        Dim Sprawdz_czy_pole_istnieje As String

        Dim ado_recordsetXX As Recordset

        Dim rekord As Integer
        Dim CmdStr As String
        Dim patrz_czy_ok As Integer

        Dim Pole_ADO As ADODB.Connection

        Nazwa_serwera = My.Computer.Name
        ' "\.\" nic nie zmienia w ścieżce; pod Mono z MONO_IOMAP=all sprawia, że także sprawdzanie i usuwanie plików zamienia "\" na "/"
        FolderPlikow = "C:\.\Zalvanix"
        ' The Jet 4.0 OLE DB provider opens .mdb files. The live database sits directly in
        ' FolderPlikow, while the template Wz.mdb is taken from the current working directory.
        string_bazy = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPlikow & "\zalvanix.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        '===================================================================================
        '        'sprawdz czy folder aktualny ma w sobie pliki wz.xls i wz.mdb
        '
        If Not My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CurrentDirectory + "\Wz.mdb") Then
            MsgBox("Brak pliku o nazwie Wz.mdb", MsgBoxStyle.Critical, "Zalvanix")
            End
        End If
        If Not My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CurrentDirectory + "\Wz.xls") Then
            MsgBox("Brak pliku o nazwie Wz.xls", MsgBoxStyle.Critical, "Zalvanix")
            End
        End If
        '=============sprawdz czy folder c:\zalvanix istnieje i nadal udostępninny ===============

        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow) Then
            ' Folders are created only when FolderPlikow starts with "C:\". A path on another
            ' drive or share ends the program instead, since the folder is then expected to exist
            ' already.
            If Mid(FolderPlikow, 1, 3) = "C:\" Then ' identyfikuje katalog na dysku C
                My.Computer.FileSystem.CreateDirectory("C:\Zalvanix")
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\lub nie został udostępniony " & _
                       " Proszę uruchomić program na serwerze i udostępnić katalog C:\Zalvanix", MsgBoxStyle.Critical, "Zalvanix")
                End
            End If
        End If
        '===========sprawdz czy w c:\zalvanix jest odpowiedni katalog i go utwórz jeśli go nie ma=============
        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow & "\KD30") Then
            If Mid(FolderPlikow, 1, 3) = "C:\" Then ' identyfikuje katalog na dysku C
                ' A freshly created KD30 folder also gets an empty tworzenie_baz.txt marker, since
                ' Append mode creates the file. While it exists, a new database can be copied and
                ' the gate, zaloga, raport and foto tables can be created. It is deleted at the
                ' end of the table pass, so this creation normally happens only on the run that
                ' made KD30.
                My.Computer.FileSystem.CreateDirectory(FolderPlikow & "\KD30")
                FileOpen(1, FolderPlikow & "\KD30\tworzenie_baz.txt", OpenMode.Append)
                FileClose(1)
                'True - utworzono plik tworzenie_baz.txt ktory zostanie usuniety po utworzeniu wszystkich baz
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\KD30\Proszę sprawdzić na serwerze czy taki katalog istnieje", MsgBoxStyle.Critical, "Zalvanix")
                End
            End If
        End If
        '===========sprawdz czy w c:\zalvanix jest odpowiedni katalog i go utwórz jeśli go nie ma=============
        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow & "\Rptxt") Then
            If Mid(FolderPlikow, 1, 3) = "C:\" Then ' identyfikuje katalog na dysku C
                My.Computer.FileSystem.CreateDirectory(FolderPlikow & "\Rptxt")
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\Rptxt\Proszę sprawdzić na serwerze czy taki katalog istnieje", MsgBoxStyle.Critical, "Zalvanix")
                End
            End If
        End If
        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow & "\Fotorejestracja") Then
            If Mid(FolderPlikow, 1, 3) = "C:\" Then ' identyfikuje katalog na dysku C
                My.Computer.FileSystem.CreateDirectory(FolderPlikow & "\Fotorejestracja")
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\Fotorejestracja\Proszę sprawdzić na serwerze czy taki katalog istnieje", MsgBoxStyle.Critical, "Zalvanix")
                End
            End If
        End If
        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow & "\Online") Then
            If Mid(FolderPlikow, 1, 3) = "C:\" Then ' identyfikuje katalog na dysku C
                My.Computer.FileSystem.CreateDirectory(FolderPlikow & "\Online")
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\Online\Proszę sprawdzić na serwerze czy taki katalog istnieje", MsgBoxStyle.Critical, "Zalvanix")
                End
            End If
        End If
        ' The DEMO edition skips the license file entirely. Otherwise "error" ends the program,
        ' and "czekaj" leaves the RamkaSecure panel visible and returns before any database work,
        ' waiting for Klawisz_potwierdzenie_Click.
        If Jaki_Rodzaj_programu = "DEMO" Then
        Else
            Zabezpieczenie_elarminit()
            If Elarminit = "error" Then
                MsgBox(Komunikat_int, MsgBoxStyle.Critical, "Zalvanix")
                End
            ElseIf Elarminit = "czekaj" Then
                RamkaSecure.Visible = True
                Exit Sub
            End If
        End If
        ' GetSetting reads the per-user Visual Basic settings area of the registry and returns the
        ' given default, an empty string, when the value was never saved.
        Port = GetSetting("Zalvanix", "Properties", "Port", "")
        PortCz = GetSetting("Zalvanix", "Properties", "PortCz", "")
        Refresh()

        Autonumer = "99999"
        patrz_czy_ok = "0"

        ''________________________________________________________________________________________
        ''stworzenie tabel systemowych jeżeli nie istnieją np jeszcze nie ma tabeli gate

        rekord = 0
        'sprawdz czy jest baza zalvanix.mdb
        Pole_ADO = New Connection
        ' If Open fails, the error is skipped and State stays adStateClosed; that is how the next
        ' test detects a missing or unreadable database file.
        Pole_ADO.Open(string_bazy, "", "")
        patrz_czy_ok = Pole_ADO.State

        ' patrz_czy_ok already holds the connection state, so the probe connection can be closed
        ' before the decision.
        Pole_ADO.Close()
        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then

            MsgBox("Brak dostępu do bazy danych", vbCritical, "Zalvanix")
            ' Answering Yes copies the Wz.mdb template into place, but only while the marker file
            ' exists. Every branch ends the program, so the new database is first opened on the
            ' next start.
            rekord = MsgBox("Program nie może odnaleźć pliku bazy danych" + vbCrLf + "Czy chcesz otworzyć nową bazę?", MsgBoxStyle.YesNo, "Zalvanix")
            If rekord = MsgBoxResult.Yes Then
                If My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\tworzenie_baz.txt") Then
                    FileCopy(My.Computer.FileSystem.CurrentDirectory + "\Wz.mdb", FolderPlikow + "\zalvanix.mdb")
                Else
                    MsgBox("Brak pliku tworzenie_baz.txt", MsgBoxStyle.Critical, "Zalvanix")
                    End
                End If
            Else
                Me.Close()
                End
            End If
            MsgBox("Baza została utworzona, proszę ponownie uruchomić program", MsgBoxStyle.Information, "Zalvanix")
            Me.Close()
            End
        End If
        'tabela gate()___________________________________________________________________________
        Pole_ADO = New Connection
        ' This single connection serves the whole table pass and is closed at Koniec_tabel or
        ' Blad_tabel.
        Pole_ADO.Open(string_bazy, "", "")

        ado_recordsetXX = New Recordset

        ado_recordsetXX.ActiveConnection = Pole_ADO

        ' Opening a table by name doubles as an existence test: for a missing table Open fails,
        ' the error is skipped, and State stays closed, which later leads to CREATE TABLE.
        ado_recordsetXX.Open("gate", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        patrz_czy_ok = ado_recordsetXX.State

        'tworzenie tabeli gate "Bramy"
        '-----------------------------------dodawanie nowego pola KameraIP---------------------------------
        If patrz_czy_ok = ObjectStateEnum.adStateOpen Then
            ' Fields.Item on a missing column raises an error that is skipped, so the variable
            ' keeps its previous value. It starts empty, and at each later check it still holds
            ' the previous column's name. A missing column therefore always compares unequal: a
            ' missing KameraTyp leaves "KameraIP", which differs from "KameraTyp".
            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("KameraIP").Name)
            If Sprawdz_czy_pole_istnieje <> "KameraIP" Then
                ' The recordset is closed before the ALTER so the table is not held open while its
                ' schema changes. It is then reopened so the following Fields lookups see the new
                ' column; every column check below uses the same close, alter and reopen order.
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE gate ADD KameraIP NVarChar(20) NULL")
                ado_recordsetXX.Open("gate", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            '-----------------------------------dodawanie nowego pola KameraTyp---------------------------------
            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("KameraTyp").Name)
            If Sprawdz_czy_pole_istnieje <> "KameraTyp" Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE gate ADD KameraTyp NVarChar(3) NULL")
                ado_recordsetXX.Open("gate", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            '-----------------------------------tu kończy się dodawanie dwóch nowych pól-------------------------------------------
        End If
        ado_recordsetXX.Close()
        ' A missing gate table is created only while the marker file exists; otherwise control
        ' jumps to Blad_tabel, which closes the connection and ends the program.
        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then
            If Not My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\tworzenie_baz.txt") Then
                MsgBox("Brak tabeli gate - nie można jej utworzyć ponieważ brakuje pliku tworzenie_baz.txt" & vbCrLf & "Jeżeli tabela istnieje proszę ją udostępnić dla tego użytkownika.", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Blad_tabel
                'False - nie znaleziono pliku tworzenie_baz.txt             
            End If
            '-----------------------------------tworzenie tabeli gate-------------------------------------------
            CmdStr = "CREATE TABLE gate " + _
                                           "(Lp int IDENTITY," + _
                                           "Num NVarChar(3) NULL," + _
                                           "Nazwa NVarChar(20) NULL," + _
                                           "Status NVarChar(3) NULL," + _
                                           "Typ NVarChar(8) NULL," + _
                                           "Par1 NVarChar(3) NULL," + _
                                           "Par2 NVarChar(3) NULL," + _
                                           "Par3 NVarChar(3) NULL," + _
                                           "Par4 NVarChar(3) NULL," + _
                                           "Par5 NVarChar(3) NULL," + _
                                           "Par6 NVarChar(3) NULL," + _
                                           "HI NVarChar(3) NULL," + _
                                           "LO NVarChar(3) NULL," + _
                                           "Wjazd NVarChar(10) NULL," + _
                                           "Ln0 NVarChar(20) NULL," + _
                                           "Ln1 NVarChar(20) NULL," + _
                                           "Ln2 NVarChar(20) NULL," + _
                                           "Ln3 NVarChar(20) NULL," + _
                                           "Ln4 NVarChar(20) NULL," + _
                                           "Ln5 NVarChar(20) NULL," + _
                                           "Ln6 NVarChar(20) NULL," + _
                                           "Ln7 NVarChar(20) NULL," + _
                                           "Transmisja NVarChar(20) NULL," + _
                                           "Adres NVarChar(20) NULL," + _
                                           "Kamera NVarChar(20) NULL)"
            Pole_ADO.Execute(CmdStr)
        End If
        patrz_czy_ok = 0
        'tabela info()___________________________________________________________________________

        ado_recordsetXX = New Recordset

        ado_recordsetXX.ActiveConnection = Pole_ADO

        ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        patrz_czy_ok = ado_recordsetXX.State
        ' Unlike the other checks, this one removes a column: Rez1 is dropped when present. If it
        ' is absent, the variable keeps a name from an earlier check, which is not "Rez1", so
        ' nothing is dropped.
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Rez1").Name)
        If Sprawdz_czy_pole_istnieje = "Rez1" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info DROP COLUMN Rez1")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        ''''''''''''dodawanie nowego pola CzytaProgram
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("CzytaProgram").Name)
        If Sprawdz_czy_pole_istnieje <> "CzytaProgram" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD CzytaProgram NVarChar(3) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        ''''''''''''dodawanie nowego pola Opis w tabeli info
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis_A").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis_A" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis_A NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis_B").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis_B" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis_B NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis_C").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis_C" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis_C NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis_D").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis_D" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis_D NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis_E").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis_E" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis_E NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Opis_F").Name)
        If Sprawdz_czy_pole_istnieje <> "Opis_F" Then
            ado_recordsetXX.Close()
            Pole_ADO.Execute("ALTER TABLE info ADD Opis_F NVarChar(50) NULL")
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        ado_recordsetXX.Close()
        ' A missing info table is created without the marker-file check. It then gets one row
        ' added by AddNew and Update with every column NULL, so the table starts with exactly one
        ' record.
        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then
            CmdStr = "CREATE TABLE info" +
                                                                "(Lp int IDENTITY," +
                                                                "RodzajOdczytu NVarChar(2) NULL," +
                                                                "Odstepy NVarChar(10) NULL," +
                                                                "Godzina NVarChar(10) NULL," +
                                                                "CzytaProgram NVarChar(3) NULL," +
                                                                 "Opis NVarChar(50) NULL," +
                                                                "Opis_A NVarChar(50) NULL," +
                                                                "Opis_B NVarChar(50) NULL," +
                                                                "Opis_C NVarChar(50) NULL," +
                                                                "Opis_D NVarChar(50) NULL," +
                                                                "Opis_E NVarChar(50) NULL," +
                                                                "Opis_F NVarChar(50) NULL)"
            Pole_ADO.Execute(CmdStr)
            Sleep(100)
            ado_recordsetXX.Open("info", Pole_ADO, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Update()
            ado_recordsetXX.Close()
        End If

        'tabela zaloga_________________________________________________________________________
        ado_recordsetXX = New Recordset
        ado_recordsetXX.ActiveConnection = Pole_ADO

        ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        patrz_czy_ok = ado_recordsetXX.State
        If ado_recordsetXX.State = ObjectStateEnum.adStateOpen Then
            ' The card number columns NumKarty, PopKarta and PinKarta are widened to NVarChar(14)
            ' whenever their defined size differs from 14, the width used in CREATE TABLE zaloga.
            If ado_recordsetXX.Fields.Item("NumKarty").DefinedSize <> 14 Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ALTER COLUMN NumKarty NVarChar(14)")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            If ado_recordsetXX.Fields.Item("PopKarta").DefinedSize <> 14 Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ALTER COLUMN PopKarta NVarChar(14)")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            If ado_recordsetXX.Fields.Item("PinKarta").DefinedSize <> 14 Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ALTER COLUMN PinKarta NVarChar(14)")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            '=====================================================================================================
            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Uwagi").Name)
            If Sprawdz_czy_pole_istnieje <> "Uwagi" Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ADD Uwagi NVarChar(50) NULL")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            '====================================================================================================

            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("KD").Name)
            If Sprawdz_czy_pole_istnieje <> "KD" Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ADD KD NVarChar(3) NULL")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' After KD is added, each existing row is set to "tak" one record at a time with
                ' Update, so no employee is left with NULL. RCP and Przepustki below are filled
                ' the same way with "nie".
                Do While ado_recordsetXX.State = ObjectStateEnum.adStateOpen AndAlso Not ado_recordsetXX.EOF
                    ado_recordsetXX.Fields.Item("KD").Value = "tak"
                    ado_recordsetXX.Update()
                    ado_recordsetXX.MoveNext()
                Loop
            End If
            '-----------------------------------dodawanie nowego pola doRCP-------------------------------------------
            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("RCP").Name)
            If Sprawdz_czy_pole_istnieje <> "RCP" Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ADD RCP NVarChar(3) NULL")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                Do While ado_recordsetXX.State = ObjectStateEnum.adStateOpen AndAlso Not ado_recordsetXX.EOF
                    ado_recordsetXX.Fields.Item("RCP").Value = "nie"
                    ado_recordsetXX.Update()
                    ado_recordsetXX.MoveNext()
                Loop
            End If
            '-----------------------------------dodawanie nowego pola doPrzepustki-------------------------------------------
            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Przepustki").Name)
            If Sprawdz_czy_pole_istnieje <> "Przepustki" Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE zaloga ADD Przepustki NVarChar(3) NULL")
                ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                Do While ado_recordsetXX.State = ObjectStateEnum.adStateOpen AndAlso Not ado_recordsetXX.EOF()
                    ado_recordsetXX.Fields.Item("Przepustki").Value = "nie"
                    ado_recordsetXX.Update()
                    ado_recordsetXX.MoveNext()
                Loop
            End If
            '=====================================================================================================
            '=====================================================================================================
            Dim ado_recordsetX_Gate As Recordset
            ' zaloga needs one column per gate line, named L0, L1 and so on up to the highest line
            ' number found in gate.
            Dim Ostatnie_Lp_Gate As Integer = 0
            Dim linia As Integer
            Dim nazwa_linii As String
            Dim sqlX_gate As String = "SELECT * FROM gate ORDER BY Lp"

            ado_recordsetX_Gate = New Recordset
            ado_recordsetX_Gate.ActiveConnection = Pole_ADO

            ado_recordsetX_Gate.Open(sqlX_gate, Pole_ADO, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


            ' Rows are sorted by Lp and the Num of the last one is taken, so the limit comes from
            ' the row with the largest Lp, not necessarily the largest Num. For an empty gate
            ' table, or a NULL Num, MoveLast or CInt fails silently and the limit stays 0.
            ado_recordsetX_Gate.MoveLast()
            Ostatnie_Lp_Gate = CInt(ado_recordsetX_Gate.Fields.Item("Num").Value)
            ado_recordsetX_Gate.Close()

            ' Example: a last Num of "3" makes the loop check L0 through L3, four columns, each
            ' added as NVarChar(8) if missing. The name test relies on the same skipped-error
            ' behaviour as the column checks above.
            For linia = 0 To Ostatnie_Lp_Gate

                nazwa_linii = ado_recordsetXX.Fields.Item("L" & linia).Name
                If nazwa_linii <> "L" & linia Then
                    ado_recordsetXX.Close()
                    Pole_ADO.Execute("ALTER TABLE zaloga ADD L" & linia & " NVarChar(8) NULL")
                    ado_recordsetXX.Open("zaloga", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                End If
            Next
        End If
        ado_recordsetXX.Close()
        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then
            'tabela zaloga
            If Not My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\tworzenie_baz.txt") Then
                MsgBox("Brak tabeli zaloga - nie można jej utworzyć ponieważ brakuje pliku tworzenie_baz.txt" & vbCrLf & "Jeżeli tabela istnieje proszę ją udostępnić dla tego użytkownika.", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Blad_tabel
                'False - nie znaleziono pliku tworzenie_baz.txt             
            End If
            ' The CREATE statement already has 14-character card columns and KD, RCP and
            ' Przepustki, so a new table needs none of the upgrades above. The L columns are not
            ' in it; the check above adds them on a later start, once zaloga exists.
            CmdStr = "CREATE TABLE zaloga " + _
                                           "(Lp int IDENTITY," + _
                                           "Nazwisko NVarChar(40) NULL," + _
                                           "Imie NVarChar(20) NULL," + _
                                           "Dzial NVarChar(20) NULL," + _
                                           "NumKarty NVarChar(14) NULL," + _
                                           "PopKarta NVarChar(14) NULL," + _
                                           "DataZatr NVarChar(10) NULL," + _
                                           "DataZwol NVarChar(10) NULL," + _
                                           "Szablon NVarChar(20) NULL," + _
                                           "Stanow NVarChar(20) NULL," + _
                                           "Zawod NVarChar(20) NULL," + _
                                           "NIP NVarChar(13) NULL," + _
                                           "Pesel NVarChar(11) NULL," + _
                                           "Poczta NVarChar(10) NULL," + _
                                           "Miasto NVarChar(20) NULL," + _
                                           "Adres NVarChar(50) NULL," + _
                                           "Urlop NVarChar(2) NULL," + _
                                           "Telefon NVarChar(20) NULL," + _
                                           "Mail NVarChar(40) NULL," + _
                                           "Uwagi NVarChar(50) NULL," + _
                                           "Error NVarChar(20) NULL," + _
                                           "Akt NVarChar(5) NULL," + _
                                           "Blk NVarChar(5) NULL," + _
                                           "Czas NVarChar(15) NULL," + _
                                           "Progr NVarChar(5) NULL," + _
                                           "Dane NVarChar(20) NULL," + _
                                           "LiniaWej NVarChar(3) NULL," + _
                                           "Przejscia NVarChar(20) NULL," + _
                                           "Wazna NVarChar(10) NULL," + _
                                           "PinStatus NVarChar(2) NULL," + _
                                           "PinKod NVarChar(30) NULL," + _
                                           "PinKarta NVarChar(14) NULL," + _
                                           "Uwagi1 NVarChar(50) NULL," + _
                                           "Uwagi2 NVarChar(50) NULL," + _
                                           "Uwagi3 NVarChar(50) NULL," + _
                                           "KodExportu NVarChar(20) NULL," + _
                                           "KD NVarChar(3) NULL," + _
                                           "RCP NVarChar(3) NULL," + _
                                           "Przepustki NVarChar(3) NULL)"
            Pole_ADO.Execute(CmdStr)
        End If
        ado_recordsetXX = New Recordset
        ado_recordsetXX.ActiveConnection = Pole_ADO

        ado_recordsetXX.Open("raport", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        patrz_czy_ok = ado_recordsetXX.State
        ' raport gets an identity Lp column when it has none. NrKarty is widened to 14 only when
        ' its defined size is exactly 8; other sizes are left as they are.
        If ado_recordsetXX.State = ObjectStateEnum.adStateOpen Then
            Sprawdz_czy_pole_istnieje = (ado_recordsetXX.Fields.Item("Lp").Name)
            If Sprawdz_czy_pole_istnieje <> "Lp" Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE raport ADD Lp int IDENTITY")
                ado_recordsetXX.Open("raport", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            If ado_recordsetXX.Fields.Item("NrKarty").DefinedSize = 8 Then
                ado_recordsetXX.Close()
                Pole_ADO.Execute("ALTER TABLE raport ALTER COLUMN NrKarty NVarChar(14)")
                ado_recordsetXX.Open("raport", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
        End If
        ado_recordsetXX.Close()

        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then
            'tabela raport
            If Not My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\tworzenie_baz.txt") Then
                MsgBox("Brak tabeli raport - nie można jej utworzyć ponieważ brakuje pliku tworzenie_baz.txt" & vbCrLf & "Jeżeli tabela istnieje proszę ją udostępnić dla tego użytkownika.", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Blad_tabel
                'False - nie znaleziono pliku tworzenie_baz.txt             
            End If
            CmdStr = "CREATE TABLE raport " + _
                                       "(Lp int IDENTITY," + _
                                       "NrKarty NVarChar(14) NULL," + _
                                       "Data NVarChar(8) NULL," + _
                                       "Godzina NVarChar(4) NULL," + _
                                       "Linia NVarChar(3) NULL," + _
                                       "GS NVarChar(2) NULL," + _
                                       "Zdarz NVarChar(2) NULL," + _
                                       "Typ NVarChar(2) NULL," + _
                                       "Uwagi NVarChar(5) NULL)"
            Pole_ADO.Execute(CmdStr)
        End If
        'tabela dzial_______________________________________________________________________________
        ado_recordsetXX = New Recordset
        ado_recordsetXX.ActiveConnection = Pole_ADO

        ado_recordsetXX.Open("dzial", Pole_ADO, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        patrz_czy_ok = ado_recordsetXX.State

        ado_recordsetXX.Close()
        ' dzial is created without the marker-file check and holds only a name column besides Lp.
        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then

            CmdStr = "CREATE TABLE dzial " + _
                                           "(Lp int IDENTITY," + _
                                           "Nazwa NVarChar(20) NULL)"
            Pole_ADO.Execute(CmdStr)
        End If
        'tabela foto		
        '===========================================================================
        ado_recordsetXX = New Recordset
        ado_recordsetXX.ActiveConnection = Pole_ADO

        ado_recordsetXX.Open("foto", Pole_ADO, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        patrz_czy_ok = ado_recordsetXX.State

        ado_recordsetXX.Close()

        'tabela foto 
        If patrz_czy_ok = ObjectStateEnum.adStateClosed Then
            If Not My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\tworzenie_baz.txt") Then
                MsgBox("Brak tabeli foto - nie można jej utworzyć ponieważ brakuje pliku tworzenie_baz.txt" & vbCrLf & "Jeżeli tabela istnieje proszę ją udostępnić dla tego użytkownika.", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Blad_tabel
                'False - nie znaleziono pliku tworzenie_baz.txt             
            End If

            CmdStr = "CREATE TABLE foto " + _
                                       "(Num NVarChar(3) NULL," + _
                                       "Stan NVarChar(15) NULL," + _
                                       "X NVarChar(10) NULL," + _
                                       "Y NVarChar(10) NULL," + _
                                       "Czcionka NVarChar(50) NULL," + _
                                       "Wielkosc NVarChar(5) NULL," + _
                                       "Styl NVarChar(20) NULL," + _
                                       "Tekst NVarChar(50) NULL)"
            Pole_ADO.Execute(CmdStr)
            Sleep(300)
            ado_recordsetXX.Open("foto", Pole_ADO, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "0"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "54,00"
            ado_recordsetXX.Fields.Item("Y").Value = "12,00"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "1"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "3,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Fields.Item("Tekst").Value = "ZALVANIX"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "2"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "6,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Fields.Item("Tekst").Value = "00-000 Miastowo"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "3"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "9,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Fields.Item("Tekst").Value = "ul.Przykładowa 1"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "4"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "12,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Fields.Item("Tekst").Value = "tel/fax 00 000 00 00"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "5"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "15,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Fields.Item("Tekst").Value = "www.firma.example"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "6"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "18,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Fields.Item("Tekst").Value = "biuro@firma.example"
            ado_recordsetXX.Update()

            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "7"
            ado_recordsetXX.Fields.Item("Stan").Value = "0"
            ado_recordsetXX.Fields.Item("X").Value = "1,00"
            ado_recordsetXX.Fields.Item("Y").Value = "1,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "7"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "8"
            ado_recordsetXX.Fields.Item("Stan").Value = "0"
            ado_recordsetXX.Fields.Item("X").Value = "1,00"
            ado_recordsetXX.Fields.Item("Y").Value = "1,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "7"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()

            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "9"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "53,00"
            ado_recordsetXX.Fields.Item("Y").Value = "42,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Times Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "10"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "10"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "53,00"
            ado_recordsetXX.Fields.Item("Y").Value = "45,50"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Times Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "10"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "11"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "53,00"
            ado_recordsetXX.Fields.Item("Y").Value = "49,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Times Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "9"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "12"
            ado_recordsetXX.Fields.Item("Stan").Value = "0"
            ado_recordsetXX.Fields.Item("X").Value = "1,00"
            ado_recordsetXX.Fields.Item("Y").Value = "1,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "7"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "13"
            ado_recordsetXX.Fields.Item("Stan").Value = "1"
            ado_recordsetXX.Fields.Item("X").Value = "6,00"
            ado_recordsetXX.Fields.Item("Y").Value = "49,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial Bold"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "8"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "14"
            ado_recordsetXX.Fields.Item("Stan").Value = "0"
            ado_recordsetXX.Fields.Item("X").Value = "1,00"
            ado_recordsetXX.Fields.Item("Y").Value = "1,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "7"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "15"
            ado_recordsetXX.Fields.Item("Stan").Value = "0"
            ado_recordsetXX.Fields.Item("X").Value = "1,00"
            ado_recordsetXX.Fields.Item("Y").Value = "1,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "7"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.AddNew()
            ado_recordsetXX.Fields.Item("Num").Value = "16"
            ado_recordsetXX.Fields.Item("Stan").Value = "0"
            ado_recordsetXX.Fields.Item("X").Value = "1,00"
            ado_recordsetXX.Fields.Item("Y").Value = "1,00"
            ado_recordsetXX.Fields.Item("Czcionka").Value = "Arial"
            ado_recordsetXX.Fields.Item("Wielkosc").Value = "7"
            ado_recordsetXX.Fields.Item("Styl").Value = "Regular"
            ado_recordsetXX.Update()
            ado_recordsetXX.Close()
        End If
        ' Deleting the marker ends the creation window. Later starts can still add columns and
        ' create info and dzial, but a missing gate, zaloga, raport or foto table then leads to
        ' Blad_tabel.
        If My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\tworzenie_baz.txt") Then
            Kill(FolderPlikow + "\KD30\tworzenie_baz.txt")
        End If
        GoTo Koniec_tabel
' Blad_tabel is reached only by GoTo after a table could not be created; it closes the connection
' and ends the process, while Koniec_tabel is the normal exit that leaves the form open.
Blad_tabel: Pole_ADO.Close()
        Pole_ADO = Nothing
        End
Koniec_tabel: Pole_ADO.Close()
        Pole_ADO = Nothing
    End Sub

    ''' <summary>
    ''' End stops the process immediately, without FormClosing events for this or any other open
    ''' form.
    ''' </summary>
    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        End
    End Sub
    ''' <summary>
    ''' Unlock handler for the expired-license panel. Each of the first six characters of Text_blok
    ''' goes through Koduj, and the results are joined into Znak, which must equal Text_rozb
    ''' exactly. Mid past the end of the text returns "", and Koduj leaves Kdd unchanged for
    ''' anything but a digit. A short challenge therefore repeats the last encoded digit.
    ''' </summary>
    Private Sub Klawisz_potwierdzenie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_potwierdzenie.Click
        On Error Resume Next
        Dana = Text_blok.Text
        Znak = ""
        Kd = Mid(Dana, 1, 1)
        Koduj()
        Znak = Znak + Kdd
        Kd = Mid(Dana, 2, 1)
        Koduj()
        Znak = Znak + Kdd
        Kd = Mid(Dana, 3, 1)
        Koduj()
        Znak = Znak + Kdd
        Kd = Mid(Dana, 4, 1)
        Koduj()
        Znak = Znak + Kdd
        Kd = Mid(Dana, 5, 1)
        Koduj()
        Znak = Znak + Kdd
        Kd = Mid(Dana, 6, 1)
        Koduj()
        Znak = Znak + Kdd
        ' On a match only the date field is replaced. Characters 1–14 and 23–32 are kept, and
        ' 42997169 is written at 15–22, the value that Zabezpieczenie_elarminit treats as "no
        ' expiry test". That gives 14 + 8 + 10 = 32 characters, plus the 4-character SZYFR_CCITT
        ' result: the 36 the validator requires.
        If Znak = Text_rozb.Text Then
            'zapisz elarminit.txt
            FileOpen(1, FolderPlikow + "\KD30\elarminit.txt", OpenMode.Input)
            Dim Plik_czas, Plik_roboczy As String
            Plik_czas = ""
            ' Input reads one delimited field, so the license line must contain no comma or quote,
            ' otherwise Plik_czas holds only its first part.
            Input(1, Plik_czas)
            FileClose(1)
            Plik_roboczy = Mid(Plik_czas, 1, 14) + "42997169" + Mid(Plik_czas, 23, 10)
            Sleep(100)
            Plik_czas = Plik_roboczy & SZYFR_CCITT(Plik_roboczy)
            FileOpen(1, FolderPlikow + "\KD30\elarminit.txt", OpenMode.Output)
            PrintLine(1, Plik_czas)
            FileClose(1)
            ' Both outcomes end the program; the rewritten file is validated on the next start.
            MsgBox("Prosze ponownie uruchomić program", vbInformation, "Zalvanix")
            End
        Else
            MsgBox("ERROR", vbCritical, "Zalvanix")
            End
        End If
    End Sub
    ''' <summary>
    ''' Counts ticks from 0, the Integer default; nothing here resets CzasPin. On the tick where it
    ''' reaches 31 the timer stops and the program ends, so the limit is 31 timer intervals,
    ''' whatever the Interval is.
    ''' </summary>
    Private Sub TimerPinKod_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerPinKod.Tick
        On Error Resume Next
        CzasPin = CzasPin + 1
        If CzasPin > 30 Then
            TimerPinKod.Enabled = False
            End
        End If
    End Sub
    ''' <summary>
    ''' Polls a card reader on the serial port named by PortCz. It opens the port, writes an
    ''' eight-byte request, waits 20 ms and takes eight reply bytes only when at least eight have
    ''' arrived. KartaX is then built from reply bytes 2 to 5, counted from zero, each passed
    ''' through Dec_Hex.
    ''' </summary>
    Private Sub Czytnik_kart_USB_odczyt_karty()
        On Error Resume Next
        Dim ByteData As Byte()
        Dim X_Data As String
        Dim Data_0, Data_1, Data_2, Data_3 As String
        Dim Data_4, Data_5, Data_6, Data_7 As String
        ' Each byte slot defaults to "0", so a short or missing reply yields KartaX from four
        ' Dec_Hex("0") results.
        Data_0 = "0"
        Data_1 = "0"
        Data_2 = "0"
        Data_3 = "0"
        Data_4 = "0"
        Data_5 = "0"
        Data_6 = "0"
        Data_7 = "0"
        SerialPortCzytnik.PortName = PortCz
        SerialPortCzytnik.Open()
        ' The request is built as a string and converted with Encoding.Default, which gives one
        ' byte per character, eight in all, when that code page is single-byte.
        X_Data = Chr(235) & Chr(187) & Chr(155) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0)
        ByteData = System.Text.Encoding.Default.GetBytes(X_Data)
        SerialPortCzytnik.Write(ByteData, 0, ByteData.Length)
        Sleep(20)
        If SerialPortCzytnik.BytesToRead >= 8 Then
            ' ReadByte returns an Integer from 0 to 255, which is stored here as its decimal text
            ' (171 becomes "171") before Dec_Hex receives it.
            Data_0 = SerialPortCzytnik.ReadByte
            Data_1 = SerialPortCzytnik.ReadByte
            Data_2 = SerialPortCzytnik.ReadByte
            Data_3 = SerialPortCzytnik.ReadByte
            Data_4 = SerialPortCzytnik.ReadByte
            Data_5 = SerialPortCzytnik.ReadByte
            Data_6 = SerialPortCzytnik.ReadByte
            Data_7 = SerialPortCzytnik.ReadByte
        End If
        SerialPortCzytnik.Close()
        ' If the port cannot be opened, the write and reads fail silently, and KartaX is built
        ' from the "0" defaults.
        KartaX = Dec_Hex(Data_2) & Dec_Hex(Data_3) & Dec_Hex(Data_4) & Dec_Hex(Data_5)
    End Sub
    '===========================procedura zabezpieczenia elarminit.txt - szukaj we wszystkich napędach=========================================
    Private Sub Zabezpieczenie_elarminit()
        ' Validates elarminit.txt in KD30 and sets Elarminit and the Szyfr_* module values. The
        ' file holds one 36-character line: a 32-character body plus a 4-character checksum. If
        ' the file is absent, the roots of drives A to R, skipping Q, are searched in that order,
        ' and the first copy found is copied into KD30. Each failed check sets Komunikat_int and
        ' returns with Elarminit still "error".
        On Error Resume Next
        Dim Plik_czas As String
        Dim Plik_roboczy As String
        Dim Liczba_znakow As Integer
        Dim Drive_info As DriveInfo
        ' "error" is the default, so every early Exit Sub reports failure and only the last line
        ' sets "ok". The Szyfr_* values stay "0" when their code in the file is not recognised.
        Elarminit = "error"
        Szyfr_Bazy = "0"
        Szyfr_Wersja = "0"
        Szyfr_Stanowisk = "0"
        Szyfr_Osob = "0"
        Szyfr_Przejsc = "0"
        If Not My.Computer.FileSystem.FileExists(FolderPlikow + "\KD30\elarminit.txt") Then
            '-----------------------------------------------
            Drive_info = My.Computer.FileSystem.GetDriveInfo("A:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("A:\" + "elarminit.txt") Then
                    FileCopy("A:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            '------------------------------------------------------------
            Drive_info = My.Computer.FileSystem.GetDriveInfo("B:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("B:\" + "elarminit.txt") Then
                    FileCopy("B:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            '------------------------------------------------------------
            Drive_info = My.Computer.FileSystem.GetDriveInfo("C:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("C:\" + "elarminit.txt") Then
                    FileCopy("C:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("D:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("D:\" + "elarminit.txt") Then
                    FileCopy("D:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("E:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("E:\" + "elarminit.txt") Then
                    FileCopy("E:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("F:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("F:\" + "elarminit.txt") Then
                    FileCopy("F:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("G:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("G:\" + "elarminit.txt") Then
                    FileCopy("G:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("H:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("H:\" + "elarminit.txt") Then
                    FileCopy("H:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("I:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("I:\" + "elarminit.txt") Then
                    FileCopy("I:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("J:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("J:\" + "elarminit.txt") Then
                    FileCopy("J:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("K:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("K:\" + "elarminit.txt") Then
                    FileCopy("K:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("L:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("L:\" + "elarminit.txt") Then
                    FileCopy("L:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("M:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("M:\" + "elarminit.txt") Then
                    FileCopy("M:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("N:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("N:\" + "elarminit.txt") Then
                    FileCopy("N:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("O:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("O:\" + "elarminit.txt") Then
                    FileCopy("O:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("P:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("P:\" + "elarminit.txt") Then
                    FileCopy("P:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            Drive_info = My.Computer.FileSystem.GetDriveInfo("R:\")
            If Drive_info.IsReady Then
                If My.Computer.FileSystem.FileExists("R:\" + "elarminit.txt") Then
                    FileCopy("R:\" + "elarminit.txt", FolderPlikow + "\KD30\" + "elarminit.txt")
                    GoTo oox
                End If
            End If
            '--------------------------------------------
            Komunikat_int = "Plik elarminit.txt który znajduje się na płycie instalacyjnej" & vbCrLf & "proszę skopiować do katalogu C:\Zalvanix\KD30"
            Exit Sub
        End If
oox:
        FileOpen(1, FolderPlikow + "\KD30\" + "elarminit.txt", OpenMode.Input)
        Plik_roboczy = ""
        Input(1, Plik_roboczy)
        FileClose(1)
        ' Layout of the line: characters 1–32 are the body and 33–36 the SZYFR_CCITT value of that
        ' body. Within the body, 5–6 are the edition code, 7–14 the version field, 15–22 the date
        ' field and 23–32 the feature codes.
        Liczba_znakow = Len(Plik_roboczy)
        If Liczba_znakow <> 36 Then
            Komunikat_int = "Błąd w pliku elarminit - niewłaściwa długośc pliku"
            Exit Sub
        End If
        Plik_czas = Mid(Plik_roboczy, 1, 32)
        ' A change to any body character changes the checksum, so an edit is rejected here unless
        ' SZYFR_CCITT is recomputed and written with it.
        If Mid(Plik_roboczy, 33, 4) <> SZYFR_CCITT(Plik_czas) Then
            Komunikat_int = "Błąd w pliku elarminit - dokonano zmian w liczbie kontrolnej"
            Exit Sub
        End If
        If Mid(Plik_roboczy, 5, 2) <> RodzajProgramu Then
            Komunikat_int = "Błąd w pliku elarminit - rodzaj programu"
            Exit Sub
        End If
        ' The version field is converted to an integer and reduced by a fixed offset. The result,
        ' as text, must equal WersjaProgramu exactly, so a build accepts only files made for its
        ' own version string.
        If CStr(CInt(Mid(Plik_roboczy, 7, 8)) - 11307050) <> WersjaProgramu Then
            Komunikat_int = "Błąd w pliku elarminit - wersja programu"
            Exit Sub
        End If
        'data z pliku elarminit
        If Mid(Plik_roboczy, 15, 8) = "42997169" Then
        Else
            Dim Dpom_int As Integer
            ' Any other value minus a fixed offset is taken as a yyyymmdd number. Today is put in
            ' the same form from characters 1–4, 6–7 and 9–10 of CStr(Today), which assumes a
            ' year-month-day short date with one-character separators. Only a today strictly later
            ' than the limit counts as expired.
            Dpom_int = CInt(Mid(Plik_roboczy, 15, 8)) - 22406040
            If CInt(Mid(CStr(Today), 1, 4) & Mid(CStr(Today), 6, 2) & Mid(CStr(Today), 9, 2)) > Dpom_int Then
                RamkaSecure.Location = New Point(0, 0)
                RamkaSecure.Visible = True
                Me.Refresh()
                ' The challenge comes from DateAndTime.Timer, seconds since midnight with a
                ' fraction. Its characters are read backwards with commas dropped, then padded to
                ' six with fixed digits or cut to six. Example: "4529,5" gives "59254", five
                ' characters, which becomes "592549". A result of one or six characters is kept as
                ' it is.
                Text_blok.Text = CStr(DateAndTime.Timer)
                Liczba_znakow = Len(Text_blok.Text)
                Dim reset As String = ""
                Do While Liczba_znakow > 0
                    If Mid(Text_blok.Text, Liczba_znakow, 1) <> "," Then
                        reset = reset + Mid(Text_blok.Text, Liczba_znakow, 1)
                    End If
                    Liczba_znakow = Liczba_znakow - 1
                Loop
                If Len(reset) = 2 Then
                    reset = reset + "5169"
                ElseIf Len(reset) = 3 Then
                    reset = reset + "169"
                ElseIf Len(reset) = 4 Then
                    reset = reset + "69"
                ElseIf Len(reset) = 5 Then
                    reset = reset + "9"
                ElseIf Len(reset) > 6 Then
                    reset = Mid(reset, 1, 6)
                End If
                Text_blok.Text = reset
                Text_blok.Refresh()
                ' "czekaj" makes the startup timer return before the database work, leaving the
                ' panel for the user to type the matching code.
                Elarminit = "czekaj"
                Exit Sub
            End If
        End If

        ' Characters 23–32 hold single-character codes at 23 and 24 and two-character codes at 25,
        ' 27, 29 and 31. A recognised code sets one Szyfr_* value, and an unrecognised one leaves
        ' the "0" default. Szyfr_Jezyk is not reset at the start, so it keeps its earlier value.
        If Mid(Plik_roboczy, 23, 1) = "A" Then
            Szyfr_Bazy = "SQL"
        ElseIf Mid(Plik_roboczy, 23, 1) = "B" Then
            Szyfr_Bazy = "MDB"
        End If
        If Mid(Plik_roboczy, 24, 1) = "9" Then
            Szyfr_Wersja = "pelna"
        ElseIf Mid(Plik_roboczy, 24, 1) = "7" Then
            Szyfr_Wersja = "uproszczona"
        End If
        If Mid(Plik_roboczy, 25, 2) = "C1" Then
            Szyfr_Stanowisk = "jednostanowiskowy"
        ElseIf Mid(Plik_roboczy, 25, 2) = "CC" Then
            Szyfr_Stanowisk = "sieciowy"
        End If
        If Mid(Plik_roboczy, 27, 2) = "A0" Then
            Szyfr_Osob = "dowolna"
        ElseIf Mid(Plik_roboczy, 27, 2) = "A5" Then
            Szyfr_Osob = "50"
        End If
        If Mid(Plik_roboczy, 29, 2) = "C8" Then
            Szyfr_Przejsc = "dowolna"
        ElseIf Mid(Plik_roboczy, 29, 2) = "C1" Then
            Szyfr_Przejsc = "1"
        End If
        If Mid(Plik_roboczy, 31, 2) = "EE" Then
            Szyfr_Jezyk = "238"
        End If
        ' Reached only when every check passed and the license has not expired.
        Elarminit = "ok"
    End Sub
    '===================================================================
    Private Sub Koduj()
        ' Replaces the single digit in Kd with its fixed substitute in Kdd; the mapping is a
        ' permutation of 0–9. For anything else, including the empty string, Kdd keeps its
        ' previous value, so the caller receives the prior digit's result again.
        On Error Resume Next
        If Kd = "0" Then
            Kdd = "7"
        ElseIf Kd = "1" Then
            Kdd = "4"
        ElseIf Kd = "2" Then
            Kdd = "9"
        ElseIf Kd = "3" Then
            Kdd = "0"
        ElseIf Kd = "4" Then
            Kdd = "2"
        ElseIf Kd = "5" Then
            Kdd = "3"
        ElseIf Kd = "6" Then
            Kdd = "8"
        ElseIf Kd = "7" Then
            Kdd = "1"
        ElseIf Kd = "8" Then
            Kdd = "5"
        ElseIf Kd = "9" Then
            Kdd = "6"
        End If
    End Sub
    ''' <summary>
    ''' Applies the reverse of the Koduj substitution: for each digit d, Koduj followed by Rozkoduj
    ''' gives d back. Like Koduj, it leaves Kdd untouched for non-digit input.
    ''' </summary>
    Private Sub Rozkoduj()
        On Error Resume Next
        If Kd = "0" Then
            Kdd = "3"
        ElseIf Kd = "1" Then
            Kdd = "7"
        ElseIf Kd = "2" Then
            Kdd = "4"
        ElseIf Kd = "3" Then
            Kdd = "5"
        ElseIf Kd = "4" Then
            Kdd = "1"
        ElseIf Kd = "5" Then
            Kdd = "8"
        ElseIf Kd = "6" Then
            Kdd = "9"
        ElseIf Kd = "7" Then
            Kdd = "0"
        ElseIf Kd = "8" Then
            Kdd = "6"
        ElseIf Kd = "9" Then
            Kdd = "2"
        End If
    End Sub
    '==================================================================================
    Public Function SZYFR_CCITT(ByVal Kod_prog As String)
        ' Computes the 4-character checksum stored in the license line. The text is read two
        ' characters at a time, each pair is passed through Hex_Dec, and its bits are fed in top
        ' bit first. They enter a 16-bit shift register kept as two bytes, R0 high and R1 low,
        ' that start from fixed seed values. When R0's top bit is set before a shift, fixed
        ' constants are XORed into both bytes. Changing any constant changes every checksum and
        ' invalidates existing license files.
        On Error Resume Next
        Dim R1 As Short
        Dim R0 As Short
        R0 = 129
        R1 = 56
        Dim R2 As String
        Dim R3 As String
        Dim H As String
        Dim i, t As Short
        Dim L As Short
        ' Appending four "0" characters, two zero bytes, pushes the last real input bits fully
        ' through the register. For a 32-character body this gives 36 characters, 18 pairs and 144
        ' bit steps.
        Kod_prog = Kod_prog + "0000"
        L = Len(Kod_prog)
        For i = 1 To L Step 2
            H = Mid(Kod_prog, i, 2)
            H = Hex_Dec(H)
            For t = 8 To 1 Step -1
                ' On every shift, R1's top bit moves into R0's low bit and the current input bit
                ' into R1's low bit. In the feedback branch that input bit enters inverted (added
                ' when H is 127 or less), which XORs the feedback into the register's lowest bit.
                If R0 > 127 Then
                    R0 = R0 Xor 136
                    R1 = R1 Xor 16
                    If R1 > 127 Then
                        R0 = (R0 * 2) Mod 256
                        R0 = R0 + 1
                    Else
                        R0 = (R0 * 2) Mod 256
                    End If
                    If CInt(H) > 127 Then
                        R1 = (R1 * 2) Mod 256
                    Else
                        R1 = (R1 * 2) Mod 256
                        R1 = R1 + 1
                    End If
                Else
                    R0 = R0 Xor 0
                    R1 = R1 Xor 0
                    If R1 > 127 Then
                        R0 = (R0 * 2) Mod 256
                        R0 = R0 + 1
                    Else
                        R0 = (R0 * 2) Mod 256
                    End If
                    If CInt(H) > 127 Then
                        R1 = (R1 * 2) Mod 256
                        R1 = R1 + 1
                    Else
                        R1 = (R1 * 2) Mod 256
                    End If
                End If
                ' Doubling modulo 256 shifts the input byte left, so the next bit to process
                ' becomes its top bit, tested by CInt(H) > 127.
                H = (CInt(H) * 2) Mod 256
            Next t
        Next i
        R2 = Hex(R0)
        'dodaje zero, bo funkcja Hex() tego nie robi,
        'a potrzebne jest do dalszych porównań
        While Len(R2) < 2
            R2 = "0" + R2
        End While
        R3 = Hex(R1)
        'dodaje zero, bo funkcja Hex() tego nie robi,
        'a potrzebne jest do dalszych porównań
        While Len(R3) < 2
            R3 = "0" + R3
        End While
        ' The result is always four upper-case hex characters; for example R0 = 10 and R1 = 255
        ' give "0AFF", the width compared with characters 33–36 of the license line.
        SZYFR_CCITT = R2 + R3
    End Function
    ''' <summary>
    ''' Shows Karty modally through its default instance. Close runs after ShowDialog returns so the
    ''' form is closed rather than only hidden, and Refresh repaints the start form.
    ''' </summary>
    Private Sub Klawisz_Karty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Karty.Click
        On Error Resume Next
        Karty.ShowDialog()
        Karty.Close()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as Klawisz_Karty_Click, for Zdarzenia: a modal dialog, then Close and a repaint
    ''' of the start form.
    ''' </summary>
    Private Sub Klawisz_Zdarzenia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zdarzenia.Click
        On Error Resume Next
        Zdarzenia.ShowDialog()
        Zdarzenia.Close()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Same pattern for Archiwum: a modal dialog, closed after it returns, then a repaint of the
    ''' start form.
    ''' </summary>
    Private Sub Klawisz_Archiwum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Archiwum.Click
        On Error Resume Next
        Archiwum.ShowDialog()
        Archiwum.Close()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Same pattern for Konfiguracja, except that the start form is not refreshed afterwards.
    ''' </summary>
    Private Sub Klawisz_Konfiguracja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Konfiguracja.Click
        On Error Resume Next
        Konfiguracja.ShowDialog()
        Konfiguracja.Close()
    End Sub
End Class
