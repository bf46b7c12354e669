' Zastępstwo (stand-in) dla ADO firmy Microsoft i silnika Jet, na potrzeby uruchomienia programu pod Mono.
' Baza .mdb jest tu plikiem SQLite (Mono.Data.Sqlite), a skoroszyt "Excel 8.0" plikiem .xls czytanym
' i zapisywanym przez NPOI. Zawiera tylko te elementy, których używa program.
Imports Mono.Data.Sqlite
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Public Enum CursorTypeEnum
    adOpenForwardOnly = 0
    adOpenDynamic = 2
    adOpenStatic = 3
End Enum

Public Enum LockTypeEnum
    adLockOptimistic = 3
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Class Connection
    Friend Baza As SqliteConnection
    Friend Skoroszyt As HSSFWorkbook
    Friend Plik As String

    Public ReadOnly Property State As Integer
        Get
            Return If(Baza Is Nothing AndAlso Skoroszyt Is Nothing, 0, 1)
        End Get
    End Property

    ''' <summary>
    ''' UserID and Password are accepted but ignored here, whereas ADO passes them to the provider.
    ''' Only the Data Source part of the string is read, and the word Excel anywhere in the string
    ''' switches the connection to the workbook.
    ''' </summary>
    Public Sub Open(ByVal ConnectionString As String, Optional ByVal UserID As String = "", Optional ByVal Password As String = "")
        Plik = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\", "/")
        If Not File.Exists(Plik) Then Throw New FileNotFoundException("Nie można odnaleźć pliku bazy danych", Plik)
        If ConnectionString.Contains("Excel") Then
            Using strumien As New FileStream(Plik, FileMode.Open, FileAccess.Read)
                Skoroszyt = New HSSFWorkbook(strumien)
            End Using
        Else
            Baza = New SqliteConnection("Data Source=" & Plik)
            Baza.Open()
        End If
    End Sub

    Public Sub Close()
        If Baza IsNot Nothing Then Baza.Dispose()
        Baza = Nothing
        Skoroszyt = Nothing
    End Sub

    ''' <summary>
    ''' ADO's Connection.Execute returns a Recordset, but this one returns nothing. On a workbook
    ''' only CREATE TABLE is understood: it writes just the first word of each column definition
    ''' into row 0 and drops the types.
    ''' </summary>
    Public Sub Execute(ByVal CommandText As String)
        If Skoroszyt Is Nothing Then
            ' Jet: "Lp int IDENTITY" to klucz z autonumeracją
            Polecenie(Regex.Replace(CommandText, "\bint IDENTITY\b", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)).ExecuteNonQuery()
            Exit Sub
        End If
        ' CREATE TABLE [Arkusz1$] (kolumna typ, ...) wpisuje nazwy kolumn w pierwszy wiersz arkusza
        Dim Tabela = Regex.Match(CommandText, "CREATE TABLE \[(.+)\$\]\s*\((.*)\)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim Arkusz = If(Skoroszyt.GetSheet(Tabela.Groups(1).Value), Skoroszyt.CreateSheet(Tabela.Groups(1).Value))
        Dim Naglowek = Arkusz.CreateRow(0)
        Dim Kolumny = Tabela.Groups(2).Value.Split(","c)
        For i = 0 To Kolumny.Length - 1
            Naglowek.CreateCell(i).SetCellValue(Kolumny(i).Trim().Split(" "c)(0))
        Next
        Zapisz_skoroszyt()
    End Sub

    Friend Function Polecenie(ByVal Sql As String, ParamArray Wartosci() As Object) As SqliteCommand
        Polecenie = New SqliteCommand(Sql, Baza)
        For i = 0 To Wartosci.Length - 1
            Polecenie.Parameters.Add(New SqliteParameter("@p" & i, Wartosci(i)))
        Next
    End Function

    Friend Sub Zapisz_skoroszyt()
        Using strumien As New FileStream(Plik, FileMode.Create, FileAccess.Write)
            Skoroszyt.Write(strumien)
        End Using
    End Sub
End Class

Public Class Recordset
    Public ActiveConnection As Object
    Private Polaczenie As Connection
    Private Tabela As String
    Friend Kolumny As New List(Of String)
    Friend Rozmiary As New List(Of Integer)
    Private Wiersze As New List(Of Object())
    Private Klucze As New List(Of Long)
    Private Pozycja As Integer
    Private Nowy As Boolean
    Private _State As Integer

    Public ReadOnly Property State As Integer
        Get
            Return _State
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Pozycja >= Wiersze.Count
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            ' This is always the number of rows held, including rows added by AddNew. ADO gives -1
            ' here for a forward-only cursor, which this stub never builds.
            Return Wiersze.Count
        End Get
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    ' Źródłem jest zapytanie SELECT albo sama nazwa tabeli.
    Public Sub Open(ByVal Source As String, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As Integer = -1, Optional ByVal LockType As Integer = -1)
        ' CursorType and LockType are ignored, so every recordset here can be moved, edited and
        ' updated. ADO opens a forward-only, read-only cursor when these arguments are left out.
        Polaczenie = If(ActiveConnection, Me.ActiveConnection)
        Dim Sql = If(Source.Contains(" "), Source, "SELECT * FROM [" & Source & "]")
        Tabela = Regex.Match(Sql, "FROM\s+\[?([^\]\s]+)", RegexOptions.IgnoreCase).Groups(1).Value
        Kolumny.Clear() : Rozmiary.Clear() : Wiersze.Clear() : Klucze.Clear()
        If Polaczenie.Skoroszyt IsNot Nothing Then
            Dim Arkusz = Polaczenie.Skoroszyt.GetSheet(Tabela.TrimEnd("$"c))
            For Each Komorka In Arkusz.GetRow(0).Cells
                Kolumny.Add(Komorka.StringCellValue) : Rozmiary.Add(255)
            Next
            For r = 1 To Arkusz.LastRowNum
                Dim Wiersz(Kolumny.Count - 1) As Object
                For i = 0 To Kolumny.Count - 1
                    Dim Komorka = If(Arkusz.GetRow(r) Is Nothing, Nothing, Arkusz.GetRow(r).GetCell(i))
                    Wiersz(i) = If(Komorka Is Nothing, DBNull.Value, CObj(Komorka.ToString()))
                Next
                Wiersze.Add(Wiersz) : Klucze.Add(r)
            Next
        Else
            Using Czytnik = Polaczenie.Polecenie(Regex.Replace(Sql, "^\s*SELECT \*", "SELECT rowid, *", RegexOptions.IgnoreCase)).ExecuteReader()
                For i = 1 To Czytnik.FieldCount - 1
                    Kolumny.Add(Czytnik.GetName(i))
                Next
                While Czytnik.Read()
                    Klucze.Add(Czytnik.GetInt64(0))
                    Wiersze.Add(Odczytaj(Czytnik))
                End While
            End Using
            ' DefinedSize z deklaracji NVarChar(n)
            Dim Typy As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Using Opis = Polaczenie.Polecenie("PRAGMA table_info([" & Tabela & "])").ExecuteReader()
                While Opis.Read()
                    Typy(Opis.GetString(1)) = Opis.GetString(2)
                End While
            End Using
            For Each Kolumna In Kolumny
                Dim Typ As String = Nothing
                Typy.TryGetValue(Kolumna, Typ)
                Dim Rozmiar = Regex.Match(If(Typ, ""), "\((\d+)\)").Groups(1).Value
                Rozmiary.Add(If(Rozmiar = "", 4, CInt(Rozmiar)))
            Next
        End If
        Pozycja = 0 : Nowy = False : _State = 1
    End Sub

    Private Function Odczytaj(ByVal Czytnik As SqliteDataReader) As Object()
        Dim Wiersz(Czytnik.FieldCount - 2) As Object
        For i = 1 To Czytnik.FieldCount - 1
            Wiersz(i - 1) = Czytnik.GetValue(i)
            ' Jet: pole int zwraca Integer
            If TypeOf Wiersz(i - 1) Is Long Then Wiersz(i - 1) = CInt(Wiersz(i - 1))
        Next
        Return Wiersz
    End Function

    Public Sub Close()
        ' In ADO, using Fields after Close raises an error. Here the column names are kept, so
        ' Fields(...).Name still works, and only Value throws, because the emptied row list makes
        ' EOF true.
        _State = 0
        Wiersze.Clear() : Klucze.Clear()
    End Sub

    Public Sub MoveNext()
        If EOF Then Throw New InvalidOperationException("Bieżący rekord nie istnieje (EOF)")
        Pozycja += 1
    End Sub

    Public Sub MoveLast()
        If Wiersze.Count = 0 Then Throw New InvalidOperationException("Brak rekordów")
        Pozycja = Wiersze.Count - 1
    End Sub

    Public Sub AddNew()
        Dim Wiersz(Kolumny.Count - 1) As Object
        For i = 0 To Kolumny.Count - 1
            Wiersz(i) = DBNull.Value
        Next
        Wiersze.Add(Wiersz) : Klucze.Add(-1)
        Pozycja = Wiersze.Count - 1
        Nowy = True
    End Sub

    ' Zapisuje bieżący rekord: nowy (po AddNew) dopisuje, istniejący zmienia.
    Public Sub Update()
        Dim Wiersz = Wiersze(Pozycja)
        If Polaczenie.Skoroszyt IsNot Nothing Then
            Dim Arkusz = Polaczenie.Skoroszyt.GetSheet(Tabela.TrimEnd("$"c))
            If Nowy Then Klucze(Pozycja) = Arkusz.LastRowNum + 1
            Dim Rzad = If(Arkusz.GetRow(Klucze(Pozycja)), Arkusz.CreateRow(Klucze(Pozycja)))
            For i = 0 To Kolumny.Count - 1
                If Not IsDBNull(Wiersz(i)) Then Rzad.CreateCell(i).SetCellValue(CStr(Wiersz(i)))
            Next
            Polaczenie.Zapisz_skoroszyt()
        ElseIf Nowy Then
            Dim Nazwy As New List(Of String), Znaczniki As New List(Of String), Wartosci As New List(Of Object)
            For i = 0 To Kolumny.Count - 1
                If Not IsDBNull(Wiersz(i)) Then
                    Nazwy.Add("[" & Kolumny(i) & "]") : Znaczniki.Add("@p" & Wartosci.Count) : Wartosci.Add(Wiersz(i))
                End If
            Next
            Dim Sql = If(Nazwy.Count = 0, "INSERT INTO [" & Tabela & "] DEFAULT VALUES",
                         "INSERT INTO [" & Tabela & "] (" & String.Join(",", Nazwy) & ") VALUES (" & String.Join(",", Znaczniki) & ")")
            Polaczenie.Polecenie(Sql, Wartosci.ToArray()).ExecuteNonQuery()
            Klucze(Pozycja) = CLng(Polaczenie.Polecenie("SELECT last_insert_rowid()").ExecuteScalar())
            Using Czytnik = Polaczenie.Polecenie("SELECT rowid, * FROM [" & Tabela & "] WHERE rowid = @p0", Klucze(Pozycja)).ExecuteReader()
                Czytnik.Read()
                Wiersze(Pozycja) = Odczytaj(Czytnik)
            End Using
        Else
            Dim Zmiany As New List(Of String)
            For i = 0 To Kolumny.Count - 1
                Zmiany.Add("[" & Kolumny(i) & "] = @p" & i)
            Next
            Dim Wartosci As New List(Of Object)(Wiersz) From {Klucze(Pozycja)}
            Polaczenie.Polecenie("UPDATE [" & Tabela & "] SET " & String.Join(",", Zmiany) & " WHERE rowid = @p" & Kolumny.Count, Wartosci.ToArray()).ExecuteNonQuery()
        End If
        Nowy = False
    End Sub

    Public Sub Delete()
        Polaczenie.Polecenie("DELETE FROM [" & Tabela & "] WHERE rowid = @p0", Klucze(Pozycja)).ExecuteNonQuery()
    End Sub

    Friend Function Wartosc(ByVal Indeks As Integer) As Object
        If EOF Then Throw New InvalidOperationException("Bieżący rekord nie istnieje (EOF)")
        Return Wiersze(Pozycja)(Indeks)
    End Function

    Friend Sub Ustaw(ByVal Indeks As Integer, ByVal Wartosc As Object)
        If EOF Then Throw New InvalidOperationException("Bieżący rekord nie istnieje (EOF)")
        Wiersze(Pozycja)(Indeks) = If(Wartosc, DBNull.Value)
    End Sub
End Class

Public Class Fields
    Private ReadOnly Zbior As Recordset

    Friend Sub New(ByVal Zbior As Recordset)
        Me.Zbior = Zbior
    End Sub

    ' Pole po nazwie albo po numerze; brak pola to błąd, jak w ADO.
    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Dim Numer = If(TypeOf Index Is String, Zbior.Kolumny.FindIndex(Function(k) String.Equals(k, Index, StringComparison.OrdinalIgnoreCase)), CInt(Index))
            If Numer < 0 OrElse Numer >= Zbior.Kolumny.Count Then Throw New IndexOutOfRangeException("Brak pola " & CStr(Index))
            Return New Field(Zbior, Numer)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly Zbior As Recordset
    Private ReadOnly Numer As Integer

    Friend Sub New(ByVal Zbior As Recordset, ByVal Numer As Integer)
        Me.Zbior = Zbior : Me.Numer = Numer
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Zbior.Kolumny(Numer)
        End Get
    End Property

    Public ReadOnly Property DefinedSize As Integer
        Get
            Return Zbior.Rozmiary(Numer)
        End Get
    End Property

    Public Property Value As Object
        Get
            Return Zbior.Wartosc(Numer)
        End Get
        Set(ByVal Wartosc As Object)
            Zbior.Ustaw(Numer, Wartosc)
        End Set
    End Property
End Class
