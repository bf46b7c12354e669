''' <summary>
''' Checks the Konfiguracja window's line list on a prepared database that starts with no lines. It
''' covers adding lines, refusing incomplete entries, removing the last line and purging old
''' reports. Dodaj_linie repeats the Dodaj_linie click, name, address and Zapisz sequence, and each
''' test gets its own window, closed afterwards.
''' </summary>
<TestFixture>
Public Class TestyKonfiguracja
    Private Okno As KD30.Konfiguracja

    <SetUp>
    Public Sub Przygotuj()
        Gotowa_baza()
        Okno = Otworz(Of KD30.Konfiguracja)()
    End Sub

    <TearDown>
    Public Sub Zamknij()
        Okno.Close()
    End Sub

    Private Sub Dodaj_linie(ByVal Nazwa As String, ByVal Adres As String)
        Okno.Klawisz_Dodaj_linie.PerformClick()
        Okno.Nazwa_urzadzenia.Text = Nazwa
        Okno.KodIP.Text = Adres
        Okno.Klawisz_Zapisz.PerformClick()
    End Sub

    <Test>
    Public Sub Dodanie_linii_zapisuje_sterownik_i_kolumne_w_zalodze()
        Dodaj_linie("Biuro", "127.0.0.2")
        Dodaj_linie("Hala", "127.0.0.3")
        ' Lines get Num 0 and 1 in the order added, and Transmisja LAN without being asked.
        Assert.That(Zapytanie("SELECT Num, Nazwa, Adres, Transmisja FROM gate ORDER BY Lp"), Iz.EqualTo({
            New Object() {"0", "Biuro", "127.0.0.2", "LAN"}, New Object() {"1", "Hala", "127.0.0.3", "LAN"}}))
        ' Each added line also adds an L column named after its Num to zaloga, here L0 and L1.
        Assert.That(Zapytanie("PRAGMA table_info(zaloga)").Select(Function(w) CStr(w(1))), Has.Member("L0").And.Member("L1"))
        Assert.That(Okno.Parametr.Rows.Count, Iz.EqualTo(2))
    End Sub

    <Test>
    Public Sub Pusta_nazwa_lub_adres_sa_odrzucane()
        Dodaj_linie("", "127.0.0.2")
        Assert.That(Komunikaty.Last(), Does.Contain("nazwę linii"))
        Dodaj_linie("Biuro", "")
        Assert.That(Komunikaty.Last(), Does.Contain("Adres IP"))
        ' Both refused entries left gate empty.
        Assert.That(Zapytanie("SELECT Lp FROM gate"), Iz.Empty)
    End Sub

    <Test>
    Public Sub Usuniecie_ostatniej_linii()
        Dodaj_linie("Biuro", "127.0.0.2")
        Dodaj_linie("Hala", "127.0.0.3")
        Okno.Klawisz_usun_linie.PerformClick()
        ' The button removes the last added line, Hala, leaving Biuro.
        Assert.That(Zapytanie("SELECT Nazwa FROM gate").Single(), Iz.EqualTo({"Biuro"}))
        Assert.That(Okno.Parametr.Rows.Count, Iz.EqualTo(1))
    End Sub

    <Test>
    Public Sub Usuniecie_raportow_starszych_niz_data()
        For Each Dzien In {"20240101", "20240531", "20240601", "20250101"}
            Zapytanie("INSERT INTO raport (NrKarty, Data, Godzina) VALUES (@p0, @p1, @p2)", "11223344", Dzien, "0800")
        Next
        ' Cutoff 1 June 2024 deletes 20240101 and 20240531 but keeps 20240601, so only strictly
        ' earlier dates go.
        Okno.Do_dnia.Value = New Date(2024, 6, 1)
        Okno.Klawisz_Usun_raporty.PerformClick()
        Assert.That(Zapytanie("SELECT Data FROM raport ORDER BY Data").Select(Function(w) w(0)), Iz.EqualTo({"20240601", "20250101"}))
    End Sub
End Class
