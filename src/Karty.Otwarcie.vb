Imports System.IO.Ports
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font

Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    Private Sub Karty_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any failing statement in this handler is skipped and execution carries on, so the timer
        ' at the end is still enabled even if a registry read fails.
        On Error Resume Next
        ' --- parametry procedury ------------------------------------------------------------------------------------------------------
        'Purpose : Wywołanie procedur otwarcia bazy danych zaraz po załadowaniu jej formatki - formy do ekranu.
        ' -----------------------------------------------------------------------------------------------------------------------------------------------

        Location = New Point(0, 0)              ' pozycja formatki
        ' This repaints the form at its new position before the timer starts the slower table
        ' loading.
        Refresh()

        ' Rows are cleared here and the tables are filled later by the timer, so reopening the
        ' form does not add rows twice.
        TabelaZa.Rows.Clear()                   ' czyszczenie tablicy z zawartościmi
        Parametr.Rows.Clear()                   ' czyszczenie tablicy z zawartościmi
        ' A white selection colour hides the default highlight in the passage table until a staff
        ' row is clicked.
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.White    ' inicjalizacja -  kolor zaznaczonych komórek 

        ' GetSetting returns the given default "" when the key is absent, so a missing setting
        ' matches neither reader branch below.
        RodzajCzytnika = GetSetting("Zalvanix", "Properties", "RodzajCzytnika", "")                ' odczytywanie z rejestru wartości  
        Port = GetSetting("Zalvanix", "Properties", "Port", "")                                    '   "     "       "           "
        PortUSB = GetSetting("Zalvanix", "Properties", "PortUSB", "")                              '   "     "       "           "


        ' Only "0" and "3" are handled; any other value leaves CzytnikKart and PortCz as they were
        ' before the form loaded.
        If RodzajCzytnika = "0" Then                                          ' nie ma w ogóle czytnika
            CzytnikKart = Nothing
            PortCz = ""
        ElseIf RodzajCzytnika = "3" Then                                       ' czytnik USB

            PortCz = GetSetting("Zalvanix", "Properties", "PortCz", "")            ' odczytywanie z rejestru wartości
            ' The USB case stores an empty string, while the no-reader case stores Nothing, so the
            ' two cases leave different values.
            CzytnikKart = ""                                                     ' nie da sie określić portu w programie

        End If

        ' -- daty;  ROK musi być w pełnej wersji czyli czterocyfrowo     ---------------------------------------------
        Rok = Year(Today())
        ' Each part is padded to a fixed width so DataDzisiejsza always has the same length.
        If Len(Rok) < 4 Then Rok = "20" & Rok
        Miesiac = Month(Today())
        If Len(Miesiac) < 2 Then Miesiac = "0" & Miesiac
        Dzien = DateAndTime.Day(Today())
        If Len(Dzien) < 2 Then Dzien = "0" & Dzien
        ' This is in yyyymmdd order, e.g. month 3 and day 5 give "03" and "05" after the year, so
        ' text order matches date order.
        DataDzisiejsza = Rok & Miesiac & Dzien

        ' -- wywołanie procedury  ---------------
        Timer_otwieranie_formy.Enabled = True

    End Sub
    ' ---------------------------------------------------------------------------------------------------------------
    ' - Opis: Wywołuje dwie procedury zaraz po załadowaniu formy
    ' ---------------------------------------------------------------------------------------------------------------
    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        ' --- parametry procedury -------------------------------------------------------------------
        'Purpose : Załadowanie tabel po otwarciu formy.
        ' ---------------------------------------------------------------------------------------------------
        On Error Resume Next
        ' The timer is disabled first so the tables are loaded only once, after Load has finished
        ' and the form is shown.
        Timer_otwieranie_formy.Enabled = False                  ' wyłączenie czasomierza
        Wpisywanie_tabeli_przejscia()                           ' wywołanie procedury wpisywania tabeli przejścia
        Wpisywanie_tabeli_zaloga()                              ' wywołanie procedury wpisywania tabeli załogi

        ' The position is set again after the tables are filled.
        Location = New Point(0, 0)
    End Sub
    ' ---------------------------------------------------------------------------------------------------------
    '   Opis: Wybranie pozycji z tabeli załogi
    ' ---------------------------------------------------------------------------------------------------------
    Private Sub TabelaZaloga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaZa.Click
        ' Clicking an empty grid leaves no current row, and then nothing is read.
        On Error Resume Next
        If TabelaZa.CurrentRow Is Nothing Then Exit Sub
        ' ustawianie właściwości komórki na żółto
        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow             ' kolor zaznaczonych komórek 
        ' The yellow highlight is turned on only once a staff row has been clicked.
        TabelaZa.RowsDefaultCellStyle.SelectionForeColor = Color.Black              ' kolor tekstu zaznaczonych komórek 

        ' wybranie wskazanej pozycji tabeli

        Autonumer = TabelaZa.CurrentRow.Cells("Lp").Value

        ' This uses the Autonumer set just above, so that assignment must come first.
        Wypelnianie_rubryk_szukanie_Lp()

        ' This hides any selection in the passage table, so only the chosen staff row appears
        ' highlighted.
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.White              ' wyczyszczenie tablicy przejścia
        Parametr.Refresh()

        Ramka_pomieszczenia.Visible = False

        Ktora = 999                                                         ' oznaczenie formy TakNie

    End Sub

End Class
