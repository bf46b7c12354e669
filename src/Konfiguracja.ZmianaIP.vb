' Sends a new IP address to a network controller over UDP and, once the controller confirms it,
' stores that address in the gate table. The click handler first checks the typed text and asks
' whether the board is in programming mode. It then splits the address into four numbers and
' builds an 18-byte command frame with a sum byte and a CRC. The frame is sent while a background
' thread is running, and a polling loop waits up to two seconds for a reply in Przyszlo_LAN, which
' it checks in one of two formats. Only an accepted reply leads to the database update for the row
' chosen by Ktora, and every path ends at the closing label, which resets Ktora.
Imports System.Net
Imports System.Text


Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Klawisz_Zmien_IP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zmien_IP.Click

        'Przycisk zmiany adresu IP

        On Error Resume Next

        ' Clears the numeric reply fields so values from an earlier exchange cannot carry over
        ' into this one.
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

        ' Clears the hex reply strings and Przyszlo_LAN; the wait loop looks only at Przyszlo_LAN,
        ' so emptying it first keeps an older reply from being taken as the answer to this
        ' command.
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
        Przyszlo_LAN = ""

        Dim Prog_Wcisniety As String
        Dim LICZIX As Integer
        Dim Jaki_znak As Integer

        If Len(KodIP.Text) > 7 Then
        Else
            MsgBox("proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Deletes the system ARP cache entry for the typed address, so the next traffic to it
        ' resolves the hardware address afresh.
        Process.Start("arp", "-d " & KodIP.Text)


        ' Always true here, because shorter text already left the method above.
        If Len(KodIP.Text) > 7 Then
            Prog_Wcisniety = MsgBox("Czy zwora na płytce jest w pozycji PROG ?", MsgBoxStyle.OkCancel, "Zalvanix")
            If Prog_Wcisniety = MsgBoxResult.Cancel Then
                GoTo Jezeli_albo_anuluj
            End If
            Dim Podane_IP_1 As String = ""
            Dim Podane_IP_2 As String = ""
            Dim Podane_IP_3 As String = ""
            Dim Podane_IP_4 As String = ""
            Jaki_znak = 1
            ' Only the first 15 characters are scanned. Past the end of the text Mid returns an
            ' empty string, so shorter text adds nothing, and anything after a fourth dot is
            ' dropped because Jaki_znak 5 collects into no part.
            For LICZIX = 1 To 15
                If Jaki_znak = 1 Then
                    If Mid(KodIP.Text, LICZIX, 1) = "." Then
                        Jaki_znak = Jaki_znak + 1
                    Else
                        Podane_IP_1 = Podane_IP_1 & Mid(KodIP.Text, LICZIX, 1)
                    End If
                Else
                    If Jaki_znak = 2 Then
                        If Mid(KodIP.Text, LICZIX, 1) = "." Then
                            Jaki_znak = Jaki_znak + 1
                        Else
                            Podane_IP_2 = Podane_IP_2 & Mid(KodIP.Text, LICZIX, 1)
                        End If
                    Else
                        If Jaki_znak = 3 Then
                            If Mid(KodIP.Text, LICZIX, 1) = "." Then
                                Jaki_znak = Jaki_znak + 1
                            Else
                                Podane_IP_3 = Podane_IP_3 & Mid(KodIP.Text, LICZIX, 1)
                            End If
                        Else
                            If Jaki_znak = 4 Then
                                If Mid(KodIP.Text, LICZIX, 1) = "." Then
                                    Jaki_znak = Jaki_znak + 1
                                Else
                                    Podane_IP_4 = Podane_IP_4 & Mid(KodIP.Text, LICZIX, 1)
                                End If
                            End If
                        End If
                    End If
                End If
            Next LICZIX
            S1 = 235
            S2 = 238
            S3 = 221
            S4 = 204
            S5 = 10
            S6 = 7
            S7 = 0
            S8 = 0
            S9 = 0
            ' Clears earlier errors so the check after the four conversions reflects only them; a
            ' non-numeric or empty part, as in "192.168..20", makes CInt fail and sets Err.Number.
            Err.Clear()
            S10 = CInt(Podane_IP_1)
            S11 = CInt(Podane_IP_2)
            S12 = CInt(Podane_IP_3)
            S13 = CInt(Podane_IP_4)
            If Err.Number <> 0 Then MsgBox("proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
            S14 = 0
            S15 = 0
            S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
            ' CRC_H and CRC_L, the last two bytes of the frame, are read right after this call.
            LICZENIE_CCITT()
            ' The progress bar shows that the command is in flight; it is set back to 0 after the
            ' wait.
            Tasma.Value = 2
            Dim Receivedatathread As System.Threading.Thread
            Dim RemoteIpEndPoint As System.Net.IPEndPoint
            ' Eighteen characters in this order: S1 to S16, then the CRC high and low bytes. Chr
            ' and Encoding.Default both use the system ANSI code page, so each value becomes one
            ' byte when converted below.
            Dim Jaki_polecenie_adres As String = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
            ' The command goes to the controller's PROG address from the settings (192.168.0.100
            ' by default), not to KodIP; the new address travels only inside the frame as S10 to S13.
            RemoteIpEndPoint = New System.Net.IPEndPoint(IPAddress.Parse(GetSetting("Zalvanix", "Properties", "AdresPROG", "192.168.0.100")), 1007)
            ' The receiving thread is started before the send so that a fast reply is not missed;
            ' as a background thread it does not keep the application alive.
            Receivedatathread = New System.Threading.Thread(AddressOf Receivedata)
            Receivedatathread.IsBackground = True
            Receivedatathread.Start()
            Dim sendbytes As [Byte]() = Encoding.Default.GetBytes(Jaki_polecenie_adres)
            Client.Send(sendbytes, sendbytes.Length, RemoteIpEndPoint)
            ' DateAndTime.Timer counts seconds since midnight.
            CzasStart = DateAndTime.Timer
            Dim Czy_ok_polecenie_adres As String = ""
            ' Waits up to two seconds. The second condition ends the loop if Timer wraps past
            ' midnight to a value below the start. DoEvents keeps the form responsive while
            ' polling.
            While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                System.Windows.Forms.Application.DoEvents()
                ' A reply is handled only once it holds at least 25 characters, and the first such
                ' reply ends the wait whether or not it is accepted.
                If Len(Przyszlo_LAN) > 24 Then
                    ' Replies whose first byte is EB are read as 25 single bytes; any other reply
                    ' goes to the 36-character pair format below.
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

                        ' The CRC is recomputed over the hex of the first 23 bytes followed by
                        ' "0000". Bytes 24 and 25 must equal the resulting CRC_H and CRC_L for the
                        ' change to count as confirmed.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()

                        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                            Czy_ok_polecenie_adres = "ok"
                        End If

                        Exit While
                    Else


                        ' In this format two consecutive characters form each value. Hex writes a
                        ' byte below 16 as a single digit, so each pair is joined exactly as Hex
                        ' prints it.
                        Od1A = Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                        Od2A = Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od3A = Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od4A = Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od5A = Hex(Asc(Mid(Przyszlo_LAN, 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od6A = Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od7A = Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od8A = Hex(Asc(Mid(Przyszlo_LAN, 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od9A = Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od10A = Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od11A = Hex(Asc(Mid(Przyszlo_LAN, 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od12A = Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od13A = Hex(Asc(Mid(Przyszlo_LAN, 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 26, 1)))
                        Od14A = Hex(Asc(Mid(Przyszlo_LAN, 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 28, 1)))
                        Od15A = Hex(Asc(Mid(Przyszlo_LAN, 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 30, 1)))
                        Od16A = Hex(Asc(Mid(Przyszlo_LAN, 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 32, 1)))
                        Od17A = Hex(Asc(Mid(Przyszlo_LAN, 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 34, 1)))
                        Od18A = Hex(Asc(Mid(Przyszlo_LAN, 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 36, 1)))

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

                        ' Only the first 16 pairs are compared, against one fixed reply string;
                        ' any difference leaves the command unconfirmed.
                        If Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A = "EB0102030405C0A80064060708091011" Then
                            Czy_ok_polecenie_adres = "ok"
                        End If
                        Exit While
                    End If

                End If
            End While
            Tasma.Value = 0
            ' Without confirmation the database is left untouched and control goes straight to the
            ' closing label.
            If Czy_ok_polecenie_adres = "ok" Then
                MsgBox("Polecenie zostało wykonane", MsgBoxStyle.Information, "Zalvanix")
            Else
                MsgBox("Adres IP nie został wpisany do sterownika", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Jezeli_albo_anuluj
            End If
        End If

        ' This database update runs only when the controller confirmed the change.
        Dim zapytanie As String

        ' By default the row named 'centrala' is updated.
        zapytanie = "SELECT * FROM gate WHERE [Nazwa] LIKE 'centrala' "
        ' A Ktora value from 0 to 250 selects a row by its Num. Any other value, such as the 999
        ' set at the end, keeps the 'centrala' query.
        If Ktora >= 0 And Ktora <= 250 Then
            ' Only the row whose Num equals Ktora is updated; if no row matches, the field writes
            ' fail and the user is told the address was not saved.
            zapytanie = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
        End If

        ' Clears earlier errors so the check after Update reports only failures in the database
        ' steps.
        Err.Clear()
        Dim cnn As New ADODB.Connection
        cnn.Open(string_bazy)
        Dim rst As New ADODB.Recordset
        rst.ActiveConnection = cnn
        ' A static, optimistic cursor lets the fields of the current row be assigned and written
        ' back with Update; only the first matching row is changed.
        rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        rst.Fields("Transmisja").Value = "LAN"
        rst.Fields("Adres").Value = KodIP.Text
        rst.Update()
        If Err.Number <> 0 Then MsgBox("Adres IP nie został zapisany w bazie", MsgBoxStyle.Critical, "Zalvanix")
        rst.Close()
        cnn.Close()
        ' The ARP entry is cleared again after the change, so traffic to that address is resolved
        ' anew.
        Process.Start("arp", "-d " & KodIP.Text)

' Reached on cancel, on an unconfirmed reply, and after the database update.
Jezeli_albo_anuluj:


        ' Setting Ktora to 999, outside 0 to 250, makes the next change target the 'centrala' row
        ' unless Ktora is set again before then.
        Ktora = "999"

    End Sub
End Class
