' Builds a card-write command for a reader, sends it over UDP and checks the reply, and packs four
' checkboxes into a two-character hex code. KodPom_szyfruj_jako_Hex turns Pom_0 to Pom_3 into
' KodPom. Wpisz_na_adresie_LAN_X builds a 25-byte frame from Ktora, AdrHI, AdrLO, Karta and
' Uprawnienia, stamps it with CRC_H and CRC_L from LICZENIE_CCITT_ZALVANIX, sends it to AdresBR on
' port 1007 and polls Przyszlo_LAN for a reply. If the reply checksum cannot be confirmed, the
' frame is resent up to four more times before Blad_Odczytu_Danych becomes "tak".
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports ADODB
Imports System.Drawing.Printing
Imports System.Text

Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each checked box adds its bit weight of 1, 2, 4 or 8, so the value spans 0 to 15. For
    ''' example, Pom_0 and Pom_2 give 5, Hex yields "5" and the padding makes it "05". All four
    ''' boxes give "0F".
    ''' </summary>
    Private Sub KodPom_szyfruj_jako_Hex()
        On Error Resume Next
        Dim a As String
        ' a holds text and each addition converts it back with CDbl. With no box checked it stays
        ' "0", and the result is padded to "00".
        a = 0
        KodPom = "00"
        If Pom_0.Checked = True Then a = 1
        If Pom_1.Checked = True Then a = CDbl(a) + 2
        If Pom_2.Checked = True Then a = CDbl(a) + 4
        If Pom_3.Checked = True Then a = CDbl(a) + 8
        KodPom = Hex(a)
        If Len(KodPom) < 2 Then KodPom = "0" & KodPom
    End Sub
    Private Sub Wpisz_na_adresie_LAN_X()
        ' Errors are ignored line by line, so a failing step leaves earlier values in place and
        ' the checksum comparison at the end decides whether to retry.
        On Error Resume Next
        Dim TsendBytes As [Byte]()
        Blad_Odczytu_Danych = "nie"
        Dim Liczba_Prob As Integer
        ' The counter starts at 4 and a retry happens only while it is above 0. A write is
        ' therefore sent at most five times, at counts 4, 3, 2, 1 and 0.
        Liczba_Prob = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
' Each retry jumps back here, so all reply fields are cleared before a new frame is sent and
' values from an earlier attempt are not reused.
nastepne:       '------------------------------Polecenia dla Ethenetu
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
        Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0
        Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
        Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""
        Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
        Dim OdbierzDaneTHREAD As Thread
        Dim remoteep As IPEndPoint
        Dim a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21, a22, a23, a24, a25 As String
        ' The frame holds 25 hex byte strings: two label bytes, command 56, the reader number, two
        ' address bytes, eight card bytes, four permission bytes, five zero bytes and two checksum
        ' bytes.
        a1 = "EB" '1 Label
        a2 = "BB" '2 Label
        a3 = "56" 'polecenie
        a4 = Dec_Hex(Ktora) '1 bajt danych (NR czytnika)
        a5 = Dec_Hex(AdrHI) '2 bajt danych adresy HI
        a6 = Dec_Hex(AdrLO) '3 bajt danych adresy LO
        ' An 8-character Karta fills four bytes and is padded with 00. A 14-character one fills
        ' seven bytes plus 00. Any other length sends all eight card bytes as FF.
        If Len(Karta) = 8 Then
            a7 = Mid(Karta, 1, 2)   '4 bajt danych 
            a8 = Mid(Karta, 3, 2)   '5 bajt danych 
            a9 = Mid(Karta, 5, 2)   '6 bajt danych  
            a10 = Mid(Karta, 7, 2)  '7 bajt danych 
            a11 = "00"   '8 bajt danych 
            a12 = "00"   '9 bajt danych  
            a13 = "00"  '10 bajt danych
            a14 = "00"    '11 bajt danych
        Else
            If Len(Karta) = 14 Then
                a7 = Mid(Karta, 1, 2)   '4 bajt danych 
                a8 = Mid(Karta, 3, 2)   '5 bajt danych 
                a9 = Mid(Karta, 5, 2)   '6 bajt danych  
                a10 = Mid(Karta, 7, 2)  '7 bajt danych 
                a11 = Mid(Karta, 9, 2)  '8 bajt danych 
                a12 = Mid(Karta, 11, 2)   '9 bajt danych  
                a13 = Mid(Karta, 13, 2)  '10 bajt danych
                a14 = "00"    '11 bajt danych
            Else
                a7 = "FF"   '4 bajt danych 
                a8 = "FF"   '5 bajt danych 
                a9 = "FF"   '6 bajt danych  
                a10 = "FF"  '7 bajt danych 
                a11 = "FF"  '8 bajt danych 
                a12 = "FF"  '9 bajt danych  
                a13 = "FF" '10 bajt danych
                a14 = "FF"    '11 bajt danych
            End If
        End If
        ' Only the first eight hex characters of Uprawnienia are used, as four bytes.
        a15 = Mid(Uprawnienia, 1, 2)   '12 bajt danych 
        a16 = Mid(Uprawnienia, 3, 2)   '13 bajt danych 
        a17 = Mid(Uprawnienia, 5, 2)   '14 bajt danych  
        a18 = Mid(Uprawnienia, 7, 2)  '15 bajt danych 
        a19 = "00"  '16 bajt danych 
        a20 = "00"  '17 bajt danych  
        a21 = "00" '18 bajt danych
        a22 = "00"    '19 bajt danych
        a23 = "00"   '20 bajt danych
        a24 = "00"  '21 bajt danych 
        a25 = "00"  '22 bajt danych 

        ' The checksum covers all 25 bytes while the last two are still 00; CRC_H and CRC_L then
        ' replace them. The reply is checked the same way below.
        LiczbaCCITTdoPoliczenia = a1 & a2 & a3 & a4 & a5 & a6 & a7 & a8 & a9 & a10 & a11 & a12 & a13 & a14 & a15 & a16 & a17 & a18 & a19 & a20 & a21 & a22 & a23 & a24 & a25
        LICZENIE_CCITT_ZALVANIX()
        a24 = Dec_Hex(CRC_H)
        a25 = Dec_Hex(CRC_L)
        Me.Refresh()
        Tasma.Value = 2
        'Wysyłanie na adres LAN
        Dim Ramka As String
        ' Each hex pair becomes one character, and Encoding.Default turns the string into the
        ' bytes that are sent.
        Ramka = Chr(Hex_Dec(a1)) & Chr(Hex_Dec(a2)) & Chr(Hex_Dec(a3)) & Chr(Hex_Dec(a4)) & Chr(Hex_Dec(a5)) & Chr(Hex_Dec(a6)) & Chr(Hex_Dec(a7)) & Chr(Hex_Dec(a8)) & Chr(Hex_Dec(a9)) & Chr(Hex_Dec(a10)) & Chr(Hex_Dec(a11)) & Chr(Hex_Dec(a12)) & Chr(Hex_Dec(a13)) & Chr(Hex_Dec(a14)) & Chr(Hex_Dec(a15)) & Chr(Hex_Dec(a16)) & Chr(Hex_Dec(a17)) & Chr(Hex_Dec(a18)) & Chr(Hex_Dec(a19)) & Chr(Hex_Dec(a20)) & Chr(Hex_Dec(a21)) & Chr(Hex_Dec(a22)) & Chr(Hex_Dec(a23)) & Chr(Hex_Dec(a24)) & Chr(Hex_Dec(a25))
        Przyszlo_LAN = ""
        remoteep = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        ' The receive thread starts before the send so that a fast reply can land in Przyszlo_LAN,
        ' which was emptied just above.
        OdbierzDaneTHREAD = New Thread(AddressOf Receivedata)
        OdbierzDaneTHREAD.IsBackground = True
        OdbierzDaneTHREAD.Start()
        TsendBytes = System.Text.Encoding.Default.GetBytes(Ramka)
        Client.Send(TsendBytes, TsendBytes.Length, remoteep)
        CzasStart = DateAndTime.Timer
        ' The wait lasts at most two seconds. Timer counts seconds since midnight, so the second
        ' test ends the wait if the clock wraps around. DoEvents keeps the form responsive while
        ' polling.
        Do While (CzasStart + 2) > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
            Application.DoEvents()
            ' Only data of at least 25 characters that begins with byte EB is decoded. Anything
            ' shorter or with another lead byte keeps the loop waiting.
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
                    ' The reply checksum is recomputed over its first 23 bytes with 0000 in place
                    ' of the last two, matching how the outgoing frame was stamped.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop
        Client.Close()
        ' After each attempt, a new UdpClient bound to local port 1007 is created for the next
        ' send.
        Client = New UdpClient(1007)
        ' If bytes 24 and 25 of the reply match the recomputed checksum, the attempt succeeded and
        ' control falls through to Wyjdz. Otherwise the attempt counts as failed.
        If (Od24A & Od25A) = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
        Else
            If Liczba_Prob = 0 Then
                Blad_Odczytu_Danych = "tak"
                GoTo Wyjdz
            End If
            Liczba_Prob = Liczba_Prob - 1
            ' The bar counts failed attempts. After the first failure the counter is 3, so the
            ' value becomes 4 - 3 = 1.
            Tasma.Value = Tasma.Maximum - Liczba_Prob
            Sleep(500)
            GoTo nastepne
        End If
        '------------------------------------------Czytanie zakończone
Wyjdz:  '--------------------------------Sortowanie otrzymanych danych
        ' The bar is reset after both success and final failure. The outcome is left in
        ' Blad_Odczytu_Danych.
        Tasma.Value = 0
    End Sub
End Class
