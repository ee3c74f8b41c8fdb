Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Programs a random PIN for one locker on the selected depositor line. It sends a 25-byte
    ''' frame over UDP to AdresBR:PortBR and waits about two seconds for a reply. Only when the
    ''' reply carries the same PIN and a matching CRC is the PIN saved to the piny table. It reads
    ''' and writes many form-level fields, such as Ktora, the reservation date parts, Pin1/Pin2, the
    ''' Od fields and CRC_H/CRC_L.
    ''' </summary>
    Private Sub Klawisz_wpisz_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_wpisz_PIN.Click
        ' Later errors are skipped rather than raised, so failures show up only through the checks
        ' at the end: Err.Number after the update, or a reply that never matches.
        On Error Resume Next

        ' The socket is recreated and bound to PortBR on each click. If closing or binding fails,
        ' the handler carries on with whatever Client then holds.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))

        ' Ktora must be a line index from 0 to 200; otherwise the user is asked to pick a
        ' depositor and nothing is sent.
        If Ktora >= 0 And Ktora <= "200" Then
        Else
            MsgBox("proszę wskazać depozytor", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        Dim Nadac As Byte()
        Dim Wpisuje As Integer
        Dim Para As String = ""
        ' The result of Losowy_PIN is split into two 2-character halves, each written into the
        ' frame as one hex byte string; "4719" gives Pin1 "47" and Pin2 "19".
        Para = Losowy_PIN()
        Pin1 = Mid(Para, 1, 2)
        Pin2 = Mid(Para, 3, 2)
        ' A reservation date of "20991231" is shown to the user as an open-ended code, but the
        ' frame still carries those date digits.
        If Rok_rezerwacji & Miesiac_rezerwacji & Dzien_rezerwacji = "20991231" Then
            Wpisuje = MsgBox("Czy chcesz zaprogramować:" & vbNewLine & vbNewLine _
              & "otwieranie skrytki:   " & Numer_skrytki & vbNewLine _
              & "kodem bezterminowym" & vbNewLine _
               & "PIN:   " & Pin1 & Pin2, MsgBoxStyle.OkCancel, "Zalvanix")
        Else
            Wpisuje = MsgBox("Czy chcesz zaprogramować:" & vbNewLine & vbNewLine _
            & "otwieranie skrytki:   " & Numer_skrytki & vbNewLine _
            & "w dniu:   " & Rok_rezerwacji & "-" & Miesiac_rezerwacji & "-" & Dzien_rezerwacji & vbNewLine _
             & "PIN:   " & Pin1 & Pin2, MsgBoxStyle.OkCancel, "Zalvanix")
        End If

        If Wpisuje <> vbOK Then Exit Sub
        ' Reply bytes are cleared first. If no valid reply arrives, the PIN/CRC check below then
        ' compares against empty strings and fails, instead of passing on a previous reply.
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
        Dim Od1AE, Od2AE, Od3AE, Od4AE, Od5AE, Od6AE, Od7AE, Od8AE, Od9AE, Od10AE, Od11AE, Od12AE As String
        Dim Od13AE, Od14AE, Od15AE, Od16AE, Od17AE, Od18AE, Od19AE, Od20AE, Od21AE, Od22AE, Od23AE, Od24AE, Od25AE As String

        ' Frame layout as hex strings: three fixed header bytes, then line number, two-digit year,
        ' month, day, locker number and two PIN bytes. Thirteen zero bytes follow, then two CRC
        ' bytes that stay "00" while the CRC is computed.
        Od1AE = "EB"
        Od2AE = "BB"
        Od3AE = "68"
        Od4AE = Dec_Hex(Ktora)
        ' Year, month and day go in as their decimal digits used directly as hex text, not through
        ' Dec_Hex like the line and locker numbers; month "07" stays "07".
        Od5AE = Mid(Rok_rezerwacji, 3, 2)
        Od6AE = Miesiac_rezerwacji
        Od7AE = Dzien_rezerwacji
        Od8AE = Dec_Hex(Numer_skrytki)
        Od9AE = Pin1
        Od10AE = Pin2
        Od11AE = "00"
        Od12AE = "00"
        Od13AE = "00"
        Od14AE = "00"
        Od15AE = "00"
        Od16AE = "00"
        Od17AE = "00"
        Od18AE = "00"
        Od19AE = "00"
        Od20AE = "00"
        Od21AE = "00"
        Od22AE = "00"
        Od23AE = "00"
        Od24AE = "00"
        Od25AE = "00"

        ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and
        ' CRC_L, so this string must be set just before the call.
        LiczbaCCITTdoPoliczenia = Od1AE & Od2AE & Od3AE & Od4AE & Od5AE & Od6AE & Od7AE & Od8AE & Od9AE & Od10AE & Od11AE & Od12AE _
       & Od13AE & Od14AE & Od15AE & Od16AE & Od17AE & Od18AE & Od19AE & Od20AE & Od21AE & Od22AE & Od23AE & Od24AE & Od25AE

        LICZENIE_CCITT_ZALVANIX()

        Od24AE = Dec_Hex(CRC_H)
        Od25AE = Dec_Hex(CRC_L)
        Me.Refresh()
        Dim do_wyslania_, Od1AED, Od2AED, Od3AED, Od4AED, Od5AED, Od6AED, Od7AED, Od8AED, Od9AED, Od10AED, Od11AED, Od12AED As String
        Dim Od13AED, Od14AED, Od15AED, Od16AED, Od17AED, Od18AED, Od19AED, Od20AED, Od21AED, Od22AED, Od23AED, Od24AED, Od25AED As String

        Od1AED = Chr(Hex_Dec(Od1AE))
        Od2AED = Chr(Hex_Dec(Od2AE))
        Od3AED = Chr(Hex_Dec(Od3AE))
        Od4AED = Chr(Hex_Dec(Od4AE))
        Od5AED = Chr(Hex_Dec(Od5AE))
        Od6AED = Chr(Hex_Dec(Od6AE))
        Od7AED = Chr(Hex_Dec(Od7AE))
        Od8AED = Chr(Hex_Dec(Od8AE))
        Od9AED = Chr(Hex_Dec(Od9AE))
        Od10AED = Chr(Hex_Dec(Od10AE))
        Od11AED = Chr(Hex_Dec(Od11AE))
        Od12AED = Chr(Hex_Dec(Od12AE))
        Od13AED = Chr(Hex_Dec(Od13AE))
        Od14AED = Chr(Hex_Dec(Od14AE))
        Od15AED = Chr(Hex_Dec(Od15AE))
        Od16AED = Chr(Hex_Dec(Od16AE))
        Od17AED = Chr(Hex_Dec(Od17AE))
        Od18AED = Chr(Hex_Dec(Od18AE))
        Od19AED = Chr(Hex_Dec(Od19AE))
        Od20AED = Chr(Hex_Dec(Od20AE))
        Od21AED = Chr(Hex_Dec(Od21AE))
        Od22AED = Chr(Hex_Dec(Od22AE))
        Od23AED = Chr(Hex_Dec(Od23AE))
        Od24AED = Chr(Hex_Dec(Od24AE))
        Od25AED = Chr(Hex_Dec(Od25AE))

        do_wyslania_ = Od1AED & Od2AED & Od3AED & Od4AED & Od5AED & Od6AED & Od7AED & Od8AED & Od9AED & Od10AED & Od11AED & Od12AED _
       & Od13AED & Od14AED & Od15AED & Od16AED & Od17AED & Od18AED & Od19AED & Od20AED & Od21AED & Od22AED & Od23AED & Od24AED & Od25AED

        ' The wait loop watches Przyszlo_LAN, so it is emptied before the receiver thread starts
        ' and before sending; this keeps an old reply from being taken as this one.
        Przyszlo_LAN = ""

        Dim Udp_out As IPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
        Dim RECEIVE As Thread

        ' Receivedata runs on a background thread so this handler can keep polling, and the thread
        ' does not keep the process alive on exit.
        RECEIVE = New Thread(AddressOf Receivedata)
        RECEIVE.IsBackground = True
        RECEIVE.Start()

        ' On a single-byte default code page each character becomes one byte, giving the 25-byte
        ' datagram.
        Nadac = System.Text.Encoding.Default.GetBytes(do_wyslania_)
        Client.Send(Nadac, Nadac.Length, Udp_out)
        CzasStart = DateAndTime.Timer
        ' DateAndTime.Timer counts seconds since midnight, and adding 86401 before Mod 86400 keeps
        ' the elapsed value right across midnight, so the wait lasts about two seconds. Starting
        ' at 86399.5 and reading 0.5 gives (0.5 - 86399.5 + 86401) Mod 86400 = 2, which is still
        ' waiting.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' A reply must have at least 25 characters and start with 0xEB, the same first byte as
            ' the request. Shorter or differently headed data keeps the loop waiting until time
            ' runs out.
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

                    ' The reply CRC is computed the same way as the request's: the first 23 bytes
                    ' plus "0000" in place of the CRC bytes. This overwrites CRC_H/CRC_L.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()

                    Exit Do
                End If


            End If
        Loop
        ' Success needs reply bytes 10 and 11 to equal the PIN halves, and bytes 24 and 25 to
        ' equal the freshly computed CRC. A timeout leaves the Od fields empty, which leads to the
        ' error branch.
        If Od10A & Od11A = Pin1 & Pin2 And Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            Dim SQL As String
            SQL = "SELECT * FROM piny ORDER BY Lp"
            Dim Polaczenie As New ADODB.Connection
            Polaczenie.Open(string_bazy)
            Dim rs As New ADODB.Recordset
            rs.ActiveConnection = Polaczenie
            ' Cursor type 3 and lock type 3 are the ADO static cursor and optimistic lock, which
            ' allow AddNew. The SELECT only opens the table for appending.
            rs.Open(SQL, Polaczenie, 3, 3)
            rs.AddNew()
            rs.Fields("Data").Value = Rok_rezerwacji & "-" & Miesiac_rezerwacji & "-" & Dzien_rezerwacji
            rs.Fields("Dep_nazwa").Value = Nazwa_depozytora
            rs.Fields("Pin").Value = Pin1 & Pin2
            rs.Fields("Dep_linia").Value = Ktora
            rs.Fields("Skr_numer").Value = Numer_skrytki
            ' Controller address and port are stored with the PIN so the record points to the unit
            ' it was sent to.
            rs.Fields("Dep_AdresBR").Value = AdresBR
            rs.Fields("Dep_PortBR").Value = PortBR
            ' Only the write is checked (piny has no Dep_nazwa column). It fails when the database
            ' could not be opened, and then the PIN isn't reported as saved.
            Err.Clear()
            rs.Update()
            If Err.Number <> 0 Then MsgBox("Error - proszę powórzyć", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
            rs.Close()
            Polaczenie.Close()
            ' After a successful save, the PIN list for the current line is reloaded before the
            ' confirmation appears.
            Wpisz_piny_dla_wybranej_linii()
            MsgBox("PIN został wpisany", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("Error - proszę powórzyć", MsgBoxStyle.Critical, "Zalvanix")
        End If
        Me.Refresh()

    End Sub
End Class
End Namespace
