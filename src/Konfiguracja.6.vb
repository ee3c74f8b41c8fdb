' Handles the cancel button and the change-address button of the configuration form. The
' change-address button writes a new IP address and port into a controller over UDP and stores
' them in the hotelgate table. The click handler checks the entered address and asks the user to
' confirm the PROG jumper. It then runs Zmien_IP_stare and, if that reply does not match an
' accepted pattern, runs Zmien_IP_X as a second attempt. Zmien_IP_X builds a 25-byte frame, sends
' it, waits for Przyszlo_LAN to fill, and splits the reply into the shared Od1..Od25 and
' Od1A..Od25A fields, which the caller reads to report the result.
Option Strict Off
Option Explicit On

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the form to idle: Informacja is hidden, Polecenie goes back to "nic", and the device
    ''' name box is emptied and repainted at once.
    ''' </summary>
    Private Sub Klawisz_Anuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        On Error Resume Next
        Informacja.Visible = False
        Polecenie = "nic"
        Nazwa_urzadzenia.Text = ""
        Nazwa_urzadzenia.Refresh()
    End Sub
    Private Sub Klawisz_Zmien_IP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zmien_IP.Click
        ' With On Error Resume Next, a failing statement is skipped and the handler carries on, so
        ' execution still reaches the result message below.
        On Error Resume Next
        If Len(KodIP.Text) > 7 Then

        Else
            MsgBox("proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim odp As String
        ' MsgBox returns 2 for Cancel, which stops before anything is sent; OK lets the first
        ' attempt run.
        odp = MsgBox("Czy zwora na płytce jest w pozycji PROG ?", MsgBoxStyle.OkCancel, "Zalvanix")
        Select Case odp
            Case 2 'oznacza Anuluj
                Exit Sub
            Case Else
                Zmien_IP_stare()
        End Select
        ' Either success reply here skips the second attempt. Any other content in Od1A..Od16A,
        ' including empty, makes Zmien_IP_X run.
        If Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A = "EB0102030405C0A80064060708091011" Or Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A = "EBEE0102030405060708091011000000" Then
        Else
            Zmien_IP_X()
        End If
        ' The message depends only on the first 16 reply bytes, as set by whichever attempt ran
        ' last; Od17A..Od25A do not affect it.
        Select Case (Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A)

            Case "EBEE0102030405060708091011000000"
                MsgBox("Polecenie zostało wykonane", MsgBoxStyle.Information, "Zalvanix")

            Case "EB0102030405C0A80064060708091011"
                MsgBox("Polecenie zostało wykonane", MsgBoxStyle.Information, "Zalvanix")
            Case Else
                MsgBox("Adres IP nie został wpisany do sterownika", MsgBoxStyle.Critical, "Zalvanix")
        End Select

    End Sub
    Private Sub Zmien_IP_X()
        On Error Resume Next
        Client.Close()
        ' Closing and recreating Client binds a fresh socket to local port 1007, the same port the
        ' frame is sent to.
        Client = New System.Net.Sockets.UdpClient(1007)
        Nazwa_urzadzenia.Text = ""
        Me.Refresh()
        Dim R As Integer
        ' All reply fields are cleared first, so if no valid reply arrives the caller sees empty
        ' Od1A..Od16A and reports failure.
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
        ' The frame goes to the stored factory address from the application settings; KodIP.Text
        ' is only the address written into the frame.
        AdresBR = GetSetting(My.Application.Info.Title, "Properties", "AdresFabryczny", "192.168.0.100")
        PortBR = "1007"
        Dim d0 As String 'EB
        Dim d1 As String 'BB
        Dim d2 As String '03
        Dim d3 As String
        Dim d4 As String '0
        Dim d5 As String '0
        Dim d6 As String '0
        Dim d7 As String '0
        Dim d8 As String '0
        Dim d9 As String
        Dim d10 As String
        Dim d11 As String
        Dim d12 As String
        Dim d13 As String '0
        Dim d14 As String '0
        Dim d15 As String '0
        Dim d16 As String
        Dim d17 As String
        Dim d18 As String '0
        Dim d19 As String '0
        Dim d20 As String '0
        Dim d21 As String '0
        Dim d22 As String '0
        Dim d23 As String
        Dim d24 As String

        ' Frame layout: bytes 0-2 are the header, 3-8 zeros, 9-12 the new IP octets, 13-15 zeros,
        ' 16-17 the port high and low bytes, 18-22 zeros, and 23-24 the checksum.
        d0 = "EB"
        d1 = "BB"
        d2 = "03"
        ' In PROG mode the controller answers at address 00.
        d3 = "00"
        d4 = "00"
        d5 = "00"
        d6 = "00"
        d7 = "00"
        d8 = "00"

        'zamiana IP na HEX
        Dim T1, T2, T3, T4 As String
        T1 = ""
        T2 = ""
        T3 = ""
        T4 = ""
        Dim WSAD As Integer
        WSAD = 1
        R = 1
        While (R < 16)
            Select Case WSAD
                Case 1
                    If Mid(KodIP.Text, R, 1) = "." Then
                        WSAD = WSAD + 1
                    Else
                        T1 = T1 & Mid(KodIP.Text, R, 1)
                    End If

                Case 2
                    If Mid(KodIP.Text, R, 1) = "." Then
                        WSAD = WSAD + 1
                    Else
                        T2 = T2 & Mid(KodIP.Text, R, 1)
                    End If

                Case 3
                    If Mid(KodIP.Text, R, 1) = "." Then
                        WSAD = WSAD + 1
                    Else
                        T3 = T3 & Mid(KodIP.Text, R, 1)
                    End If
                Case 4
                    If Mid(KodIP.Text, R, 1) = "." Then
                        WSAD = WSAD + 1
                    Else
                        T4 = T4 & Mid(KodIP.Text, R, 1)
                    End If

            End Select
            R = R + 1
        End While
        d9 = Dec_Hex(T1)
        d10 = Dec_Hex(T2)
        d11 = Dec_Hex(T3)
        d12 = Dec_Hex(T4)
        d13 = "00"
        d14 = "00"
        d15 = "00"

        Dim P1, P2, PL As String
        P1 = ""
        P2 = ""
        ' The port's hex text is padded to four digits so that P1 is the high byte and P2 the low
        ' byte. For example, port 1007 gives "3EF", padded to "03EF", so d16="03" and d17="EF". A
        ' one-digit hex result is not padded.
        PL = Hex(KodPort.Text)
        Select Case Len(PL)
            Case 3
                PL = "0" & PL
            Case 2
                PL = "00" & PL
        End Select
        P1 = Mid(PL, 1, 2)
        P2 = Mid(PL, 3, 2)
        d16 = P1
        d17 = P2
        d18 = "00"
        d19 = "00"
        d20 = "00"
        d21 = "00"
        d22 = "00"
        d23 = "00"
        d24 = "00"
        ' The checksum is computed over all 25 bytes while d23 and d24 are still "00"; those two
        ' are then replaced by CRC_H and CRC_L as set by LICZENIE_CCITT_ELARM.
        LiczbaCCITTdoPoliczenia = d0 & d1 & d2 & d3 & d4 & d5 & d6 & d7 & d8 & d9 & d10 & d11 & d12 & d13 & d14 & d15 & d16 & d17 & d18 & d19 & d20 & d21 & d22 & d23 & d24

        LICZENIE_CCITT_ELARM()

        d23 = Dec_Hex(CRC_H)
        d24 = Dec_Hex(CRC_L)

        Dim Ramka As String
        ' Each hex pair becomes one character through Hex_Dec and Chr, and Encoding.Default turns
        ' the string into the bytes that are sent.
        Ramka = Chr(Hex_Dec(d0)) & Chr(Hex_Dec(d1)) & Chr(Hex_Dec(d2)) & Chr(Hex_Dec(d3)) & Chr(Hex_Dec(d4)) & Chr(Hex_Dec(d5)) & Chr(Hex_Dec(d6)) & Chr(Hex_Dec(d7)) & Chr(Hex_Dec(d8)) & Chr(Hex_Dec(d9)) & Chr(Hex_Dec(d10)) & Chr(Hex_Dec(d11)) & Chr(Hex_Dec(d12)) & Chr(Hex_Dec(d13)) & Chr(Hex_Dec(d14)) & Chr(Hex_Dec(d15)) & Chr(Hex_Dec(d16)) & Chr(Hex_Dec(d17)) & Chr(Hex_Dec(d18)) & Chr(Hex_Dec(d19)) & Chr(Hex_Dec(d20)) & Chr(Hex_Dec(d21)) & Chr(Hex_Dec(d22)) & Chr(Hex_Dec(d23)) & Chr(Hex_Dec(d24))


        ' Przyszlo_LAN is emptied and the Receivedata thread is started before sending, so an
        ' early reply is not missed and an old one is not taken for it.
        Przyszlo_LAN = ""
        Dim IPEndPointX As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        Dim receivetheaddress As New Threading.Thread(AddressOf Receivedata)
        receivetheaddress.IsBackground = True
        receivetheaddress.Start()
        Dim DataToSend As Byte() = System.Text.Encoding.Default.GetBytes(Ramka)

        Client.Send(DataToSend, DataToSend.Length, IPEndPointX)
        CzasStart = DateAndTime.Timer()
        ' Timer counts seconds since midnight, and adding 86401 then taking Mod 86400 keeps the
        ' difference positive across midnight. At start the value is 1, so the loop ends after
        ' about 2 seconds. Started at 86399.5 and checked at 0.5, the value is 2 and the loop
        ' keeps waiting.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' A reply counts only when more than 24 characters have arrived and the first
            ' character is EB. Each of the 25 bytes is then stored as hex text in Od#A and as a
            ' number in Od#.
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
                    ' The checksum is recomputed over the first 23 reply bytes with the checksum
                    ' slot zeroed, as for the outgoing frame, leaving the result in CRC_H and
                    ' CRC_L.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()

                    Exit Do
                End If
            End If
        Loop
        Tasma.Value = 0
        Dim SQL As String
        SQL = ""
        ' Ktora is still the selected line, so its row gets the new address, as in Zmien_IP_stare.
        If Ktora >= 0 And Ktora <= 250 Then
            SQL = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
        End If

        Dim cn As ADODB.Connection
        cn = New ADODB.Connection
        cn.Open(string_bazy)

        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset
        rs.ActiveConnection = cn
        rs.Open(SQL, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The new address and port are written to the row whether or not a reply arrived during
        ' the wait.
        rs.Fields("Adres").Value = KodIP.Text
        rs.Fields("Port").Value = KodPort.Text

        rs.Update()
        rs.Close()
        cn.Close()

    End Sub

End Class
End Namespace
