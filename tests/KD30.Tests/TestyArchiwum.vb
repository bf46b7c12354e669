Imports NPOI.HSSF.UserModel

''' <summary>
''' Each test starts from a fresh folder with one gate, two staff and five events. The window shows
''' 14 to 16 October 2024, so the event on the 20th is outside and a full search finds four rows.
''' </summary>
<TestFixture>
Public Class TestyArchiwum
    Private Okno As KD30.Archiwum
    Private Katalog As String

    <SetUp>
    Public Sub Przygotuj()
        Katalog = Gotowa_baza()
        Zapytanie("INSERT INTO gate (Num, Nazwa, Typ, Ln0, Ln1) VALUES (@p0, @p1, @p2, @p3, @p4)", "16", "Biuro", "E6", "Wejście", "Magazyn")
        Zapytanie("INSERT INTO zaloga (Nazwisko, Imie, Dzial, NumKarty) VALUES (@p0, @p1, @p2, @p3), (@p4, @p5, @p6, @p7)",
                  "Nowak", "Jan", "Biuro", "0A1B2C3D", "Kowalska", "Anna", "Hala", "11223344")
        For Each Zdarzenie In {({"0A1B2C3D000000", "20241014", "0712", "00"}), ({"0A1B2C3D000000", "20241014", "1545", "01"}),
                               ({"11223344000000", "20241014", "0800", "00"}), ({"0A1B2C3D000000", "20241015", "0705", "00"}),
                               ({"0A1B2C3D000000", "20241020", "0900", "00"})}
            Zapytanie("INSERT INTO raport (NrKarty, Data, Godzina, Linia, GS, Zdarz) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                      Zdarzenie(0), Zdarzenie(1), Zdarzenie(2), "10", Zdarzenie(3), "01")
        Next
        Okno = Otworz(Of KD30.Archiwum)()
        Okno.Od_dnia.Value = New Date(2024, 10, 14)
        Okno.Do_dnia.Value = New Date(2024, 10, 16)
    End Sub

    <TearDown>
    Public Sub Zamknij()
        Okno.Close()
    End Sub

    Private Function Wyniki() As List(Of String)
        ' Joins columns 1, 2, 3 and 5 of each result row into one string, for example Nowak Jan
        ' 2024-10-14 07:12 00.
        Return Okno.TabelaRaport.Rows.Cast(Of DataGridViewRow).Select(Function(w) String.Join(" ", w.Cells(1).Value, w.Cells(2).Value, w.Cells(3).Value, w.Cells(5).Value)).ToList()
    End Function

    Private Function Arkusz(ByVal Plik As String) As List(Of String)
        Using Strumien = File.OpenRead(Plik)
            Dim Skoroszyt As New HSSFWorkbook(Strumien)
            Dim Strona = Skoroszyt.GetSheet("Arkusz1")
            ' A missing row becomes an empty string, so each list index still equals the sheet's
            ' row number.
            Return Enumerable.Range(0, Strona.LastRowNum + 1).Select(Function(r) If(Strona.GetRow(r) Is Nothing, "",
                String.Join("|", Strona.GetRow(r).Cells.Select(Function(k) k.ToString())))).ToList()
        End Using
    End Function

    <Test>
    Public Sub Szukanie_po_datach_osobie_i_przejsciu()
        Okno.Klawisz_Szukaj.PerformClick()
        Assert.That(Wyniki(), Iz.EqualTo({"Nowak Jan 2024-10-14 07:12 00", "Nowak Jan 2024-10-14 15:45 01",
                                          "Kowalska Anna 2024-10-14 08:00 00", "Nowak Jan 2024-10-15 07:05 00"}))
        Klik(Okno.TabelaBR, 0)
        Klik(Okno.TabelaGS, 1)
        ' Search is pressed twice yet only one row is expected, so a repeated search must replace
        ' the results rather than add to them.
        Okno.Klawisz_Szukaj.PerformClick()
        Okno.Klawisz_Szukaj.PerformClick()
        Assert.That(Wyniki(), Iz.EqualTo({"Nowak Jan 2024-10-14 15:45 01"}))
        ' ponowne kliknięcie sterownika kasuje wybór przejścia
        Klik(Okno.TabelaBR, 0)
        Okno.Klawisz_Szukaj.PerformClick()
        ' Clicking the controller row again clears the passage filter, so all four in-range events
        ' return.
        Assert.That(Wyniki().Count, Iz.EqualTo(4))
        Okno.Klawisz_Wyczysc.PerformClick()
        Assert.That(Okno.TabelaRaport.Rows.Count, Iz.EqualTo(0))
        Okno.Klawisz_Szukaj.PerformClick()
        Assert.That(Wyniki().Count, Iz.EqualTo(4))
    End Sub

    <Test>
    Public Sub Szukanie_po_osobie_i_komunikaty()
        Klik(Okno.TabelaZa, 1)
        Okno.Klawisz_Szukaj.PerformClick()
        Assert.That(Wyniki(), Iz.EqualTo({"Kowalska Anna 2024-10-14 08:00 00"}))
        ' A start of 17 October after an end of 16 October must give the range message. Moving the
        ' end to the 18th then makes the range valid but empty.
        Okno.Od_dnia.Value = New Date(2024, 10, 17)
        Okno.Klawisz_Szukaj.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("Niewłaściwy zakres dat"))
        Okno.Do_dnia.Value = New Date(2024, 10, 18)
        Okno.Klawisz_Szukaj.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("Brak rekordów"))
    End Sub

    <Test>
    Public Sub Eksport_do_xls()
        Okno.Klawisz_Szukaj.PerformClick()
        ' The timer types this path into the save dialog that the export opens.
        Plik_do_zapisu = Path.Combine(Katalog, "Zdarzenia.xls")
        Okno.Klawisz_Export.PerformClick()
        Dim Wiersze = Arkusz(Plik_do_zapisu)
        Assert.That(Wiersze(0), Iz.EqualTo("Lp|Nazwisko_Imię|Data|Godzina|Linia|Przejście|Uwagi"))
        Assert.That(Wiersze(1), Does.StartWith("Od dnia:|"))
        ' Skip(4) passes over the header row, the Od dnia row and two rows that are not checked.
        ' The events that follow are numbered 1 to 4.
        Assert.That(Wiersze.Skip(4), Iz.EqualTo({"1|Nowak Jan|2024-10-14|07:12|16|00|01", "2|Nowak Jan|2024-10-14|15:45|16|01|01",
                                                 "3|Kowalska Anna|2024-10-14|08:00|16|00|01", "4|Nowak Jan|2024-10-15|07:05|16|00|01"}))
        Assert.That(Komunikaty.Last(), Does.Contain("Dane zostały zapisane"))
        ' bez szablonu Wz.xls nie ma czego zapisać
        File.Delete(Path.Combine(Katalog, "Wz.xls"))
        Plik_do_zapisu = Path.Combine(Katalog, "Zdarzenia2.xls")
        Okno.Klawisz_Export.PerformClick()
        Assert.That(Komunikaty.Last(), Does.Contain("Dane nie zostały zapisane"))
    End Sub

    <Test>
    Public Sub Zestawienie_RCP_pierwsze_i_ostatnie_zdarzenie_dnia()
        Klik(Okno.TabelaZa, 0)
        Plik_do_zapisu = Path.Combine(Katalog, "RCP.xls")
        Okno.Klawisz_RCP.PerformClick()
        ' Nowak is TabelaZa row 0, and there is one sheet row per day in the range. On the 14th
        ' the first event is 07:12 and the last 15:45. On the 15th the only event leaves no
        ' Wyjscie cell. The 16th has no events, so its row holds only the date and the day.
        Assert.That(Arkusz(Plik_do_zapisu), Iz.EqualTo({"Data|Dzien|Wejscie|Wyjscie", "2024-10-14|pn|07:12|15:45", "2024-10-15|wt|07:05", "2024-10-16|sd"}))
        Assert.That(Komunikaty.Last(), Does.Contain("Dane zostały zapisane"))
    End Sub
End Class
