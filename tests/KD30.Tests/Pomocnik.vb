' Pomocnik testów: osobny katalog roboczy z plikami programu, odpowiadanie na okna komunikatów
' (MsgBox) tak, jak zrobiłby to użytkownik, kliknięcia w tabele i zapytania do bazy.
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: Apartment(Threading.ApartmentState.STA)>

Module Pomocnik
    ''' <summary>
    ''' Holds the text of every message box the timer answered, in order. Tests check
    ''' Komunikaty.Last() to see the most recent message.
    ''' </summary>
    Public Komunikaty As New List(Of String)
    ' Który przycisk komunikatu wcisnąć: 0 = pierwszy (OK, Tak), 1 = drugi (Anuluj, Nie)
    Public Przycisk As Integer = 0
    ''' <summary>
    ''' Lists form type names the timer closes as soon as they appear. Each form it closes is
    ''' recorded in Otwarte_okna, so a test can both suppress a window and prove it was opened.
    ''' </summary>
    Public Zamykane_okna As New List(Of String)
    Public Otwarte_okna As New List(Of String)
    ' Nazwa pliku wpisywana w oknie zapisu pliku
    Public Plik_do_zapisu As String
    ''' <summary>
    ''' A WinForms timer ticks only while the UI thread pumps messages, either inside Czekaj's
    ''' DoEvents or inside the loop of a modal box. That is how a MsgBox shown by the program gets
    ''' answered while the program waits on it.
    ''' </summary>
    Private WithEvents Zegar As Timer

    Public ReadOnly Property Folder_programu As String
        Get
            Return Path.GetDirectoryName(GetType(KD30.Start).Assembly.Location)
        End Get
    End Property

    ''' <summary>
    ''' Each call gives the test a fresh temporary folder holding copies of both template files. It
    ''' makes that folder the current directory, so relative paths resolve there, and resets the
    ''' shared lists. The timer is created once and then kept for the whole run.
    ''' </summary>
    Public Function Nowy_katalog() As String
        Dim Katalog = Path.Combine(Path.GetTempPath(), "kd30-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Katalog)
        File.Copy(Path.Combine(Folder_programu, "Wz.mdb"), Path.Combine(Katalog, "Wz.mdb"))
        File.Copy(Path.Combine(Folder_programu, "Wz.xls"), Path.Combine(Katalog, "Wz.xls"))
        Environment.CurrentDirectory = Katalog
        Komunikaty.Clear() : Zamykane_okna.Clear() : Otwarte_okna.Clear() : Przycisk = 0
        If Zegar Is Nothing Then
            Zegar = New Timer With {.Interval = 50}
            Zegar.Start()
        End If
        Return Katalog
    End Function

    ' Stan po pierwszym i drugim uruchomieniu: baza z tabelami programu
    Public Function Gotowa_baza() As String
        ' The empty marker file and the copied database must exist before Start is shown, because
        ' Uruchom_start waits for that marker to disappear.
        Dim Katalog = Nowy_katalog()
        Directory.CreateDirectory("C:/Zalvanix/KD30")
        File.WriteAllText("C:/Zalvanix/KD30/tworzenie_baz.txt", "")
        File.Copy("Wz.mdb", "C:/Zalvanix/zalvanix.mdb")
        Uruchom_start().Close()
        Return Katalog
    End Function

    Public Function Uruchom_start() As KD30.Start
        Dim Okno As New KD30.Start
        Okno.Show()
        ' Waits at most the default 10 seconds. On timeout it returns the window anyway, so a slow
        ' start-up shows up as a failing assertion rather than an exception.
        Czekaj(Function() Not Okno.Timer_otwieranie_formy.Enabled AndAlso Not File.Exists("C:/Zalvanix/KD30/tworzenie_baz.txt"))
        Return Okno
    End Function

    Public Function Otworz(Of T As {Form, New})() As T
        Dim Okno As New T
        Okno.Show()
        ' The condition is never true, so this simply pumps messages for half a second while the
        ' new form loads.
        Czekaj(Function() False, 0.5)
        Return Okno
    End Function

    ''' <summary>
    ''' Pumps at least once before testing the condition, checking again every 20 ms. When time runs
    ''' out it returns silently, without throwing.
    ''' </summary>
    Public Sub Czekaj(ByVal Warunek As Func(Of Boolean), Optional ByVal Sekundy As Double = 10)
        Dim Koniec = DateTime.Now.AddSeconds(Sekundy)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until Warunek() OrElse DateTime.Now > Koniec
    End Sub

    ' Kliknięcie wiersza tabeli
    Public Sub Klik(ByVal Tabela As DataGridView, ByVal Wiersz As Integer)
        ' DataGridView has no public way to raise Click, so the protected OnClick is called
        ' through reflection. The first visible cell of the row becomes current first, so Click
        ' handlers see the chosen row.
        Tabela.CurrentCell = Tabela.Rows(Wiersz).Cells.Cast(Of DataGridViewCell).First(Function(k) k.Visible)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tabela, {EventArgs.Empty})
    End Sub

    Private Sub Zegar_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Zegar.Tick
        For Each Okno As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' These type names are the internal forms Mono's WinForms uses for message boxes and
            ' file dialogs. They are matched by name and read through reflection.
            If Okno.GetType().Name = "MessageBoxForm" Then
                ' The box text is rebuilt by joining all private String fields with spaces, which
                ' is why tests match it with Contains.
                Komunikaty.Add(String.Join(" ", Okno.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).
                    Where(Function(p) p.FieldType Is GetType(String)).Select(Function(p) CStr(p.GetValue(Okno)))))
                ' Buttons are ordered left to right, so Przycisk 0 is the leftmost. Math.Min sends
                ' a one-button box to its only button even when Przycisk is 1.
                Dim Przyciski = Okno.Controls.OfType(Of Button).OrderBy(Function(b) b.Left).ToList()
                Przyciski(Math.Min(Przycisk, Przyciski.Count - 1)).PerformClick()
            ElseIf Okno.GetType().Name = "DialogForm" Then
                ' The dialog form's owner field holds the file dialog. Plik_do_zapisu is typed
                ' into its file name box, and its open/save button is pressed as a user would.
                Dim Dialog = Pole(Okno, "owner")
                Pole(Dialog, "fileNameComboBox").Text = Plik_do_zapisu
                Pole(Dialog, "openSaveButton").PerformClick()
            ElseIf Zamykane_okna.Contains(Okno.GetType().Name) Then
                Otwarte_okna.Add(Okno.GetType().Name)
                Okno.Close()
            End If
        Next
    End Sub

    ' Zastępstwo sterownika KD-4 z stubs/ na adresie pętli zwrotnej
    Public Function Uruchom_sterownik(Optional ByVal Adres As String = "127.0.0.2") As Process
        Uruchom_sterownik = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Folder_programu, "KD4.exe") & """ " & Adres) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        ' The first output line is printed only after the socket is bound. Reading it blocks until
        ' the controller listens, so tests cannot send to it too early.
        Uruchom_sterownik.StandardOutput.ReadLine()
    End Function

    Public Function Przyloz_karte(ByVal Sterownik As Process, ByVal Karta As String, ByVal Przejscie As Integer) As String
        Sterownik.StandardInput.WriteLine("karta " & Karta & " " & Przejscie)
        ' Reads exactly one reply line per card, either przejście or odmowa.
        Return Sterownik.StandardOutput.ReadLine()
    End Function

    Private Function Pole(ByVal Obiekt As Object, ByVal Nazwa As String) As Object
        Dim Typ = Obiekt.GetType()
        ' GetField with NonPublic does not return private fields declared in base classes, so the
        ' loop walks up the type chain until some type declares the field.
        Do Until Typ.GetField(Nazwa, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            Typ = Typ.BaseType
        Loop
        Return Typ.GetField(Nazwa, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Obiekt)
    End Function

    Public Function Zapytanie(ByVal Sql As String, ParamArray Wartosci() As Object) As List(Of Object())
        Zapytanie = New List(Of Object())
        Using Baza As New SqliteConnection("Data Source=C:/Zalvanix/zalvanix.mdb")
            Baza.Open()
            Dim Polecenie As New SqliteCommand(Sql, Baza)
            For i = 0 To Wartosci.Length - 1
                Polecenie.Parameters.Add(New SqliteParameter("@p" & i, Wartosci(i)))
            Next
            Using Czytnik = Polecenie.ExecuteReader()
                While Czytnik.Read()
                    Dim Wiersz(Czytnik.FieldCount - 1) As Object
                    Czytnik.GetValues(Wiersz)
                    Zapytanie.Add(Wiersz)
                End While
            End Using
        End Using
    End Function
End Module
