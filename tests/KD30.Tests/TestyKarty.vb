''' <summary>
''' Drives the Karty window as a user would, pressing its buttons with PerformClick, then checks
''' both the grids and the rows read back from the database with Zapytanie. SetUp rebuilds the
''' database, seeds one line and one employee, and opens a fresh window. TearDown closes that
''' window, so each test starts from the same two rows. Nowa_osoba fills a new entry between the
''' Nowa_pozycja and Zapisz clicks, always with the first name Anna.
''' </summary>
<TestFixture>
Public Class TestyKarty
    Private Okno As KD30.Karty

    <SetUp>
    Public Sub Przygotuj()
        Gotowa_baza()
        Zapytanie("INSERT INTO gate (Num, Nazwa, Typ, Adres, Ln0, Ln1) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", "0", "Biuro", "E6", "127.0.0.2", "Wejście", "Magazyn")
        ' Card 11223344 belongs to Nowak, so a second person given the same card must be refused.
        Zapytanie("INSERT INTO zaloga (Nazwisko, Imie, Dzial, NumKarty) VALUES (@p0, @p1, @p2, @p3)", "Nowak", "Jan", "Biuro", "11223344")
        Okno = Otworz(Of KD30.Karty)()
    End Sub

    <TearDown>
    Public Sub Zamknij()
        Okno.Close()
    End Sub

    Private Sub Nowa_osoba(ByVal Nazwisko As String, ByVal Karta As String)
        Okno.Klawisz_Nowa_pozycja.PerformClick()
        Okno.edycjaNazwisko.Text = Nazwisko
        Okno.edycjaImie.Text = "Anna"
        Okno.edycjaKarta.Text = Karta
        Okno.Klawisz_Zapisz.PerformClick()
    End Sub

    <Test>
    Public Sub Lista_osob_i_przejsc_po_otwarciu()
        ' The Nazwisko column shows surname and first name together, here "Nowak Jan".
        Assert.That(Okno.TabelaZa.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells("Nazwisko").Value)), Iz.EqualTo({"Nowak Jan"}))
        Assert.That(Okno.Parametr.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells("Nazwa").Value)), Iz.EqualTo({"Biuro"}))
    End Sub

    <Test>
    Public Sub Nowa_osoba_zapisuje_karte_wielkimi_literami()
        Nowa_osoba("Kowalska", "0a1b2c3d")
        ' Lowercase input 0a1b2c3d is saved as 0A1B2C3D, and the grid reloads to two rows.
        Assert.That(Zapytanie("SELECT Nazwisko, Imie, NumKarty FROM zaloga WHERE Nazwisko = @p0", "Kowalska").Single(), Iz.EqualTo({"Kowalska", "Anna", "0A1B2C3D"}))
        Assert.That(Okno.TabelaZa.Rows.Count, Iz.EqualTo(2))
    End Sub

    <Test>
    Public Sub Karta_z_innymi_znakami_lub_cudza_jest_odrzucana()
        Klik(Okno.TabelaZa, 0)
        Nowa_osoba("Kowalska", "11223344")
        ' A refused save names the card's current owner and leaves the typed surname in the form
        ' for correction.
        Assert.That(Komunikaty.Last(), Does.Contain("posiada ją Nowak Jan"))
        Assert.That(Okno.edycjaNazwisko.Text, Iz.EqualTo("Kowalska"))
        Nowa_osoba("Kowalska", "0A1B2C3G")
        Assert.That(Komunikaty.Last(), Does.Contain("Dopuszczalne znaki"))
        ' Neither refused attempt added a row, so only the seeded employee remains.
        Assert.That(Zapytanie("SELECT Lp FROM zaloga").Count, Iz.EqualTo(1))
    End Sub

    <Test>
    Public Sub Niedostepna_baza_nie_jest_zapisem()
        ' With the database file renamed away, the save must report failure and keep the form
        ' contents.
        File.Move("C:/Zalvanix/zalvanix.mdb", "C:/Zalvanix/przeniesiona.mdb")
        Nowa_osoba("Kowalska", "0A1B2C3D")
        Assert.That(Komunikaty.Last(), Does.Contain("Dane nie zostały zapisane"))
        Assert.That(Okno.edycjaNazwisko.Text, Iz.EqualTo("Kowalska"))
    End Sub

    <Test>
    Public Sub Edycja_zapisuje_a_rezygnacja_nie()
        ' Fields the form does not edit are set first, so the final check shows that saving an
        ' edit keeps them.
        Zapytanie("UPDATE zaloga SET Wazna = @p0, Progr = @p1, KodExportu = @p2", "2027-12-31", "1", "X7")
        Klik(Okno.TabelaZa, 0)
        Okno.Klawisz_Edycja.PerformClick()
        Okno.edycjaNazwisko.Text = "Nowicki"
        Okno.edycjaUwagi.Text = "nocna zmiana"
        Okno.Klawisz_Zapisz.PerformClick()
        Klik(Okno.TabelaZa, 0)
        Okno.Klawisz_Edycja.PerformClick()
        Okno.edycjaNazwisko.Text = "Nowacki"
        ' Zrezygnuj drops "Nowacki", so the stored surname stays "Nowicki" from the earlier save.
        Okno.Klawisz_Zrezygnuj.PerformClick()
        Assert.That(Zapytanie("SELECT Nazwisko, NumKarty, Uwagi, Wazna, Progr, KodExportu FROM zaloga").Single(),
                    Iz.EqualTo({"Nowicki", "11223344", "nocna zmiana", "2027-12-31", "1", "X7"}))
    End Sub
End Class
