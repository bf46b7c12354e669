' Sets a device's clock over UDP. Ustaw_Czas_LAN_X builds a 25-byte frame from the local time,
' adds a checksum from LICZENIE_CCITT_ZALVANIX, sends the frame to AdresBR on port 1007 and polls
' Przyszlo_LAN for a reply. A reply counts only when its last two bytes equal the checksum
' recomputed over its first 23 bytes; otherwise the frame is sent again. The shared fields
' LiczbaCCITTdoPoliczenia, CRC_H and CRC_L carry data into and out of the checksum routine, so the
' string must be set before each call and the results read right after it. Progress shows on Tasma
' and the outcome in Blad_Odczytu_Danych.
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading

Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form


    Private Sub Ustaw_Czas_LAN_X()
        ' Every runtime error is skipped, so a failed parse, send or conversion leaves its
        ' variables unchanged and the method still reaches the checksum comparison.
        On Error Resume Next
        ' This flag stays "nie" unless every attempt fails.
        Blad_Odczytu_Danych = "nie"
        Dim Zegar As DateTime
        Dim Wyslij As Byte()
        Dim Strona_Serwer As IPEndPoint
        Dim Adres, Ramka As String
        Dim Start_Ramki As String
        Dim Cel, Komenda, Sekundy, Minuty, Godziny, Dzien_ty_Tygodnia, Dzien, Miesiac, Rok As String
        Dim Dane1, Dane2, Dane3, Dane4, Dane5, Dane6, Dane7, Dane8 As String
        Dim Dane9, Dane10, Dane11, Dane12, Licz_CRC_H, Licz_CRC_L As String
        ' Liczba_Prob counts the retries that remain: it starts at 4 and the first send is not
        ' counted, so at most five sends are made.
        Dim Liczba_Prob As Integer = 4
        Tasma.Maximum = 4
        Tasma.Value = 0

        Do
            ' The shared reply fields are reset on each attempt, so Od24A and Od25A left from an
            ' earlier reply cannot satisfy the checksum comparison after a timeout.
            Od1 = 0
            Od2 = 0
            Od3 = 0
            Od4 = 0
            Od5 = 0
            Od6 = 0
            Od7 = 0
            Od8 = 0
            Od9 = 0
            Od10 = 0
            Od11 = 0
            Od12 = 0
            Od13 = 0
            Od14 = 0
            Od15 = 0
            Od16 = 0
            Od17 = 0
            Od18 = 0
            Od19 = 0
            Od20 = 0
            Od21 = 0
            Od22 = 0
            Od23 = 0
            Od24 = 0
            Od25 = 0

            Od1A = ""
            Od2A = ""
            Od3A = ""
            Od4A = ""
            Od5A = ""
            Od6A = ""
            Od7A = ""
            Od8A = ""
            Od9A = ""
            Od10A = ""
            Od11A = ""
            Od12A = ""
            Od13A = ""
            Od14A = ""
            Od15A = ""
            Od16A = ""
            Od17A = ""
            Od18A = ""
            Od19A = ""
            Od20A = ""
            Od21A = ""
            Od22A = ""
            Od23A = ""
            Od24A = ""
            Od25A = ""

            Zegar = Date.Now

            Start_Ramki = "EB"
            Cel = "BB"
            Komenda = "51"

            Adres = Dec_Hex(Ktora)

            ' Adding 100 and taking characters 2–3 pads each value to two digits: second 7 gives
            ' 107, then "07". DayOfWeek counts from Sunday = 0, so that field runs "00" to "06",
            ' and the year keeps only its last two digits.
            Sekundy = Mid((Zegar.Second + 100), 2, 2)
            Minuty = Mid((Zegar.Minute + 100), 2, 2)
            Godziny = Mid((Zegar.Hour + 100), 2, 2)
            Dzien_ty_Tygodnia = Mid((Zegar.DayOfWeek + 100), 2, 2)
            Dzien = Mid((Zegar.Day + 100), 2, 2)
            Miesiac = Mid((Zegar.Month + 100), 2, 2)
            Rok = Mid(Zegar.Year, 3, 2)


            ' All twelve data bytes of this command are zero.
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
            ' The CRC bytes are zero placeholders while the checksum is computed, so the checksum
            ' input is 25 hex pairs ending in "0000", the same shape used when a reply is checked.
            Licz_CRC_H = "00"
            Licz_CRC_L = "00"

            LiczbaCCITTdoPoliczenia = Start_Ramki & Cel & Komenda & Adres & Sekundy & Minuty & Godziny & _
            Dzien_ty_Tygodnia & Dzien & Miesiac & Rok & Dane1 & Dane2 & Dane3 & Dane4 & Dane5 & Dane6 & Dane7 & _
            Dane8 & Dane9 & Dane10 & Dane11 & Dane12 & Licz_CRC_H & Licz_CRC_L

            LICZENIE_CCITT_ZALVANIX()

            ' CRC_H and CRC_L were set by the call above and replace the placeholders.
            Licz_CRC_H = Dec_Hex(CRC_H)
            Licz_CRC_L = Dec_Hex(CRC_L)
            Me.Refresh()

            ' Each two-character field goes through Hex_Dec and Chr to become one character,
            ' giving 25 characters in the same order as the checksum string.
            Ramka = Chr(Hex_Dec(Start_Ramki)) & Chr(Hex_Dec(Cel)) & Chr(Hex_Dec(Komenda)) & Chr(Hex_Dec(Adres)) & _
            Chr(Hex_Dec(Sekundy)) & Chr(Hex_Dec(Minuty)) & Chr(Hex_Dec(Godziny)) & Chr(Hex_Dec(Dzien_ty_Tygodnia)) & _
            Chr(Hex_Dec(Dzien)) & Chr(Hex_Dec(Miesiac)) & Chr(Hex_Dec(Rok)) & Chr(Hex_Dec(Dane1)) & Chr(Hex_Dec(Dane2)) & Chr(Hex_Dec(Dane3)) & _
            Chr(Hex_Dec(Dane4)) & Chr(Hex_Dec(Dane5)) & Chr(Hex_Dec(Dane6)) & Chr(Hex_Dec(Dane7)) & Chr(Hex_Dec(Dane8)) & _
            Chr(Hex_Dec(Dane9)) & Chr(Hex_Dec(Dane10)) & Chr(Hex_Dec(Dane11)) & Chr(Hex_Dec(Dane12)) & Chr(Hex_Dec(Licz_CRC_H)) & _
            Chr(Hex_Dec(Licz_CRC_L))

            ' This is cleared before the send so that text from a previous attempt cannot pass for
            ' this reply.
            Przyszlo_LAN = ""
            ' Wysylanie komendy przez LAN 

            Strona_Serwer = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
            ' A new background thread running Receivedata is started on every attempt. Because it
            ' is a background thread, it does not keep the process alive.
            Dim A_Watek As Thread = New Thread(AddressOf Receivedata)
            A_Watek.IsBackground = True
            A_Watek.Start()


            Wyslij = System.Text.Encoding.Default.GetBytes(Ramka)
            Zmienne_publiczne.Client.Send(Wyslij, Wyslij.Length, Strona_Serwer)


            ' Timer counts seconds, and the Integer CzasStart rounds it, so the wait lasts about 1.5 to 2.5 s.
            CzasStart = DateAndTime.Timer
            ' The second condition ends the wait if Timer, which counts seconds since midnight,
            ' wraps to zero during the wait. DoEvents keeps the form responsive while the loop
            ' polls.
            Do Until CzasStart + 2 <= DateAndTime.Timer Or DateAndTime.Timer <= CzasStart - 1
                Application.DoEvents()

                ' A reply is examined only once more than 24 characters have arrived and the first
                ' one is 0xEB. Otherwise the loop keeps polling until the timeout.
                If Len(Przyszlo_LAN) > 24 Then


                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then

                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))

                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))

                        Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))

                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))

                        Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))

                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))

                        Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))

                        Od1 = Hex_Dec(Od1A)
                        Od2 = Hex_Dec(Od2A)

                        Od3 = CInt(Hex_Dec(Od3A))
                        Od4 = CInt(Hex_Dec(Od4A))
                        Od5 = CInt(Hex_Dec(Od5A))

                        Od6 = CInt(Hex_Dec(Od6A))
                        Od7 = CInt(Hex_Dec(Od7A))
                        Od8 = CInt(Hex_Dec(Od8A))
                        Od9 = CInt(Hex_Dec(Od9A))

                        Od10 = CInt(Hex_Dec(Od10A))
                        Od11 = CInt(Hex_Dec(Od11A))

                        Od12 = CInt(Hex_Dec(Od12A))
                        Od13 = CInt(Hex_Dec(Od13A))
                        Od14 = CInt(Hex_Dec(Od14A))
                        Od15 = CInt(Hex_Dec(Od15A))

                        Od16 = CInt(Hex_Dec(Od16A))
                        Od17 = CInt(Hex_Dec(Od17A))
                        Od18 = CInt(Hex_Dec(Od18A))
                        Od19 = CInt(Hex_Dec(Od19A))

                        Od20 = CInt(Hex_Dec(Od20A))
                        Od21 = CInt(Hex_Dec(Od21A))
                        Od22 = CInt(Hex_Dec(Od22A))
                        Od23 = CInt(Hex_Dec(Od23A))
                        Od24 = CInt(Hex_Dec(Od24A))
                        Od25 = CInt(Hex_Dec(Od25A))


                        ' The checksum is recomputed over bytes 1–23 with "0000" in place of the
                        ' received CRC, the same way the outgoing frame was built. CRC_H and CRC_L
                        ' now hold the expected values for bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & _
                                    Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"

                        LICZENIE_CCITT_ZALVANIX()
                        Exit Do

                    End If

                End If

            Loop


            ' The UDP client is closed and bound again to local port 1007 after every attempt,
            ' whether or not a reply came.
            Zmienne_publiczne.Client.Close()
            Zmienne_publiczne.Client = New UdpClient(1007)

            ' The attempt succeeds when the received CRC bytes match the recomputed ones. After a
            ' timeout, Od24A and Od25A are empty and are compared with the checksum of the frame
            ' that was sent.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            Else
                ' Retry trace: failures with 4, 3, 2 and 1 retries left each decrement the count
                ' and move Tasma to 1, 2, 3 and 4. A fifth failure, with 0 left, sets the error
                ' flag and stops.
                If Liczba_Prob = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                End If
                Liczba_Prob -= 1
                Tasma.Value = Tasma.Maximum - Liczba_Prob
                ' Pauses before the next send.
                Sleep(500)
            End If
        Loop
        ' The progress bar is reset whether the update succeeded or gave up.
        Tasma.Value = 0
    End Sub


End Class
