' Sends one 25-byte parameter frame over UDP and waits for a 25-byte reply, resending until the
' reply's checksum matches or the attempts run out. The frame is three fixed header bytes, twenty
' bytes from the hex strings Par1 to Par20, and two CRC bytes. Both the outgoing frame and the
' reply are checked with LICZENIE_CCITT_ZALVANIX, which reads LiczbaCCITTdoPoliczenia and leaves
' its result in CRC_H and CRC_L. A background Receivedata thread is started before each send, and
' the wait loop here polls Przyszlo_LAN. Results are left in form fields: Od1 to Od25 with their
' hex forms, the Blad_Odczytu_Danych flag, and the Tasma progress bar.
Imports ADODB
Imports System.Drawing.Printing
Imports System.Text
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Wpisz_parametry_uzytkownika_X()
        Dim RozkazDoNadania_Tablica() As Byte
        Dim Liczba_Prob As Integer
        ' Any failing statement, such as parsing a bad AdresBR, is skipped and execution goes on,
        ' so errors surface only as a checksum mismatch and a retry.
        On Error Resume Next
        ' Reset to "nie" here; it becomes "tak" only when every attempt has failed.
        Blad_Odczytu_Danych = "nie"
        ' Four retries after the first send, so at most five frames go out; the string "4" is
        ' converted to an Integer.
        Liczba_Prob = "4"
        Tasma.Maximum = Liczba_Prob
        Tasma.Value = "0"
