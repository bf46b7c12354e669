''' <summary>
''' Covers program start-up. A first run from a clean folder builds the directory tree and the
''' database file. A run on a prepared database has the full table set, adds one L column per line
''' to zaloga and KameraIP to gate. The main window's four buttons each open their window.
''' </summary>
<TestFixture>
Public Class TestyStart

    <Test>
    Public Sub Pierwsze_uruchomienie_tworzy_foldery_i_nowa_baze()
        ' Program kończy się instrukcją End, więc działa jako osobny proces; Enter odpowiada na komunikaty.
        Dim Katalog = Nowy_katalog()
        Dim Proces = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Folder_programu, "KD30.exe") & """") With {.WorkingDirectory = Katalog, .UseShellExecute = False})
        Dim Koniec = DateTime.Now.AddSeconds(60)
        ' Polls once a second for up to 60 seconds, pressing Return each round to dismiss whatever
        ' message box is showing.
        Do Until Proces.WaitForExit(1000) OrElse DateTime.Now > Koniec
            Process.Start("xdotool", "key Return").WaitForExit()
        Loop
        ' Fails if the deadline passed with the program still running.
        Assert.That(Proces.HasExited)
        For Each Folder In {"KD30", "Rptxt", "Fotorejestracja", "Online"}
            Assert.That(Directory.Exists("C:/Zalvanix/" & Folder), Folder)
        Next
        Assert.That(File.Exists("C:/Zalvanix/zalvanix.mdb"))
        ' The tworzenie_baz.txt marker exists after the first run, while the prepared database in
        ' the next test must be without it.
        Assert.That(File.Exists("C:/Zalvanix/KD30/tworzenie_baz.txt"))
    End Sub

    <Test>
    Public Sub Drugie_uruchomienie_tworzy_tabele_a_kolejne_dodaje_kolumny_linii()
        Gotowa_baza()
        Dim Tabele = Zapytanie("SELECT name FROM sqlite_master WHERE type = 'table'").Select(Function(w) CStr(w(0))).ToList()
        Assert.That(Tabele, Has.Member("gate").And.Member("info").And.Member("zaloga").And.Member("raport").And.Member("dzial").And.Member("foto"))
        Assert.That(Zapytanie("SELECT Num FROM foto").Count, Iz.EqualTo(17))
        Assert.That(File.Exists("C:/Zalvanix/KD30/tworzenie_baz.txt"), Iz.False)

        Zapytanie("INSERT INTO gate (Num, Nazwa) VALUES (@p0, @p1), (@p2, @p3)", "0", "Biuro", "1", "Hala")
        Uruchom_start().Close()
        Dim Kolumny = Zapytanie("PRAGMA table_info(zaloga)").Select(Function(w) CStr(w(1))).ToList()
        Assert.That(Kolumny, Has.Member("L0").And.Member("L1").And.No.Member("L2"))
        Assert.That(Zapytanie("PRAGMA table_info(gate)").Select(Function(w) CStr(w(1))), Has.Member("KameraIP"))
    End Sub

    <Test>
    Public Sub Klawisze_otwieraja_okna()
        Gotowa_baza()
        Dim Okno = Uruchom_start()
        ' Window names are registered before the clicks, and Otwarte_okna must list them in click
        ' order.
        Zamykane_okna.AddRange({"Karty", "Zdarzenia", "Archiwum", "Konfiguracja"})
        Okno.Klawisz_Karty.PerformClick()
        Okno.Klawisz_Zdarzenia.PerformClick()
        Okno.Klawisz_Archiwum.PerformClick()
        Okno.Klawisz_Konfiguracja.PerformClick()
        Assert.That(Otwarte_okna, Iz.EqualTo({"Karty", "Zdarzenia", "Archiwum", "Konfiguracja"}))
        Okno.Close()
    End Sub
End Class
