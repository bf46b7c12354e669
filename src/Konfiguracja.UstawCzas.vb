Option Strict Off
Option Explicit On
Partial Public Class Konfiguracja
	Inherits System.Windows.Forms.Form
	
	'WPROWADZNIE DANYCH DO ODCZYTU Z URZĄDZENIA W MOMENCIE SPRAWDZENIA CZASU WE WSZYSTKICH ZDARZENIACH

	'ZMIENNA UŻYTA W KONTROLI ODCZYTU CZASU Z URZĄDZENIA
	'ZMIENNY UŻYTE W LICZENIU CRC CCITT

	Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
		On Error Resume Next
		' These restore the standard system window and button-face colours.
		KodIP.BackColor = System.Drawing.SystemColors.Window
		Nazwa_urzadzenia.BackColor = System.Drawing.SystemColors.Window
		Klawisz_Zapisz.BackColor = System.Drawing.SystemColors.Control
		Me.Close()
	End Sub
	
	''' <summary>
	''' Sends the current time to the device at AdresBR and waits for a reply whose checksum
	''' matches. It makes up to 5 attempts and sets Blad_Odczytu_Danych to "tak" only when all of
	''' them fail.
	''' </summary>
	Private Sub Ustaw_Czas_LAN_X()
		On Error Resume Next
		
		Dim Liczba_Prob As Integer
		
		Blad_Odczytu_Danych = "nie"
		Dim Sendbytes() As Byte
		
		'dozwolona liczba powtórzeń całkowita ile razy ma spróbować powtórzyć dane(zostanie poprzedzone wartością logiczną powodzenia)
		Liczba_Prob = 4
		Tasma.Maximum = 4
		Tasma.Value = "0"
		
		Do
			' Reply fields are cleared on every attempt, so a reply from an earlier attempt cannot
			' pass the checksum test after the wait.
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
			
			'CZAS DOSTĘPNY W MOMENCIE WYSYŁANIA ZAPYTANIA DO URZĄDZENIA
			Dim teraz As DateTime
			teraz = DateTime.Now
			
			Dim ListenThread As System.Threading.Thread
			Dim NewTarget As System.Net.IPEndPoint
			Dim Wys1 As String = "EB"
			Dim Wys2 As String = "BB"
			Dim Wys3 As String = "51"
			Dim Wys4 As String = Dec_Hex(Ktora)
			' Adding 100 and keeping two characters zero-pads the value, e.g. second 7 gives 107,
			' then "07".
			Dim Wys5 As String = Mid(teraz.Second + 100, 2, 2)
			Dim Wys6 As String = Mid(teraz.Minute + 100, 2, 2)
			Dim Wys7 As String = Mid(teraz.Hour + 100, 2, 2)
			' DayOfWeek counts Sunday as 0, so this field runs "00" to "06".
			Dim Wys8 As String = Mid(teraz.DayOfWeek + 100, 2, 2)
			Dim Wys9 As String = Mid(teraz.Day + 100, 2, 2)
			Dim Wys10 As String = Mid(teraz.Month + 100, 2, 2)
			' A four-digit year keeps only its last two digits.
			Dim Wys11 As String = Mid(teraz.Year, 3, 2)
			Dim Wys12 As String = "00"
			Dim Wys13 As String = "00"
			Dim Wys14 As String = "00"
			Dim Wys15 As String = "00"
			Dim Wys16 As String = "00"
			Dim Wys17 As String = "00"
			Dim Wys18 As String = "00"
			Dim Wys19 As String = "00"
			Dim Wys20 As String = "00"
			Dim Wys21 As String = "00"
			Dim Wys22 As String = "00"
			Dim Wys23 As String = "00"
			Dim Wys24 As String = "00"
			Dim Wys25 As String = "00"
			
			' The checksum is computed while fields 24 and 25 are still "00", and its two bytes
			' then replace them.
			LiczbaCCITTdoPoliczenia = Wys1 & Wys2 & Wys3 & Wys4 & Wys5 & Wys6 & Wys7 & Wys8 & Wys9 & Wys10 & Wys11 & Wys12 & Wys13 & _
				Wys14 & Wys15 & Wys16 & Wys17 & Wys18 & Wys19 & Wys20 & Wys21 & Wys22 & Wys23 & Wys24 & Wys25
			
			LICZENIE_CCITT_ZALVANIX()
			
			Wys24 = Dec_Hex(CRC_H)
			Wys25 = Dec_Hex(CRC_L)
			
			Me.Refresh()
			
			Dim WyslanyTekst As String
			' Chr here and Encoding.Default below both use the system ANSI code page, so each
			' field goes out as one byte.
			WyslanyTekst = Chr(Hex_Dec(Wys1)) & Chr(Hex_Dec(Wys2)) & Chr(Hex_Dec(Wys3)) & Chr(Hex_Dec(Wys4)) & _
				Chr(Hex_Dec(Wys5)) & Chr(Hex_Dec(Wys6)) & Chr(Hex_Dec(Wys7)) & Chr(Hex_Dec(Wys8)) & _
				Chr(Hex_Dec(Wys9)) & Chr(Hex_Dec(Wys10)) & Chr(Hex_Dec(Wys11)) & Chr(Hex_Dec(Wys12)) & _
				Chr(Hex_Dec(Wys13)) & Chr(Hex_Dec(Wys14)) & Chr(Hex_Dec(Wys15)) & Chr(Hex_Dec(Wys16)) & _
				Chr(Hex_Dec(Wys17)) & Chr(Hex_Dec(Wys18)) & Chr(Hex_Dec(Wys19)) & Chr(Hex_Dec(Wys20)) & _
				Chr(Hex_Dec(Wys21)) & Chr(Hex_Dec(Wys22)) & Chr(Hex_Dec(Wys23)) & Chr(Hex_Dec(Wys24)) & _
				Chr(Hex_Dec(Wys25))
			
			'dane odesłane powrotnie z ESZ/ET jeśli wartość 0 to coś jest nie tak z odpowiedzią i po prostu trzeba spróbować pobrać te dane ponownie
			Przyszlo_LAN = ""
			' The device is addressed on port 1007, and the client is rebound to the same local
			' port after the wait.
			NewTarget = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
			' The listener starts before the send so that a fast reply is not missed.
			ListenThread = New System.Threading.Thread(AddressOf Receivedata)
			ListenThread.IsBackground = True
			ListenThread.Start()
			Sendbytes = System.Text.Encoding.Default.GetBytes(WyslanyTekst)
			Client.Send(Sendbytes, Sendbytes.Length, NewTarget)
			'ADAPTER W LAN ODPOWIADA ZAZWYCZAJ ZATEM NIE TRZEBA ABY DOSTALY SIĘ DANE DO ADAPTERA
			CzasStart = DateAndTime.Timer
			' Timer counts seconds, so each attempt waits about 2 seconds. DoEvents keeps the form
			' responsive while the listener fills Przyszlo_LAN.
			Do While (CzasStart + 2) > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
				System.Windows.Forms.Application.DoEvents()
				' At least 25 characters are needed before any field can be read.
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
						
						' The reply's checksum is computed over its first 23 fields plus "0000",
						' the same layout used for sending. This overwrites CRC_H and CRC_L with
						' the value expected for the reply.
						LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
						
						LICZENIE_CCITT_ZALVANIX()
						
						Exit Do
					End If
				End If
			Loop
			'KASOWANIE MIEJSCA DLA DANYCH Z LANU
			Client.Close()
			Client = New System.Net.Sockets.UdpClient(1007)
			' With no reply, Od24A and Od25A stay empty and the attempt counts as failed.
			If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
				Exit Do
			Else
				If Liczba_Prob = 0 Then
					Blad_Odczytu_Danych = "tak"
					Exit Do
				Else
					Liczba_Prob = Liczba_Prob - 1
					Tasma.Value = Tasma.Maximum - Liczba_Prob
					' The pause gives the device time before the next attempt.
					Sleep(500)
				End If
			End If
		Loop
		Tasma.Value = 0
	End Sub
	
End Class
