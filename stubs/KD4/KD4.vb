' Zastępstwo (stand-in) jednego sterownika drzwi KD-4 (typ E6, model 00), z którym program rozmawia
' przez UDP na porcie 1007. Uruchomienie: mono KD4.exe <adres> [port], np. mono KD4.exe 127.0.0.2
' Trzyma zegar, parametry użytkownika, pamięć kart i pamięć zdarzeń i z nich liczy każdą odpowiedź.
' Wiersz "karta <numer hex> <przejście>" na wejściu to przyłożenie karty do czytnika przejścia.
Module KD4
    Private Gniazdo As UdpClient
    Private Port As Integer
    Private Zegar_przesuniecie As TimeSpan = TimeSpan.Zero
    Private Parametry(19) As Byte
    Private Karty As New Dictionary(Of Integer, Byte())     ' miejsce -> 7 bajtów karty i 4 bajty uprawnień
    Private Zdarzenia As New List(Of Byte())                ' rekordy zdarzeń, 16 bajtów pamięci każdy
    Private ReadOnly Zamek As New Object

    Sub Main(ByVal Argumenty() As String)
        Port = If(Argumenty.Length > 1, CInt(Argumenty(1)), 1007)
        Otworz(IPAddress.Parse(Argumenty(0)))
        Dim Odbior As New Threading.Thread(AddressOf Odbieraj) With {.IsBackground = True}
        Odbior.Start()
        Console.WriteLine("KD-4 gotowy na " & Argumenty(0) & ":" & Port)
        Dim Linia As String = Console.ReadLine()
        Do While Linia IsNot Nothing
            Dim Czesci = Linia.Trim().Split(" "c)
            If Czesci.Length = 3 AndAlso Czesci(0) = "karta" Then
                SyncLock Zamek
                    Console.WriteLine(Przylozenie_karty(Czesci(1), CInt(Czesci(2))))
                End SyncLock
            End If
            Linia = Console.ReadLine()
        Loop
        ' bez wejścia (np. uruchomiony w tle) sterownik działa dalej, aż zostanie zatrzymany
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Private Sub Otworz(ByVal Adres As IPAddress)
        Gniazdo = New UdpClient() With {.ExclusiveAddressUse = False}
        Gniazdo.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Gniazdo.Client.Bind(New IPEndPoint(Adres, Port))
    End Sub

    Private Function Teraz() As Date
        Return Date.Now + Zegar_przesuniecie
    End Function

    Private Function BCD(ByVal Liczba As Integer) As Byte
        Return CByte((Liczba \ 10) * 16 + Liczba Mod 10)
    End Function

    Private Function Z_BCD(ByVal Bajt As Byte) As Integer
        Return (Bajt \ 16) * 10 + Bajt Mod 16
    End Function

    ' CCITT jak LICZENIE_CCITT_ZALVANIX: rejestr FFFF, bajty 1-23 ramki i dwa bajty zerowe
    Private Function Suma_kontrolna(ByVal Ramka() As Byte) As Byte()
        Dim H As Integer = 255, L As Integer = 255
        For i = 0 To 24
            Dim Znak As Integer = If(i < 23, Ramka(i), 0)
            For Bit = 1 To 8
                Dim Odwroc = H > 127
                If Odwroc Then H = H Xor &H88 : L = L Xor &H10
                H = (H * 2) Mod 256 + If(L > 127, 1, 0)
                L = (L * 2) Mod 256 + If((Znak > 127) Xor Odwroc, 1, 0)
                Znak = (Znak * 2) Mod 256
            Next
        Next
        Return {CByte(H), CByte(L)}
    End Function

    Private Sub Odbieraj()
        Do
            Try
                Dim Nadawca As IPEndPoint = Nothing
                Dim Ramka = Gniazdo.Receive(Nadawca)
                Dim Odpowiedz As Byte()
                SyncLock Zamek
                    Odpowiedz = Obsluz(Ramka)
                End SyncLock
                If Odpowiedz IsNot Nothing Then Gniazdo.Send(Odpowiedz, Odpowiedz.Length, Nadawca)
                If Odpowiedz IsNot Nothing AndAlso Ramka(1) = &HEE Then
                    ' zmiana adresu IP: sterownik słucha dalej pod nowym adresem
                    Gniazdo.Close()
                    Otworz(New IPAddress({Ramka(9), Ramka(10), Ramka(11), Ramka(12)}))
                End If
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Private Function Ramka_odpowiedzi(ByVal ParamArray Bajty() As Byte) As Byte()
        Dim Ramka(24) As Byte
        Array.Copy(Bajty, Ramka, Math.Min(Bajty.Length, 23))
        Suma_kontrolna(Ramka).CopyTo(Ramka, 23)
        Return Ramka
    End Function

    Private Function Stan(ByVal Linia As Byte) As Byte()
        Dim Czas = Teraz()
        Dim Zajete = Zdarzenia.Count * 16
        Return Ramka_odpowiedzi(&HEB, &HE6, Linia, 0, 0, BCD(Czas.Year Mod 100), BCD(Czas.Month), BCD(Czas.Day),
                                BCD(Czas.Hour), BCD(Czas.Minute), BCD(Czas.Second),
                                CByte(Zajete \ 65536), CByte((Zajete \ 256) Mod 256), CByte(Zajete Mod 256))
    End Function

    Private Function Obsluz(ByVal Ramka() As Byte) As Byte()
        ' zmiana adresu IP (18 bajtów): EB EE DD CC ..., bajt 16 to suma bajtów 1-15
        If Ramka.Length = 18 AndAlso Ramka(0) = &HEB AndAlso Ramka(1) = &HEE AndAlso Ramka(2) = &HDD AndAlso Ramka(3) = &HCC Then
            Dim Suma = 0
            For i = 0 To 14
                Suma += Ramka(i)
            Next
            If Suma Mod 256 <> Ramka(15) Then Return Nothing
            Console.WriteLine("nowy adres " & String.Join(".", Ramka(9), Ramka(10), Ramka(11), Ramka(12)))
            Return Ramka_odpowiedzi(&HEB, &HEE, &HDD, &HCC, Ramka(9), Ramka(10), Ramka(11), Ramka(12))
        End If
        If Ramka.Length <> 25 OrElse Ramka(0) <> &HEB OrElse Ramka(1) <> &HBB Then Return Nothing
        Dim Suma_ok = Suma_kontrolna(Ramka)
        If Suma_ok(0) <> Ramka(23) OrElse Suma_ok(1) <> Ramka(24) Then Return Nothing
        Select Case Ramka(2)
            Case &HAF, &H50
                Return Stan(Ramka(3))
            Case &H51
                ' sekundy, minuty, godziny, dzień tygodnia, dzień, miesiąc, rok (BCD)
                Dim Nowy As New Date(2000 + Z_BCD(Ramka(10)), Z_BCD(Ramka(9)), Z_BCD(Ramka(8)), Z_BCD(Ramka(6)), Z_BCD(Ramka(5)), Z_BCD(Ramka(4)))
                Zegar_przesuniecie = Nowy - Date.Now
                Return Stan(Ramka(3))
            Case &H52
                Array.Copy(Ramka, 3, Parametry, 0, 20)
                Return Stan(0)
            Case &H53
                Dim Bajty As New List(Of Byte) From {&HEB, &HAB, &HCD}
                Bajty.AddRange(Parametry)
                Return Ramka_odpowiedzi(Bajty.ToArray())
            Case &H54
                Zdarzenia.Clear()
                Return Stan(Ramka(3))
            Case &H55
                Karty.Clear()
                Return Stan(Ramka(3))
            Case &H56, &H57
                Dim Miejsce = Ramka(4) * 256 + Ramka(5)
                If Ramka(2) = &H56 Then
                    Dim Zapis(10) As Byte
                    Array.Copy(Ramka, 6, Zapis, 0, 7)
                    Array.Copy(Ramka, 14, Zapis, 7, 4)
                    Karty(Miejsce) = Zapis
                End If
                Dim Bajty As New List(Of Byte) From {&HEB, &HE6, Ramka(3), Ramka(4), Ramka(5)}
                Bajty.AddRange(If(Karty.ContainsKey(Miejsce), Karty(Miejsce), New Byte(10) {}))
                Return Ramka_odpowiedzi(Bajty.ToArray())
            Case &H58
                Dim Numer = (Ramka(4) * 65536 + Ramka(5) * 256 + Ramka(6)) \ 16
                Return Ramka_odpowiedzi(If(Numer < Zdarzenia.Count, Zdarzenia(Numer), New Byte() {&HEC, &HE6}))
        End Select
        Return Nothing
    End Function

    ' Szuka karty w pamięci kart i zapisuje zdarzenie: przejście (01) albo odmowa (02)
    Private Function Przylozenie_karty(ByVal Numer As String, ByVal Przejscie As Integer) As String
        Dim Karta(6) As Byte
        Numer = Numer.PadRight(14, "0"c)
        For i = 0 To 6
            Karta(i) = Convert.ToByte(Numer.Substring(i * 2, 2), 16)
        Next
        Dim Wpuszczona = False
        For Each Zapis In Karty.Values
            If Zapis.Take(7).SequenceEqual(Karta) AndAlso ((Zapis(10) >> Przejscie) And 1) = 1 Then Wpuszczona = True
        Next
        Dim Czas = Teraz()
        Dim Rekord As New List(Of Byte) From {&HEC, &HE6, 0, 0, 0, CByte(Przejscie)}
        Rekord.AddRange(Karta)
        Rekord.AddRange({BCD(Czas.Year Mod 100), BCD(Czas.Month), BCD(Czas.Day), BCD(Czas.Hour), BCD(Czas.Minute), BCD(Czas.Second), CByte(If(Wpuszczona, 1, 2))})
        Zdarzenia.Add(Rekord.ToArray())
        Return If(Wpuszczona, "przejście", "odmowa")
    End Function
End Module
