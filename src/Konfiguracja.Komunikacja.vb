' Queries a device over UDP port 1007 with a fixed 25-byte request, waits for a 25-byte reply and
' checks it against a CCITT checksum, and also packs the local time into clock fields.
' Test_linii_LAN_X builds the request as two-digit hex strings and passes them to
' LICZENIE_CCITT_ZALVANIX through LiczbaCCITTdoPoliczenia. It then reads the checksum back from
' CRC_H and CRC_L. A background thread running Receivedata blocks on the shared Client and stores
' the datagram in Przyszlo_LAN, which the UI thread polls. Dec_Hex and Hex_Dec convert between
' byte values and hex text, and Ustal_date_dla_zegara uses Hex_Dec to build BCD time fields.
Option Explicit On
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Partial Class Konfiguracja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Polls the device up to five times: one first try plus four retries counted down in Liczba_Prob.
    ''' Each retry moves the progress bar one step.
    ''' </summary>
    Private Sub Test_linii_LAN_X()
        ' Any failing statement is skipped and execution continues with the next one, so errors
        ' show up only as a missing or mismatched reply.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        Dim Liczba_Prob As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' Each attempt starts from cleared reply fields and an empty Przyszlo_LAN, so data
            ' from the previous attempt cannot pass the checks below.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = "" : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0 : Przyszlo_LAN = ""
            Dim thread1 As Thread
            Dim ip As IPEndPoint
            Dim bajt1 As String = "EB"
            Dim bajt2 As String = "BB"
            Dim bajt3 As String = "50"
            ' Byte four carries Ktora as two hex digits, and the zero bytes 24 and 25 hold the
            ' place of the checksum.
            Dim bajt4 As String = Dec_Hex(Ktora)
            Dim bajt5 As String = "00"
            Dim bajt6 As String = "00"
            Dim bajt7 As String = "00"
            Dim bajt8 As String = "00"
            Dim bajt9 As String = "00"
            Dim bajt10 As String = "00"
            Dim bajt11 As String = "00"
            Dim bajt12 As String = "00"
            Dim bajt13 As String = "00"
            Dim bajt14 As String = "00"
            Dim bajt15 As String = "00"
            Dim bajt16 As String = "00"
            Dim bajt17 As String = "00"
            Dim bajt18 As String = "00"
            Dim bajt19 As String = "00"
            Dim bajt20 As String = "00"
            Dim bajt21 As String = "00"
            Dim bajt22 As String = "00"
            Dim bajt23 As String = "00"
            Dim bajt24 As String = "00"
            Dim bajt25 As String = "00"
            ' The checksum is computed over all 25 bytes while the last two are still zero, and
            ' the result then goes into those two positions.
            LiczbaCCITTdoPoliczenia = bajt1 & bajt2 & bajt3 & bajt4 & bajt5 & bajt6 & bajt7 & bajt8 & bajt9 & bajt10 & bajt11 & bajt12 & bajt13 & bajt14 & bajt15 & bajt16 & bajt17 & bajt18 & bajt19 & bajt20 & bajt21 & bajt22 & bajt23 & bajt24 & bajt25
            LICZENIE_CCITT_ZALVANIX()
            bajt24 = Dec_Hex(CRC_H) : bajt25 = Dec_Hex(CRC_L) : Me.Refresh()
            ' Each hex pair becomes one character, e.g. "EB" gives 235 and then Chr(235).
            ' Encoding.Default turns the 25 characters into the bytes sent, and Receivedata uses
            ' the same encoding to turn the reply back into text.
            Dim Ramka As String = Chr(Hex_Dec(bajt1)) & Chr(Hex_Dec(bajt2)) & Chr(Hex_Dec(bajt3)) & Chr(Hex_Dec(bajt4)) & Chr(Hex_Dec(bajt5)) & Chr(Hex_Dec(bajt6)) & Chr(Hex_Dec(bajt7)) & Chr(Hex_Dec(bajt8)) & Chr(Hex_Dec(bajt9)) & Chr(Hex_Dec(bajt10)) & Chr(Hex_Dec(bajt11)) & Chr(Hex_Dec(bajt12)) & Chr(Hex_Dec(bajt13)) & Chr(Hex_Dec(bajt14)) & Chr(Hex_Dec(bajt15)) & Chr(Hex_Dec(bajt16)) & Chr(Hex_Dec(bajt17)) & Chr(Hex_Dec(bajt18)) & Chr(Hex_Dec(bajt19)) & Chr(Hex_Dec(bajt20)) & Chr(Hex_Dec(bajt21)) & Chr(Hex_Dec(bajt22)) & Chr(Hex_Dec(bajt23)) & Chr(Hex_Dec(bajt24)) & Chr(Hex_Dec(bajt25))
            ip = New IPEndPoint(IPAddress.Parse(AdresBR), 1007) 'wysyłamy przez wybrany interfejs sieciowy (w konfiguracji)
            ' The receiver starts before the send so it is already blocking on Client when the
            ' reply arrives. As a background thread it cannot keep the process alive.
            thread1 = New Thread(AddressOf Receivedata)
            thread1.IsBackground = True
            thread1.Start()
            Dim sendbuf As Byte() = Encoding.Default.GetBytes(Ramka)
            Client.Send(sendbuf, sendbuf.Length, ip)
            CzasStart = DateAndTime.Timer
            ' Waits up to two seconds. DateAndTime.Timer counts seconds since midnight, so the
            ' second condition ends the wait early if the counter wraps to zero meanwhile.
            ' DoEvents keeps the form responsive while the other thread fills Przyszlo_LAN.
            Do While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                Application.DoEvents()
                ' At least 25 characters must have arrived. Asc reads only the first character of
                ' the two-character slice, so the test is that the reply starts with byte 0xEB.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                        ' Each reply byte is kept both as two-digit hex text in Od1A to Od25A and
                        ' as a number in Od1 to Od25.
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
                        Od1 = Hex_Dec(Od1A) : Od2 = Hex_Dec(Od2A) : Od3 = Hex_Dec(Od3A) : Od4 = Hex_Dec(Od4A) : Od5 = Hex_Dec(Od5A) : Od6 = Hex_Dec(Od6A) : Od7 = Hex_Dec(Od7A) : Od8 = Hex_Dec(Od8A) : Od9 = Hex_Dec(Od9A) : Od10 = Hex_Dec(Od10A) : Od11 = Hex_Dec(Od11A) : Od12 = Hex_Dec(Od12A) : Od13 = Hex_Dec(Od13A) : Od14 = Hex_Dec(Od14A) : Od15 = Hex_Dec(Od15A) : Od16 = Hex_Dec(Od16A) : Od17 = Hex_Dec(Od17A) : Od18 = Hex_Dec(Od18A) : Od19 = Hex_Dec(Od19A) : Od20 = Hex_Dec(Od20A) : Od21 = Hex_Dec(Od21A) : Od22 = Hex_Dec(Od22A) : Od23 = Hex_Dec(Od23A) : Od24 = Hex_Dec(Od24A) : Od25 = Hex_Dec(Od25A)
                        ' The reply's checksum is recomputed the same way as the request's, over
                        ' bytes 1 to 23 with bytes 24 and 25 taken as zero, leaving CRC_H and
                        ' CRC_L for the comparison below.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        Exit Do
                    End If
                End If
            Loop
            ' Closing Client makes a still-blocked Receive in the background thread fail, and its
            ' empty Catch absorbs that. A new UdpClient bound to port 1007 then serves the next
            ' attempt.
            Client.Close()
            Client = New UdpClient(1007)
            ' Without an accepted reply, Od24A and Od25A are empty and cannot equal the four hex
            ' digits left in CRC_H and CRC_L from the request, so the attempt counts as failed.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            Else
                ' Liczba_Prob reaches 0 only after four failed retries, so this is the fifth failure.
                If Liczba_Prob = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                End If
            End If
            Liczba_Prob = Liczba_Prob - 1
            ' Example: after the second failure Liczba_Prob is 2, so the bar shows 4 - 2 = 2.
            Tasma.Value = Tasma.Maximum - Liczba_Prob
            Sleep(500)
        Loop
        ' The bar returns to zero after success and after the final failure alike.
        Tasma.Value = 0
    End Sub
    ''' <summary>
    ''' Returns uppercase hex padded to at least two digits: 5 gives "05" and 171 gives "AB". Values
    ''' of 256 or more keep all their digits.
    ''' </summary>
    Function Dec_Hex(ByVal Znak)
        On Error Resume Next
        Dec_Hex = Hex(Znak)
        If Len(Dec_Hex) < 2 Then
            Dec_Hex = "0" & Dec_Hex
        End If
    End Function
    ''' <summary>
    ''' Parses one or two uppercase hex digits into a number: "3F" gives 3 × 16 + 15 = 63. Only the
    ''' first two characters are read, a single character gives its digit value, and an empty string
    ''' gives 0.
    ''' </summary>
    Function Hex_Dec(ByVal Znak)
        On Error Resume Next
        Dim L1 As String
        Dim L2 As String
        Hex_Dec = 0
        If Len(Znak) > 1 Then
            L1 = (Mid((Znak), 1, 1))
            If L1 = "A" Then
                L1 = 10
            Else
                If L1 = "B" Then
                    L1 = 11
                Else
                    If L1 = "C" Then
                        L1 = 12
                    Else
                        If L1 = "D" Then
                            L1 = 13
                        Else
                            If L1 = "E" Then
                                L1 = 14
                            Else
                                If L1 = "F" Then
                                    L1 = 15
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            L2 = (Mid((Znak), 2, 1))
            If L2 = "A" Then
                L2 = 10
            Else
                If L2 = "B" Then
                    L2 = 11
                Else
                    If L2 = "C" Then
                        L2 = 12
                    Else
                        If L2 = "D" Then
                            L2 = 13
                        Else
                            If L2 = "E" Then
                                L2 = 14
                            Else
                                If L2 = "F" Then
                                    L2 = 15
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' L1 and L2 are strings, so a letter digit is stored as text such as "10" and turned
            ' back into a number by CDbl.
            Hex_Dec = CShort(CDbl(L1) * 16 + CDbl(L2))
        Else
            If Len(Znak) = 1 Then
                L2 = (Znak)
                If L2 = "A" Then
                    L2 = 10
                Else
                    If L2 = "B" Then
                        L2 = 11
                    Else
                        If L2 = "C" Then
                            L2 = 12
                        Else
                            If L2 = "D" Then
                                L2 = 13
                            Else
                                If L2 = "E" Then
                                    L2 = 14
                                Else
                                    If L2 = "F" Then
                                        L2 = 15
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                Hex_Dec = CShort(L2)
            ElseIf Len(Znak) = 0 Then
                Hex_Dec = 0
            End If
        End If
    End Function



    ''' <summary>
    ''' Runs on the background thread and blocks until one datagram arrives on the shared Client
    ''' from any sender. It stores the datagram as text in Przyszlo_LAN for the polling loop. Any
    ''' exception is swallowed and leaves Przyszlo_LAN unchanged, including the one raised when the
    ''' main thread closes Client.
    ''' </summary>
    Private Sub Receivedata()
        Try
            Dim rdata As Byte()
            Dim ep As IPEndPoint = Nothing
            rdata = Client.Receive(ep)
            Przyszlo_LAN = System.Text.Encoding.Default.GetString(rdata, 0, rdata.Length)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the clock fields from local time. For year, day, hour and minute, adding 100 gives a
    ''' string with a leading zero, and Mid takes the two-digit part. Hex_Dec then reads those
    ''' decimal digits as hex, giving BCD: day 25 becomes "125", then "25", then 0x25 = 37.
    ''' </summary>
    Private Sub Ustal_date_dla_zegara()
        On Error Resume Next
        Dim Mies As String
        Dim x As Date = Date.Now
        Mies = x.Month

        ' The month stays binary, and the weekday is added in steps of 32 in the top three bits:
        ' Monday adds 1 × 32 and Saturday 6 × 32, so a Wednesday in March gives 3 + 96 = 99.
        ' Sunday matches none of these branches and keeps the plain month set above.
        If x.DayOfWeek = DayOfWeek.Monday Then
            Mies = x.Month + 32
        ElseIf x.DayOfWeek = DayOfWeek.Tuesday Then
            Mies = x.Month + 64
        ElseIf x.DayOfWeek = DayOfWeek.Wednesday Then
            Mies = x.Month + 96
        ElseIf x.DayOfWeek = DayOfWeek.Thursday Then
            Mies = x.Month + 128
        ElseIf x.DayOfWeek = DayOfWeek.Friday Then
            Mies = x.Month + 160
        ElseIf x.DayOfWeek = DayOfWeek.Saturday Then
            Mies = x.Month + 192
        ElseIf x.DayOfWeek = 7 Then
            Mies = x.Month

        End If


        ' Adding 100 leaves the year's last two digits at positions 3 and 4, so a year ending in
        ' 31 gives 0x31 = 49.
        Rok_zegara = Hex_Dec(Mid((x.Year + 100), 3, 2))

        Mies_zegara = Mies
        Dzien_zegara = Hex_Dec(Mid((x.Day + 100), 2, 2))
        Godz_zegara = Hex_Dec(Mid((x.Hour + 100), 2, 2))
        Min_zegara = Hex_Dec(Mid((x.Minute + 100), 2, 2))
    End Sub
End Class
