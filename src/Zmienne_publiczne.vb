Imports System.Net.Sockets

Module Zmienne_publiczne
    Public Nazwa_serwera As String
    Public Data_raportu As String
    ''' <summary>
    ''' Each UdpClient below is created when the module is first used and binds its fixed local port
    ''' in the constructor, so each port has one listener for the whole program.
    ''' </summary>
    Public Client As New UdpClient(1007)    'READER komunikacja    Readera tylko
    Public Client_0 As New UdpClient(7000)  'DOOR 1                Bramy
    Public Client_1 As New UdpClient(7001)  'DOOR 2                Bramy
    Public Client_2 As New UdpClient(7002)  'DOOR 3                Bramy
    Public Client_3 As New UdpClient(7003)  'DOOR 4                Bramy
    Public Client_4 As New UdpClient(7004)  'DOOR 5                Bramy
    Public Client_5 As New UdpClient(7005)  'DOOR 6                Bramy
    Public string_bazy As String
    ''' <summary>
    ''' These Druk_karty fields are declared with no type, so they hold Object and accept any value.
    ''' </summary>
    Public Druk_karty_Nazwisko
    Public Druk_karty_Imie
    Public Druk_karty_Dzial
    Public Druk_karty_Stanowisko
    Public Druk_karty_Karta
    Public Druk_karty_Wazna
    Public Druk_karty_Kod
    Public Druk_karty_Uwagi
    Public AdresBR As String
    Public StatusPin As String
    Public NazwaZdjecia As String
    Public FolderPlikow As String = ""
    Public Osoba_zalogowana_nazwisko As String = ""
    Public Osoba_zalogowana_kod As String = ""
    Public Osoba_zalogowana_dzial As String = ""
    Public Jaki_Rodzaj_programu As String = ""
    Public Szyfr_Bazy As String
    Public Szyfr_Wersja As String
    Public Szyfr_Stanowisk As String
    Public Szyfr_Osob As String
    Public Szyfr_Przejsc As String
    Public Szyfr_Jezyk As String
    Public RodzajBaz As String
    Public RodzajWersja As String
    Public RodzajStanowisk As String
    Public RodzajOsob As String
    Public RodzajPrzejsc As String
    Public Autonumer As String = "99999"
    ''' <summary>
    ''' The year is read once from the current date when the module is initialized.
    ''' </summary>
    Public RokDoPoliczenia As String = CStr(Today.Year)
    Public Nazwa_programu As String = "" ' musi być wypełnione przez program który uruchami ten moduł aby w tym module się wyświetlił nagłówek okienka

    ''' <summary>
    ''' Writes each character as its two-digit upper-case hex code, then reverses the whole hex
    ''' string. For "12", the codes 31 and 32 give "3132", which is returned as "2313".
    ''' RozszyfrowaniePin undoes this.
    ''' </summary>
    Public Function SzyfrowaniePin(ByVal Liczba As String)
        Dim Szyfr, Zmiana As String : Szyfr = ""
        Dim TnL As Integer : Dim Nn As Integer = 1
        For Nn = Nn To Len(Liczba)
            Zmiana = Hex(Asc(Mid(Liczba, Nn, 1)))
            ' Codes below 16 are padded so that every character takes exactly two digits, which
            ' the pairwise reading in RozszyfrowaniePin relies on.
            If Len(Zmiana) < 2 Then Zmiana = "0" & Zmiana
            Szyfr = Szyfr & Zmiana
        Next
        Dim Pl As String : Pl = "" : TnL = 0 : TnL = Len(Szyfr)
        Do While TnL > 0
            Pl = Pl & Mid(Szyfr, TnL, 1) : TnL = TnL - 1
        Loop
        SzyfrowaniePin = Pl
    End Function
    ''' <summary>
    ''' Reverses the input to get back the hex string, then reads it two digits at a time through
    ''' Hex_Dec and Chr. For example, "2313" becomes "3132", and then 31 and 32 give "12".
    ''' </summary>
    Public Function RozszyfrowaniePin(ByVal Liczba As String)
        Dim Deszyfr, Wynik2 As String
        Dim Wn As Integer : Wn = 0 : Dim TnL As Integer : TnL = 0
        Deszyfr = "" : TnL = Len(Liczba)
        Do While TnL > 0
            Deszyfr = Deszyfr & Mid(Liczba, TnL, 1) : TnL = TnL - 1
        Loop
        Wynik2 = "" : TnL = Len(Deszyfr) : For Wn = 1 To TnL
            Wynik2 = Wynik2 & Chr(Hex_Dec(Mid(Deszyfr, Wn, 2)))
            ' This extra step, together with the loop's own step, moves Wn forward by two to the
            ' start of the next pair.
            Wn = Wn + 1
        Next
        RozszyfrowaniePin = Wynik2
    End Function
    ''' <summary>
    ''' Uses the same two-digit padding as SzyfrowaniePin, so 5 gives "05".
    ''' </summary>
    Public Function Dec_Hex(ByVal Znak)
        Dim H As String
        H = Hex(Znak)
        If Len(H) < 2 Then H = "0" & H
        Dec_Hex = H
    End Function

    ''' <summary>
    ''' Turns a hex string of one or two characters into its value. Only A to F are mapped here; the
    ''' digits 0 to 9 stay as strings and are converted implicitly in the arithmetic.
    ''' </summary>
    Public Function Hex_Dec(ByVal Znak)
        ' Any conversion error is passed over, and D keeps whatever value it had at that point,
        ' which is zero if it was never assigned.
        On Error Resume Next
        Dim D As Short = 0, L1 As String, L2 As String

        ' For strings of two or more characters, only the first two are used, and the first one is
        ' the high digit.
        If Len(Znak) > 1 Then
            L1 = Mid(Znak, 1, 1)
            If L1 = "A" Then
                L1 = 10
            ElseIf L1 = "B" Then
                L1 = 11
            ElseIf L1 = "C" Then
                L1 = 12
            ElseIf L1 = "D" Then
                L1 = 13
            ElseIf L1 = "E" Then
                L1 = 14
            ElseIf L1 = "F" Then
                L1 = 15
            End If
            L2 = Mid(Znak, 2, 1)
            If L2 = "A" Then
                L2 = 10
            ElseIf L2 = "B" Then
                L2 = 11
            ElseIf L2 = "C" Then
                L2 = 12
            ElseIf L2 = "D" Then
                L2 = 13
            ElseIf L2 = "E" Then
                L2 = 14
            ElseIf L2 = "F" Then
                L2 = 15
            End If
            ' For "3A", L1 stays "3" and L2 becomes 10, so D = 3 * 16 + 10 = 58.
            D = L1 * 16 + L2
        Else
            If Len(Znak) = 1 Then
                L2 = Znak
                If L2 = "A" Then
                    L2 = 10
                ElseIf L2 = "B" Then
                    L2 = 11
                ElseIf L2 = "C" Then
                    L2 = 12
                ElseIf L2 = "D" Then
                    L2 = 13
                ElseIf L2 = "E" Then
                    L2 = 14
                ElseIf L2 = "F" Then
                    L2 = 15
                End If
                D = L2
            ElseIf Len(Znak) = 0 Then
                D = 0
            End If
        End If

        Hex_Dec = D

    End Function
End Module
