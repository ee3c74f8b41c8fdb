' Sends the current date and time, with Ktora and the Par_ settings, as an 18-byte UDP frame to
' port 1007 at AdresBR, then waits for a 36-byte reply and retries until the reply's last two
' fields equal CRC_H and CRC_L. Each attempt starts a background thread running Receivedata before
' sending, then aborts it after the wait. The wait loop scans the shared Przyszlo_LAN string,
' which is cleared before each send. Results reach callers through shared fields: the Od fields
' hold the decoded reply, and Blad_Odczytu_Danych becomes "tak" when every attempt fails.
Imports ADODB
Imports System.Xml.XPath
Imports System.IO.Ports

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    Sub Ustaw_Czas_LAN()
        ' Any failing statement, such as closing a client that was never opened, is skipped and
        ' execution goes on with the next line.
        On Error Resume Next
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(1007)
        Przyszlo_LAN = ""
        Blad_Odczytu_Danych = "nie"
        Dim RemoteEndPoint As System.Net.IPEndPoint
        Dim ClientThread As System.Threading.Thread
        Dim bytes() As Byte
        Dim Dzien_Tygodnia As String
        Dim Miesiac As Integer
        Dim Rok As Integer
        Dim Proba As Integer
        Dim Dzien As Integer
        Dim Godzina As Integer
        Dim Minuta As Integer

        ' Proba counts failed attempts; Tasma shows it, and its maximum of 4 matches the number of
        ' sends allowed.
        Proba = "0"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        While True
            ' Reply fields are cleared at the start of each attempt, so values decoded in an
            ' earlier attempt do not carry into this attempt's CRC check.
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


            Przyszlo_LAN = ""
            Dim Teraz As Date = Now
            ' The month byte carries the weekday in steps of 32, from Monday at 32 to Saturday at
            ' 192. Sunday is DayOfWeek 0, matches no branch and keeps the plain month. Example: a
            ' Friday in March gives 3 + 160 = 163.
            Dzien_Tygodnia = Teraz.Month
            If Teraz.DayOfWeek = DayOfWeek.Monday Then
                Dzien_Tygodnia = Teraz.Month + 32
            ElseIf Teraz.DayOfWeek = DayOfWeek.Tuesday Then
                Dzien_Tygodnia = Teraz.Month + 64
            ElseIf Teraz.DayOfWeek = DayOfWeek.Wednesday Then
                Dzien_Tygodnia = Teraz.Month + 96
            ElseIf Teraz.DayOfWeek = DayOfWeek.Thursday Then
                Dzien_Tygodnia = Teraz.Month + 128
            ElseIf Teraz.DayOfWeek = DayOfWeek.Friday Then
                Dzien_Tygodnia = Teraz.Month + 160
            ElseIf Teraz.DayOfWeek = DayOfWeek.Saturday Then
                Dzien_Tygodnia = Teraz.Month + 192
            ElseIf Teraz.DayOfWeek = 7 Then
                Dzien_Tygodnia = Teraz.Month
            End If


            ' Adding 100 pads each value to at least two digits before Mid takes them. For
            ' example, 2025 + 100 = 2125 and Mid from position 3 gives "25"; day 7 + 100 = 107 and
            ' Mid from position 2 gives "07". Those digits then go through Hex_Dec.
            Rok = Hex_Dec(Mid(CStr(Teraz.Year + 100), 3, 2))
            Miesiac = Dzien_Tygodnia
            Dzien = Hex_Dec(Mid(CStr(Teraz.Day + 100), 2, 2))
            Godzina = Hex_Dec(Mid(CStr(Teraz.Hour + 100), 2, 2))
            Minuta = Hex_Dec(Mid(CStr(Teraz.Minute + 100), 2, 2))


            ' Frame layout: three fixed header bytes, Ktora, the five time bytes, the Par_
            ' settings with a zero at S13, then the checksum S16.
            S1 = 235 'nadawca master 
            S2 = 187
            S3 = 170
            S4 = Ktora
            S5 = Rok
            S6 = Miesiac
            S7 = Dzien
            S8 = Godzina
            S9 = Minuta
            S10 = Par_Prz
            S11 = Par_Max
            S12 = Par_Rez
            S13 = 0
            S14 = Par_Blo
            S15 = Par_Baj

            ' Byte sum modulo 256; for example, a sum of 1300 gives 1300 - 5 * 256 = 20.
            S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256

            ' Sets CRC_H and CRC_L, which are appended as the last two frame bytes.
            LICZENIE_CCITT()
            Przyszlo_LAN = ""
            Dim Dane_LAN As String
            Dim Punkt As Integer
            Dane_LAN = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
            RemoteEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
            ' The receiver starts before the send so an early reply is not missed. As a background
            ' thread it does not keep the process alive.
            ClientThread = New System.Threading.Thread(AddressOf Receivedata)
            ClientThread.IsBackground = True
            ClientThread.Start()
            bytes = System.Text.Encoding.Default.GetBytes(Dane_LAN)
            Client.Send(bytes, bytes.Length, RemoteEndPoint)
            Punkt = "0"
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight, and adding 86401 before Mod 86400 keeps the
            ' difference positive across midnight. It also adds one second, so the loop runs while
            ' under about two seconds have passed. Example: a start of 86399.5 and a current value
            ' of 1.0 give 2.5.
            While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' Polling runs on the form's thread, so DoEvents keeps the window responsive
                ' during the wait.
                Application.DoEvents()
                ' Decoding waits until at least 36 characters, one full reply, follow Punkt.
                If Len(Przyszlo_LAN) > 35 + Punkt Then
                    ' Hex drops leading zeros, so the three strings join to exactly three
                    ' characters only when each of the three bytes is below 16.
                    If Hex(Asc(Mid(Przyszlo_LAN, Punkt + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 3, 1))) = "EBC" Then
                        ' Each field joins the unpadded hex of two consecutive bytes, so the 18
                        ' fields cover all 36 bytes.
                        Od1A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 2, 1)))
                        Od2A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 4, 1)))
                        Od3A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 6, 1)))
                        Od4A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 8, 1)))
                        Od5A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 10, 1)))
                        Od6A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 12, 1)))
                        Od7A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 14, 1)))
                        Od8A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 16, 1)))
                        Od9A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 18, 1)))
                        Od10A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 20, 1)))
                        Od11A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 22, 1)))
                        Od12A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 24, 1)))
                        Od13A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 26, 1)))
                        Od14A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 28, 1)))
                        Od15A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 30, 1)))
                        Od16A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 32, 1)))
                        Od17A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 34, 1)))
                        Od18A = Hex(Asc(Mid(Przyszlo_LAN, Punkt + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Punkt + 36, 1)))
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
                        ' Runs before the comparison below, which checks CRC_H and CRC_L against
                        ' Od17 and Od18.
                        LICZENIE_CCITT_HEX()
                        Exit While
                    Else
                        ' On a header mismatch, the scan moves forward one character and tries
                        ' again.
                        Punkt = Punkt + 1
                    End If
                End If
            End While
            ' The receiver is stopped after every wait, so the next attempt starts a new thread.
            ClientThread.Abort()
            If Od17 = CRC_H And Od18 = CRC_L Then
                Proba = "0"
                Exit While
            Else
                ' Proba goes 0, 1, 2, 3 over the first three failures, so the fourth failed send
                ' ends the method. The bar keeps its last value on this path.
                If Proba >= 3 Then
                    Blad_Odczytu_Danych = "tak"
                    Client.Close()
                    Client = New System.Net.Sockets.UdpClient(1007)
                    Exit Sub
                End If
                Client.Close()
                ' Closing the socket and pausing one second before rebinding port 1007 separates
                ' the next attempt from this one.
                Call Sleep(1000)
                Client = New System.Net.Sockets.UdpClient(1007)
                Proba = Proba + 1
                Tasma.Value = Proba
            End If
        End While
        ' This reset is reached only after a reply has passed the CRC check.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
