' Reads event records from a device over UDP, one record per request, as part of the Zdarzenia
' form. Czytanie_linii_LAN_X builds a 25-byte request frame with a CCITT checksum and sends it to
' AdresBR on port 1007. It then polls Przyszlo_LAN for a 25-byte reply starting with EC while a
' background Receivedata thread runs. A reply whose checksum matches is shown in txtRekord,
' counted in Odczytanych and appended to a dated file and to tmp.txt; a mismatch is retried from a
' shared budget. For TypBR "E6" the request address moves on by 16 per record, and reading ends on
' an end marker, at a fixed address, or with Blad_Odczytu_Danych set to "tak".
Imports System.Math
Imports System.Data.SqlClient
Imports System.Object
Imports System.Net.Sockets
Imports System.Text
Imports System.Net
Imports System.Data.OleDb

Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub Czytanie_linii_LAN_X()
        ' Runtime errors do not throw here; the file writes below are checked through Err.Number
        ' instead.
        On Error Resume Next
        ''''''''''Czytanie Rp''''''''''
        Tasma.Maximum = 11
        Tasma.Value = 0

        Dim Ramka As String
        Dim Dane As Byte()

        Dim ReceiveThread As Threading.Thread
        Dim Iteracja As Short

        Iteracja = 0

        ' Becomes "tak" only when the retry budget runs out or a file write fails, so the caller
        ' can tell a failed read from a finished one.
        Blad_Odczytu_Danych = "nie"

        Dim Liczba_Prob As Integer
        ' This budget is never reset after a good reply, so the retries are shared by the whole
        ' read; a single bad record can take at most 11 sends before the read fails.
        Liczba_Prob = 10

        Tasma.Maximum = 10
        Tasma.Value = "0"

        Adres_HHI = "0"
        Adres_HI = "0"
        Adres_LO = "0"


        Do
