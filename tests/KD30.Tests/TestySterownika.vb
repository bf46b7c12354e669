''' <summary>
''' Runs the configuration, cards and events windows against a simulated controller process at
''' 127.0.0.2. That is the address of the single LAN line seeded in SetUp, together with Nowak's
''' card 0A1B2C3D. SetUp runs start once before launching the simulator so zaloga has its L0 column,
''' and TearDown kills the simulator unless a test already stopped it. Clicking a line in
''' Konfiguracja queries the controller and stores its type, which the Karty window relies on, so
''' most tests begin with Konfiguracja_po_kliknieciu. Przyloz_karte presents a card on a reader and
''' returns "przejście" or "odmowa".
''' </summary>
<TestFixture>
Public Class TestySterownika
    Private Sterownik As Process

    <SetUp>
    Public Sub Przygotuj()
        Gotowa_baza()
        Zapytanie("INSERT INTO gate (Num, Nazwa, Adres, Transmisja, Ln0, Ln1) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", "0", "Biuro", "127.0.0.2", "LAN", "Wejście", "Magazyn")
        Zapytanie("INSERT INTO zaloga (Nazwisko, Imie, NumKarty) VALUES (@p0, @p1, @p2)", "Nowak", "Jan", "0A1B2C3D")
        ' The start run adds the L0 column that card writes later fill.
        Uruchom_start().Close()
        Sterownik = Uruchom_sterownik()
    End Sub

    <TearDown>
    Public Sub Zatrzymaj()
        ' Sterownik_ktory_nie_odpowiada kills the simulator itself, hence the HasExited check.
        If Not Sterownik.HasExited Then Sterownik.Kill()
    End Sub

    Private Function Konfiguracja_po_kliknieciu() As KD30.Konfiguracja
        Dim Okno = Otworz(Of KD30.Konfiguracja)()
        Klik(Okno.Parametr, 0)
        Return Okno
    End Function

    ' Karty z wybraną osobą i linią sterownika, typ E6 ustalony wcześniej w Konfiguracji
    Private Function Karty_osoby_na_linii() As KD30.Karty
        Dim Okno = Otworz(Of KD30.Karty)()
        Klik(Okno.TabelaZa, 0)
        Klik(Okno.Parametr, 0)
        Return Okno
    End Function

    <Test>
    Public Sub Klikniecie_linii_testuje_sterownik_i_czyta_parametry()
        Dim Okno = Konfiguracja_po_kliknieciu()
        Dim Wiersz = Okno.Parametr.Rows(0)
        Assert.That(Wiersz.Cells("Status").Value, Iz.EqualTo("OK"))
        Assert.That(Wiersz.Cells("Urzadzenie").Value, Iz.EqualTo("KD-4"))
        Assert.That(Wiersz.Cells("Data").Value, Iz.EqualTo(Today.ToString("yyyy-MM-dd")))
        ' The seed row has no Typ, so E6 here was written by the click.
        Assert.That(Zapytanie("SELECT Typ FROM gate").Single()(0), Iz.EqualTo("E6"))
        ' Type E6 shows the KD-4 frame, filled with line names from the gate row.
        Assert.That(Okno.FrameKD4.Visible)
        Assert.That(Okno.KD4Ln0.Text, Iz.EqualTo("Wejście"))
        Okno.Close()
    End Sub

    <Test>
    Public Sub Zapis_sterownika_zapisuje_nazwy_i_parametry()
        Dim Okno = Konfiguracja_po_kliknieciu()
        Okno.KD4Ln2.Text = "Hala"
        Okno.KD4_przek1.Text = "3"
        Okno.Klawisz_Zapisz.PerformClick()
        Okno.Close()
        ' Ln2 is saved to gate, and a fresh window and click show przek1 as 3 again.
        Assert.That(Zapytanie("SELECT Ln2 FROM gate").Single()(0), Iz.EqualTo("Hala"))
        Okno = Konfiguracja_po_kliknieciu()
        Assert.That(Okno.KD4_przek1.Text, Iz.EqualTo("3"))
        Okno.Close()
    End Sub

    ' Linia 1 obok linii 10, dodanej wcześniej: odczyt i zapis dotyczą tylko linii 1
    <Test>
    Public Sub Linia_1_nie_jest_mylona_z_linia_10()
        Zapytanie("INSERT INTO gate (Num, Nazwa, Adres, Transmisja, Ln0) VALUES (@p0, @p1, @p2, @p3, @p4), (@p5, @p6, @p7, @p8, @p9)",
                  "10", "Hala", "127.0.0.2", "LAN", "Rampa", "1", "Brama", "127.0.0.2", "LAN", "Furtka")
        Dim Okno = Otworz(Of KD30.Konfiguracja)()
        Klik(Okno.Parametr, 2)
        Assert.That(Okno.KD4Ln0.Text, Iz.EqualTo("Furtka"))
        Okno.KD4Ln2.Text = "Hala"
        Okno.Klawisz_Zapisz.PerformClick()
        SaveSetting("Zalvanix", "Properties", "AdresPROG", "127.0.0.2")
        Klik(Okno.Parametr, 2)
        Okno.KodIP.Text = "127.0.0.3"
        Okno.Klawisz_Zmien_IP.PerformClick()
        Okno.Close()
        Assert.That(Zapytanie("SELECT Num, Ln2, Adres FROM gate WHERE Num <> '0' ORDER BY Lp"),
                    Iz.EqualTo({New Object() {"10", DBNull.Value, "127.0.0.2"}, New Object() {"1", "Hala", "127.0.0.3"}}))
    End Sub

    <Test>
    Public Sub Ustawienie_zegara_i_zmiana_adresu_IP()
        Dim Okno = Konfiguracja_po_kliknieciu()
        ' The cell is emptied so the check proves Ustaw_czas refilled it, and the previous minute
        ' is also accepted in case the clock ticks over.
        Okno.Parametr.Rows(0).Cells("Godzina").Value = ""
        Okno.Klawisz_Ustaw_czas.PerformClick()
        Assert.That(Okno.Parametr.Rows(0).Cells("Godzina").Value, Iz.EqualTo(Now.ToString("HH:mm")).Or.EqualTo(Now.AddMinutes(-1).ToString("HH:mm")))
        ' po ustawieniu zegara zapis wymaga ponownego wskazania linii
        Okno.Klawisz_Zapisz.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("Proszę wskazać linie"))

        ' pod adresem PROG nikt nie odpowiada: adres nie zmienia się ani w sterowniku, ani w bazie
        SaveSetting("Zalvanix", "Properties", "AdresPROG", "127.0.0.4")
        ' The line is clicked again because setting the clock deselected it.
        Klik(Okno.Parametr, 0)
        Okno.KodIP.Text = "127.0.0.3"
        Okno.Klawisz_Zmien_IP.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("nie został wpisany"))
        ' The address in gate stays 127.0.0.2.
        Assert.That(Zapytanie("SELECT Adres FROM gate").Single()(0), Iz.EqualTo("127.0.0.2"))

        SaveSetting("Zalvanix", "Properties", "AdresPROG", "127.0.0.2")
        Klik(Okno.Parametr, 0)
        ' A letter O in place of a zero is refused as an invalid address.
        Okno.KodIP.Text = "127.0.O.3"
        Okno.Klawisz_Zmien_IP.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("proszę wpisać Adres IP"))
        Okno.KodIP.Text = "127.0.0.3"
        Okno.Klawisz_Zmien_IP.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("Polecenie zostało wykonane"))
        Assert.That(Zapytanie("SELECT Adres FROM gate").Single()(0), Iz.EqualTo("127.0.0.3"))
        Okno.Close()
        Okno = Konfiguracja_po_kliknieciu()
        ' The new address is in gate, and a fresh click still reports OK.
        Assert.That(Okno.Parametr.Rows(0).Cells("Status").Value, Iz.EqualTo("OK"))
        Okno.Close()
    End Sub

    <Test>
    Public Sub Karta_wpisana_sprawdzona_przylozona_i_zablokowana()
        Konfiguracja_po_kliknieciu().Close()
        Dim Okno = Karty_osoby_na_linii()
        Assert.That(Okno.Pom_0.Text, Iz.EqualTo("Wejście"))
        Okno.Pom_0.Checked = True
        Okno.Klawisz_Wpisz_karte.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("Polecenie wykonane"))
        ' The write stores 7F002401 in L0 for this person, and removing the card later sets
        ' 00000000.
        Assert.That(Zapytanie("SELECT L0 FROM zaloga").Single()(0), Iz.EqualTo("7F002401"))
        Okno.Pom_0.Checked = False
        Klik(Okno.Parametr, 0)
        Assert.That({Okno.Pom_0.Checked, Okno.Pom_1.Checked}, Iz.EqualTo({True, False}))
        Okno.Klawisz_Sprawdz_karte.PerformClick()
        ' The check lists the card and a yes or no for each line name.
        Assert.That(Komunikaty.Last(), Does.Contain("0A1B2C3D").And.Contains("Wejście - tak").And.Contains("Magazyn - nie"))
        Assert.That(Przyloz_karte(Sterownik, "0A1B2C3D", 0), Iz.EqualTo("przejście"))
        Assert.That(Przyloz_karte(Sterownik, "0A1B2C3D", 1), Iz.EqualTo("odmowa"))
        Okno.Klawisz_Usun_karte.PerformClick()
        Assert.That(Zapytanie("SELECT L0 FROM zaloga").Single()(0), Iz.EqualTo("00000000"))
        ' After removal the controller refuses the card on reader 0.
        Assert.That(Przyloz_karte(Sterownik, "0A1B2C3D", 0), Iz.EqualTo("odmowa"))
        Okno.Close()
    End Sub

    <Test>
    Public Sub Odczyt_zdarzen_do_raportu_i_kasowanie_w_sterowniku()
        Konfiguracja_po_kliknieciu().Close()
        Dim Karty = Karty_osoby_na_linii()
        ' Only Pom_1 is ticked for the write, then the card is presented on readers 1 and 0,
        ' leaving two events in the controller.
        Karty.Pom_1.Checked = True
        Karty.Klawisz_Wpisz_karte.PerformClick()
        Karty.Close()
        Przyloz_karte(Sterownik, "0A1B2C3D", 1)
        Przyloz_karte(Sterownik, "0A1B2C3D", 0)

        Dim Okno = Otworz(Of KD30.Zdarzenia)()
        Klik(Okno.Parametr, 0)
        Assert.That(Okno.Parametr.Rows(0).Cells("Status").Value, Iz.EqualTo("OK"))
        Assert.That(Okno.Parametr.Rows(0).Cells("Zdarzen").Value, Iz.EqualTo(2))
        ' bez folderu dziennika odczyt jest błędem, a zdarzenia zostają w sterowniku
        Directory.Delete("C:/Zalvanix/Rptxt", True)
        Okno.Klawisz_Odczytaj_zdarzenia.PerformClick()
        Assert.That(Okno.Parametr.Rows(0).Cells("Status").Value, Iz.EqualTo("ERR"))
        ' The failed read wrote nothing to raport.
        Assert.That(Zapytanie("SELECT Lp FROM raport").Count, Iz.EqualTo(0))
        Directory.CreateDirectory("C:/Zalvanix/Rptxt")
        Klik(Okno.Parametr, 0)
        Okno.Klawisz_Odczytaj_zdarzenia.PerformClick()
        Dim Dzis = Today.ToString("yyyyMMdd")
        ' Both events reach raport with today's date and the card number followed by six zeros.
        ' The day file gets one line for each event, and the controller count then drops to 0.
        Assert.That(Zapytanie("SELECT NrKarty, Data, Linia, GS, Zdarz FROM raport ORDER BY Lp"), Iz.EqualTo({
            New Object() {"0A1B2C3D000000", Dzis, "00", "01", "01"}, New Object() {"0A1B2C3D000000", Dzis, "00", "00", "02"}}))
        Assert.That(File.ReadAllLines("C:/Zalvanix/Rptxt/" & Dzis & ".txt").Length, Iz.EqualTo(2))
        Assert.That(Okno.Parametr.Rows(0).Cells("Zdarzen").Value, Iz.EqualTo(0))
        ' zdarzenie, którego nie da się wpisać do bazy, jest zgłaszane
        Przyloz_karte(Sterownik, "0A1B2C3D", 0)
        ' With raport renamed the insert fails, and the one new event is reported as not saved.
        Zapytanie("ALTER TABLE raport RENAME TO raport_stary")
        Klik(Okno.Parametr, 0)
        Okno.Klawisz_Odczytaj_zdarzenia.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("nie zostały zapisane w bazie: 1"))
        Okno.Close()
    End Sub

    <Test>
    Public Sub Ustawienie_zegara_w_zdarzeniach()
        Konfiguracja_po_kliknieciu().Close()
        Dim Okno = Otworz(Of KD30.Zdarzenia)()
        Klik(Okno.Parametr, 0)
        ' The Zdarzenia window has its own clock button, checked the same way as in Konfiguracja.
        Okno.Parametr.Rows(0).Cells("Godzina").Value = ""
        Okno.Klawisz_Ustaw_czas.PerformClick()
        Assert.That(Okno.Parametr.Rows(0).Cells("Godzina").Value, Iz.EqualTo(Now.ToString("HH:mm")).Or.EqualTo(Now.AddMinutes(-1).ToString("HH:mm")))
        Okno.Close()
    End Sub

    <Test>
    Public Sub Kasowanie_pamieci_zdarzen_i_kart()
        ' Konfiguracja stays open while Karty writes the card, so its KD4 buttons can clear the
        ' controller afterwards.
        Dim Konfiguracja = Konfiguracja_po_kliknieciu()
        Dim Karty = Karty_osoby_na_linii()
        Karty.Pom_0.Checked = True
        Karty.Klawisz_Wpisz_karte.PerformClick()
        Karty.Close()
        Assert.That(Przyloz_karte(Sterownik, "0A1B2C3D", 0), Iz.EqualTo("przejście"))
        Konfiguracja.KD4_kasowanie_zdarzen.PerformClick()
        Konfiguracja.KD4_kasowanie_kart.PerformClick()
        Konfiguracja.Close()
        Assert.That(Przyloz_karte(Sterownik, "0A1B2C3D", 0), Iz.EqualTo("odmowa"))
        Dim Okno = Otworz(Of KD30.Zdarzenia)()
        Klik(Okno.Parametr, 0)
        ' The one event counted is the refusal after clearing, since the earlier pass was erased
        ' with the events.
        Assert.That(Okno.Parametr.Rows(0).Cells("Zdarzen").Value, Iz.EqualTo(1))
        Okno.Close()
    End Sub

    <Test>
    Public Sub Sterownik_ktory_nie_odpowiada()
        Sterownik.Kill()
        Sterownik.WaitForExit()
        ' martwe urządzenie pod tym adresem: ramki dochodzą, odpowiedzi nie ma
        Dim Cisza As New Net.Sockets.UdpClient() With {.ExclusiveAddressUse = False}
        Cisza.Client.SetSocketOption(Net.Sockets.SocketOptionLevel.Socket, Net.Sockets.SocketOptionName.ReuseAddress, True)
        ' ReuseAddress is set before Bind so the socket can take the simulator's address and port.
        Cisza.Client.Bind(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.2"), 1007))
        Dim Okno = Konfiguracja_po_kliknieciu()
        ' The socket is closed only after the click, so the whole attempt met silence.
        Cisza.Close()
        Assert.That(Komunikaty.Last(), Does.Contain("nie może połączyć się z kontrolerem"))
        ' Status stays empty rather than showing OK or ERR.
        Assert.That(Okno.Parametr.Rows(0).Cells("Status").Value, Iz.EqualTo(""))
        Okno.Close()
    End Sub
End Class
