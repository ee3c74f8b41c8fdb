' Sends a new IP address to a network device over UDP, records it in the database, and saves
' card-reader settings when the form is closed. Zmien_IP_stare splits the address typed in KodIP
' into four octets and packs them into an 18-byte frame with a sum byte and two CRC bytes. It
' sends the frame from a fresh UdpClient on port 1007 to the address stored under the
' AdresFabryczny setting. A background thread running Receivedata is started before sending, and
' the form thread polls the shared Przyszlo_LAN string for a short time, unpacking the first reply
' into the shared Od and OdA fields. Afterwards the address and port are written to the hotelgate
' row whose Num is Ktora, and the Koniec button stores the reader type and port in the application
' settings before closing.
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole exchange on the UI thread. Because of On Error Resume Next, a failing step
    ''' such as a socket or database call does not stop the steps after it.
    ''' </summary>
    Private Sub Zmien_IP_stare()
        On Error Resume Next

        ' The shared client is closed and a new one is bound to local port 1007, so the send below
        ' goes out from that port on a fresh socket instead of the closed one.
        Zmienne_publiczne.Client.Close()
        Zmienne_publiczne.Client = New UdpClient(1007)


        ' All reply fields are cleared first. If no reply arrives within the wait below, they stay
        ' 0 and empty instead of holding an earlier answer.
        Od1 = 0 'OD 1   Odpowiedz
        Od2 = 0 'OD 2
        Od3 = 0 'OD 3
        Od4 = 0 'OD 4
        Od5 = 0 'OD 5
        Od6 = 0 'OD 6
        Od7 = 0 'OD 7
        Od8 = 0 'OD 8
        Od9 = 0 'OD 9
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
        Od1A = "" 'OD 1   Odpowiedz
        Od2A = "" 'OD 2
        Od3A = "" 'OD 3
        Od4A = "" 'OD 4
        Od5A = "" 'OD 5
        Od6A = "" 'OD 6
        Od7A = "" 'OD 7
        Od8A = "" 'OD 8
        Od9A = "" 'OD 9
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


        Dim ileKropek As Integer
        Dim Ikro As Integer
        Dim Oktet1 As String
        Dim Oktet2 As String
        Dim Oktet3 As String
        Dim Oktet4 As String
        Oktet1 = ""
        Oktet2 = ""
        Oktet3 = ""
        Oktet4 = ""


        Ikro = 1
        ileKropek = 1
        While Ikro < 16
            If ileKropek = 1 Then
                If Mid(KodIP.Text, Ikro, 1) = "." Then
                    ileKropek = ileKropek + 1
                Else
                    Oktet1 = Oktet1 & Mid(KodIP.Text, Ikro, 1)
                End If
            Else
                If ileKropek = 2 Then
                    If Mid(KodIP.Text, Ikro, 1) = "." Then
                        ileKropek = ileKropek + 1
                    Else
                        Oktet2 = Oktet2 & Mid(KodIP.Text, Ikro, 1)
                    End If
                Else
                    If ileKropek = 3 Then
                        If Mid(KodIP.Text, Ikro, 1) = "." Then
                            ileKropek = ileKropek + 1
                        Else
                            Oktet3 = Oktet3 & Mid(KodIP.Text, Ikro, 1)
                        End If
                    Else
                        If ileKropek = 4 Then
                            If Mid(KodIP.Text, Ikro, 1) = "." Then
                                ileKropek = ileKropek + 1
                            Else
                                Oktet4 = Oktet4 & Mid(KodIP.Text, Ikro, 1)
                            End If
                        End If
                    End If
                End If
            End If
            Ikro = Ikro + 1
        End While

        ' The first nine bytes are fixed values, bytes 10 to 13 carry the new octets, and bytes 14
        ' and 15 are zero.
        S1 = 235
        S2 = 238
        S3 = 221
        S4 = 204
        S5 = 10
        S6 = 7
        S7 = 0
        S8 = 0
        S9 = 0
        S10 = Oktet1
        S11 = Oktet2
        S12 = Oktet3
        S13 = Oktet4
        S14 = 0
        S15 = 0
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        ' CRC_H and CRC_L, read after this call when the frame is built, become the last two
        ' bytes. Tasma shows progress.
        LICZENIE_CCITT()
        Tasma.Value = 2

        Dim Rozkaz As String
        ' The frame is 18 characters, one per byte value, turned into bytes with the system
        ' default encoding before sending.
        Rozkaz = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
        Dim ip0 As IPEndPoint = New IPEndPoint(IPAddress.Parse(GetSetting(My.Application.Info.Title, "Properties", "AdresFabryczny", "192.168.0.100")), 1007)
        ' Przyszlo_LAN is emptied before the receiver thread starts, so the loop below only sees
        ' data that arrives after this request. The thread is a background thread, so it does not
        ' keep the program running after the form exits.
        Przyszlo_LAN = ""
        Dim ReceiveDataThread As New System.Threading.Thread(AddressOf Receivedata)
        ReceiveDataThread.IsBackground = True
        ReceiveDataThread.Start()
        Dim Wyslij0 As Byte() = System.Text.Encoding.Default.GetBytes(Rozkaz)
        Client.Send(Wyslij0, Wyslij0.Length, ip0)

        CzasStart = DateAndTime.Timer
        Dim Odbior As String
        Odbior = ""
        ' Timer counts seconds since midnight, and adding 86401 then taking Mod 86400 keeps the
        ' difference positive across midnight. The extra 1 ends the loop once about two seconds
        ' have passed: start 86399 and now 1 give (1 - 86399 + 86401) Mod 86400 = 3. DoEvents
        ' keeps the form responsive while waiting.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' Only a reply longer than 24 characters is parsed, and only the first such reply,
            ' since each branch leaves the loop.
            If Len(Przyszlo_LAN) > 24 Then
                ' A reply whose first byte is 0xEB, the same value as S1, is read as 25 one-byte
                ' fields. The first 23 fields as hex text, plus 0000, are handed to
                ' LICZENIE_CCITT_ELARM through LiczbaCCITTdoPoliczenia.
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
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()
                    Exit While
                Else
                    ' Any other reply is read as 18 two-byte fields. Each pair of characters is
                    ' joined as hex text and then converted to a number.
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
                    Exit While
                End If
            End If
        End While
        ' The address is written to the database whether or not a reply arrived, because nothing
        ' below checks the Od fields.
        Tasma.Value = 0

        Dim Rozkaz1 As String
        Rozkaz1 = ""
        ' Rozkaz1 is only filled when Ktora is between 0 and 250.
        If Ktora >= 0 And Ktora <= 250 Then
            ' LIKE without a wildcard matches only the Num equal to Ktora.
            Rozkaz1 = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
        End If

        Dim Polaczenie As New ADODB.Connection
        Polaczenie.Open(string_bazy)
        Dim rekordy As New ADODB.Recordset
        rekordy.ActiveConnection = Polaczenie
        ' Cursor type 3 and lock type 3 are the ADO static cursor and optimistic lock, which allow
        ' the row to be edited. The new address and port go into the first matched row.
        rekordy.Open(Rozkaz1, Polaczenie, 3, 3)
        rekordy.Fields("Adres").Value = KodIP.Text
        rekordy.Fields("Port").Value = KodPort.Text
        rekordy.Update()
        rekordy.Close()
        Polaczenie.Close()
    End Sub

    ''' <summary>
    ''' Sets the shared Koniec flag to tak before closing. Reader settings are saved only when one
    ''' of the two options is checked; otherwise the earlier saved values stay.
    ''' </summary>
    Private Sub Klawisz_Koniec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Koniec = "tak"

        If CzKart_BRAK.Checked = True Then
            ' With no reader, the type is 0, the port is 0 and the reader name is empty.
            SaveSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "0")
            SaveSetting(My.Application.Info.Title, "Properties", "PortCz", "0")
            SaveSetting(My.Application.Info.Title, "Properties", "Czytnikkart", "")
        ElseIf CzKart_USB.Checked = True Then
            ' A USB reader is stored as type 3, with the port chosen in cboPortCz.
            SaveSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "3")
            SaveSetting(My.Application.Info.Title, "Properties", "PortCz", cboPortCz.Text)
            SaveSetting(My.Application.Info.Title, "Properties", "CzytnikKart", "")
        End If
        Me.Close()
    End Sub

End Class
End Namespace