' The retry path jumps back here with the address unchanged, so the same request is rebuilt and
' sent again.
next_rekord:
            ' Clears the previous reply and the buffer the wait loop polls, so stale bytes are
            ' never parsed as a new record.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
            Przyszlo_LAN = ""

            Dim EBch, BBch, Komendach, Ktorach, Adres_HHIch, Adres_HIch, Adres_LOch, Godziny, Minuty As String

            Dim Dane1 As String : Dim Dane2 As String : Dim Dane3 As String : Dim Dane4 As String : Dim Dane5 As String : Dim Dane6 As String : Dim Dane7 As String : Dim Dane8 As String : Dim Dane9 As String : Dim Dane10 As String : Dim Dane11 As String : Dim Dane12 As String : Dim Dane13 As String : Dim Dane14 As String : Dim Licz_CRC_H As String : Dim Licz_CRC_L As String


            EBch = "EB"
            BBch = "BB"
            Komendach = "58"
            ' Ktora and the three address bytes are the only fields that vary; hours, minutes and
            ' the 14 data bytes are always sent as zero.
            Ktorach = Dec_Hex(Ktora)
            Adres_HHIch = Dec_Hex(Adres_HHI)
            Adres_HIch = Dec_Hex(Adres_HI)
            Adres_LOch = Dec_Hex(Adres_LO)
            Godziny = "00"
            Minuty = "00"

            Dane1 = "00"
            Dane2 = "00"
            Dane3 = "00"
            Dane4 = "00"
            Dane5 = "00"
            Dane6 = "00"
            Dane7 = "00"
            Dane8 = "00"
            Dane9 = "00"
            Dane10 = "00"
            Dane11 = "00"
            Dane12 = "00"
            Dane13 = "00"
            Dane14 = "00"
            Licz_CRC_H = "00"
            Licz_CRC_L = "00"

            ' The checksum is taken over the hex text of the whole frame with both checksum
            ' positions as "00". LICZENIE_CCITT_ZALVANIX leaves the result in CRC_H and CRC_L,
            ' which then fill the last two bytes.
            LiczbaCCITTdoPoliczenia = EBch & BBch & Komendach & Ktorach & Adres_HHIch & Adres_HIch & Adres_LOch & Godziny & Minuty & Dane1 & Dane2 & Dane3 & Dane4 & Dane5 & Dane6 & Dane7 & Dane8 & Dane9 & Dane10 & Dane11 & Dane12 & Dane13 & Dane14 & Licz_CRC_H & Licz_CRC_L
            LICZENIE_CCITT_ZALVANIX()

            Licz_CRC_H = Dec_Hex(CRC_H)
            Licz_CRC_L = Dec_Hex(CRC_L)
            Refresh()

            ' Each hex pair becomes one character, giving 25 characters in frame order.
            Ramka = Chr(Hex_Dec(EBch)) & Chr(Hex_Dec(BBch)) & Chr(Hex_Dec(Komendach)) & Chr(Hex_Dec(Ktorach)) & Chr(Hex_Dec(Adres_HHIch)) & Chr(Hex_Dec(Adres_HIch)) & Chr(Hex_Dec(Adres_LOch)) & Chr(Hex_Dec(Godziny)) & Chr(Hex_Dec(Minuty)) & Chr(Hex_Dec(Dane1)) & Chr(Hex_Dec(Dane2)) & Chr(Hex_Dec(Dane3)) & Chr(Hex_Dec(Dane4)) & Chr(Hex_Dec(Dane5)) & Chr(Hex_Dec(Dane6)) & Chr(Hex_Dec(Dane7)) & Chr(Hex_Dec(Dane8)) & Chr(Hex_Dec(Dane9)) & Chr(Hex_Dec(Dane10)) & Chr(Hex_Dec(Dane11)) & Chr(Hex_Dec(Dane12)) & Chr(Hex_Dec(Dane13)) & Chr(Hex_Dec(Dane14)) & Chr(Hex_Dec(Licz_CRC_H)) & Chr(Hex_Dec(Licz_CRC_L))


            Dim addr As System.Net.IPEndPoint

            addr = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)


            ' A new background thread is started for each request, so it does not keep the
            ' application alive on exit.
            ReceiveThread = New System.Threading.Thread(AddressOf Receivedata)
            ReceiveThread.IsBackground = True

            'Start the thread and keep listening
            ReceiveThread.Start()
            Dane = System.Text.Encoding.Default.GetBytes(Ramka)

            Client.Send(Dane, Dane.Length, addr)


            CzasStart = DateAndTime.Timer

            ' Waits up to 2 seconds, and DoEvents keeps the form responsive meanwhile. Timer
            ' counts seconds since midnight, so the second test ends the wait if the clock wraps,
            ' e.g. CzasStart 86399.5 and Timer falling to 0.3.
            Do While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                System.Windows.Forms.Application.DoEvents()

                ' Needs at least 25 characters. Asc of a two-character Mid$ reads only the first
                ' one, so the test is that the first byte is EC.
                If Len(Przyszlo_LAN) > 24 Then

                    If Hex(Asc(Mid$(Przyszlo_LAN, 1, 2))) = "EC" Then

                        ' Every byte is kept as hex text (Od*A) for the record line and the
                        ' checksum, and as a number (Od*).
                        Od1A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 2, 1)))
                        Od3A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 5, 1)))
                        Od6A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 11, 1)))
                        Od12A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 19, 1)))
                        Od20A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 25, 1)))

                        Od1 = Hex_Dec(Od1A)
                        Od2 = Hex_Dec(Od2A)
                        Od3 = Hex_Dec(Od3A)
                        Od4 = Hex_Dec(Od4A)
                        Od5 = Hex_Dec(Od5A)
                        Od6 = Hex_Dec(Od6A)
                        Od7 = Hex_Dec(Od7A)
                        Od8 = Hex_Dec(Od8A)
                        Od9 = Hex_Dec(Od9A)
                        Od10 = Hex_Dec(Od10A)
                        Od11 = Hex_Dec(Od11A)
                        Od12 = Hex_Dec(Od12A)
                        Od13 = Hex_Dec(Od13A)
                        Od14 = Hex_Dec(Od14A)
                        Od15 = Hex_Dec(Od15A)
                        Od16 = Hex_Dec(Od16A)
                        Od17 = Hex_Dec(Od17A)
                        Od18 = Hex_Dec(Od18A)

                        Od19 = Hex_Dec(Od19A)
                        Od20 = Hex_Dec(Od20A)
                        Od21 = Hex_Dec(Od21A)
                        Od22 = Hex_Dec(Od22A)

                        Od23 = Hex_Dec(Od23A)
                        Od24 = Hex_Dec(Od24A)
                        Od25 = Hex_Dec(Od25A)

                        ' Uses the same convention as the request: bytes 1–23 followed by "0000"
                        ' in place of the received checksum, so the new CRC_H and CRC_L can be
                        ' compared with bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        ' Leaves only the wait loop; the checksum test below still runs.
                        Exit Do

                    End If

                End If


            Loop

            ' The socket is closed and bound again to local port 1007 after every wait, whether or
            ' not a reply came.
            Client.Close()
            Client = New System.Net.Sockets.UdpClient(1007)

            ' & binds tighter than =, so the two concatenated strings are compared. If no reply
            ' came, the received fields still hold the cleared empty values.
            If (Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                'Jezeli sumakontrolna (Od24+Od25) zgadza sie w ramce odbiorczej ze suma obliczona to normalka
            Else

                If Liczba_Prob = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                Else
                    Liczba_Prob = Liczba_Prob - 1
                    ' The progress bar shows retries used, e.g. after three failures Liczba_Prob
                    ' is 7 and the bar stands at 3 of 10.
                    Tasma.Value = Tasma.Maximum - Liczba_Prob
                    Sleep(1000)
                End If
                GoTo next_rekord
            End If
            Tasma.Value = 0

            ' End marker: high hex digit of byte 2 is E and bytes 7–13 are all zero, accepted only
            ' once at least DoOdczytania records are counted. It exits before that record is
            ' counted or written; an earlier record of that form is stored and reading goes on.
            If Mid(Od2A, 1, 1) = "E" And Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A = "00000000000000" And Iteracja >= CInt(DoOdczytania.Text) Then Exit Sub

            Iteracja = Iteracja + 1
            Odczytanych.Text = Iteracja
            Odczytanych.Refresh()

            ' Byte 5 of the received record is replaced by Ktora in hex.
            txtRekord.Text = Od1A & Od2A & Od3A & Od4A & Dec_Hex(Ktora) & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A
            txtRekord.Refresh()

            ' Each file is opened and closed per record, so every line is written before the next
            ' request. A failed write stops the read as an error, so the events stay in the device.
            Err.Clear()
            FileOpen(1, FolderPlikow & "\Rptxt\" & DataDzisiejsza & ".txt", OpenMode.Append)
            PrintLine(1, Od1A & Od2A & Od3A & Od4A & Dec_Hex(Ktora) & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
            FileClose(1)
            If Err.Number <> 0 Then Blad_Odczytu_Danych = "tak" : Exit Do

            ' A second copy goes to tmp.txt; Err is checked after each write, and a failure on the
            ' first file has already left the loop.
            FileOpen(2, FolderPlikow & "\tmp.txt", OpenMode.Append)
            PrintLine(2, Od1A & Od2A & Od3A & Od4A & Dec_Hex(Ktora) & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
            FileClose(2)
            If Err.Number <> 0 Then Blad_Odczytu_Danych = "tak" : Exit Do

            ' Only type E6 moves the address; other types request address zero each time, so the
            ' end marker is their only normal exit.
            If TypBR = "E6" Then

                ' The address rises by 16 per record with carry, e.g. HI 255 and LO 240 give LO
                ' 256, then HI 256, so HHI gains 1 and both lower bytes return to 0.
                Adres_LO = Adres_LO + 16

                If Adres_LO = 256 Then
                    Adres_HI = Adres_HI + 1
                    Adres_LO = 0
                    If Adres_HI = 256 Then
                        Adres_HHI = Adres_HHI + 1
                        Adres_HI = 0
                    End If
                End If

                ' Stops at address 02 00 00, after 8192 records stepped by 16 from zero.
                If Adres_HHI = 2 And Adres_HI = 0 And Adres_LO = 0 Then
                    Exit Sub
                End If

            End If
        Loop

    End Sub

End Class