Nastepna_proba:
        ' Every attempt clears the reply fields and Przyszlo_LAN, so bytes from an earlier attempt
        ' cannot pass the checksum test below.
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
        Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
        Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
        Przyszlo_LAN = ""
        Dim RozkazDoNadania As String
        Dim Odbior As Threading.Thread
        Dim Odbiorca As System.Net.IPEndPoint
        Dim bajt1 As String = "EB"
        Dim bajt2 As String = "BB"
        Dim bajt3 As String = "52"
        Dim bajt4 As String
        Dim bajt5 As String
        Dim bajt6 As String
        Dim bajt7 As String
        Dim bajt8 As String
        Dim bajt9 As String
        Dim bajt10 As String
        Dim bajt11 As String
        Dim bajt12 As String
        Dim bajt13 As String
        Dim bajt14 As String
        Dim bajt15 As String
        Dim bajt16 As String
        Dim bajt17 As String
        Dim bajt18 As String
        Dim bajt19 As String
        Dim bajt20 As String
        Dim bajt21 As String
        Dim bajt22 As String
        Dim bajt23 As String
        Dim bajt24 As String
        Dim bajt25 As String
        bajt4 = Par1
        bajt5 = Par2
        bajt6 = Par3
        bajt7 = Par4
        bajt8 = Par5
        bajt9 = Par6
        bajt10 = Par7
        bajt11 = Par8
        bajt12 = Par9
        bajt13 = Par10
        bajt14 = Par11
        bajt15 = Par12
        bajt16 = Par13
        bajt17 = Par14
        bajt18 = Par15
        bajt19 = Par16
        bajt20 = Par17
        bajt21 = Par18
        bajt22 = Par19
        bajt23 = Par20
        ' The two CRC bytes are zero placeholders while the checksum is computed; the reply check
        ' below appends "0000" the same way.
        bajt24 = "00"
        bajt25 = "00"
        LiczbaCCITTdoPoliczenia = bajt1 & bajt2 & bajt3 & bajt4 & bajt5 & bajt6 & bajt7 & bajt8 & bajt9 & bajt10 & bajt11 & bajt12 & bajt13 & bajt14 & bajt15 & bajt16 & bajt17 & bajt18 & bajt19 & bajt20 & bajt21 & bajt22 & bajt23 & bajt24 & bajt25
        Call LICZENIE_CCITT_ZALVANIX()
        ' CRC_H and CRC_L still hold this outgoing checksum if no reply arrives, so the later
        ' comparison tests empty Od24A and Od25A against these digits.
        bajt24 = Dec_Hex(CRC_H)
        bajt25 = Dec_Hex(CRC_L)
        Me.Refresh()
        ' Each hex pair becomes one character, and Encoding.Default turns the string back into
        ' bytes for the socket.
        RozkazDoNadania = Chr(Hex_Dec(bajt1)) & Chr(Hex_Dec(bajt2)) & Chr(Hex_Dec(bajt3)) & Chr(Hex_Dec(bajt4)) & Chr(Hex_Dec(bajt5)) & Chr(Hex_Dec(bajt6)) & Chr(Hex_Dec(bajt7)) & Chr(Hex_Dec(bajt8)) & Chr(Hex_Dec(bajt9)) & Chr(Hex_Dec(bajt10)) & Chr(Hex_Dec(bajt11)) & Chr(Hex_Dec(bajt12)) & Chr(Hex_Dec(bajt13)) & Chr(Hex_Dec(bajt14)) & Chr(Hex_Dec(bajt15)) & Chr(Hex_Dec(bajt16)) & Chr(Hex_Dec(bajt17)) & Chr(Hex_Dec(bajt18)) & Chr(Hex_Dec(bajt19)) & Chr(Hex_Dec(bajt20)) & Chr(Hex_Dec(bajt21)) & Chr(Hex_Dec(bajt22)) & Chr(Hex_Dec(bajt23)) & Chr(Hex_Dec(bajt24)) & Chr(Hex_Dec(bajt25))
        Odbiorca = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        ' The receiver starts before Send so that a fast reply is not missed.
        Odbior = New Threading.Thread(AddressOf Receivedata)
        Odbior.IsBackground = True
        Odbior.Start()
        RozkazDoNadania_Tablica = System.Text.Encoding.Default.GetBytes(RozkazDoNadania)
        Client.Send(RozkazDoNadania_Tablica, RozkazDoNadania_Tablica.Length, Odbiorca)
        CzasStart = Microsoft.VisualBasic.DateAndTime.Timer()
        ' Waits up to two seconds of Timer time. The second condition ends the wait if Timer
        ' drops, as it does when it resets at midnight. DoEvents keeps the form responsive
        ' meanwhile.
        Do While CzasStart + 2 > Microsoft.VisualBasic.DateAndTime.Timer() And Microsoft.VisualBasic.DateAndTime.Timer() > CzasStart - 1
            System.Windows.Forms.Application.DoEvents()
            ' Needs at least 25 characters. Asc reads only the first character of the two taken by
            ' Mid, so only the EB header byte is checked.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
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

                    ' Decimal copies of each received byte, left in the form fields for later use.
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

                    ' Recomputes the CRC over reply bytes 1 to 23 with zeroed CRC bytes, matching
                    ' how the outgoing frame was summed; this overwrites CRC_H and CRC_L.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    Call LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop
        ' Each attempt replaces the shared Client with a new socket bound to local port 1007,
        ' which the next Send uses.
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(1007)
        ' A match needs a reply whose last two bytes equal the recomputed CRC; on a match the
        ' method only resets the bar and returns.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
        Else
            ' Reached on the fifth failed attempt, after four retries have brought the count to
            ' zero.
            If Liczba_Prob = "0" Then
                Blad_Odczytu_Danych = "tak"
            Else
                Liczba_Prob = Liczba_Prob - 1
                ' Example: the first failure leaves Liczba_Prob at 3, so the bar shows 1 of 4.
                Tasma.Value = Tasma.Maximum - Liczba_Prob
                ' Pauses before the resend so the device has time between attempts.
                Call Sleep(500)
                GoTo Nastepna_proba
            End If
        End If
        ' The bar is cleared on both outcomes, success or exhausted retries.
        Tasma.Value = "0"
    End Sub
End Class
