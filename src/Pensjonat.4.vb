' Checks whether a card opens a deposit box and removes a card's right to a box, talking to the
' box controller over UDP. Both button handlers first require a selected card (Autonumer 1 to
' 4000) and box (Ktora up to 200), then split Autonumer-1 into a bank AdrHI and a register AdrLO.
' The check handler loads the controller's type and IP address from the hotelgate table and calls
' Co_na_adresie_LAN_X. That routine sends a 25-byte request with a CCITT checksum and waits
' briefly for a 25-byte reply beginning EB, which it leaves in the Od fields for comparison with
' Karta. The removal handler, after confirmation, writes "00000000" into the hotel row for the
' card and then calls the device-writing routines.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared in the check handler against hex text built from reply bytes, so it must hold the
    ''' same digit format Dec_Hex produces, with no separators.
    ''' </summary>
    Dim Karta As String

#Region "Zgoda na odczyt karty"
    Private Sub Klawisz_sprawdz_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_sprawdz_karte.Click
        ' Errors are skipped statement by statement, so later steps run with whatever values
        ' earlier ones left.
        On Error Resume Next

        ' Closing before rebinding frees the local port PortBR; binding a second UdpClient while
        ' the old one still holds it would fail.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        If Autonumer > 0 And Autonumer <= 4000 Then
        Else
            MsgBox("Proszę wskazać kartę", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If Ktora >= 0 And Ktora <= "200" Then
        Else
            MsgBox("proszę wskazać depozytor", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim U_Tyle As String
        Dim u_tyle_conn As ADODB.Connection
        Dim u_tyle_rs As ADODB.Recordset
        U_Tyle = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "'"
        u_tyle_conn = New ADODB.Connection
        u_tyle_conn.Open(string_bazy)
        u_tyle_rs = New ADODB.Recordset
        u_tyle_rs.ActiveConnection = u_tyle_conn
        ' Cursor type 3 is static and lock type 3 is optimistic in ADO; a static cursor makes
        ' RecordCount meaningful for the single-match test below.
        u_tyle_rs.Open(U_Tyle, u_tyle_conn, 3, 3)
        ' With zero or several matching controllers, TypBR and AdresBR keep their previous values.
        If u_tyle_rs.RecordCount = 1 Then
            TypBR = u_tyle_rs.Fields("Typ").Value
            AdresBR = u_tyle_rs.Fields("Adres").Value
        End If
        u_tyle_rs.Close()
        u_tyle_conn.Close()

        ' Example: Autonumer 300 gives 299, so bank 1 and register 43; Autonumer 1 maps to bank 0,
        ' register 0, and 4000 to bank 15, register 159.
        AdrLO = (Autonumer - 1) Mod 256            'numer rejestru
        AdrHI = (Autonumer - 1) \ 256              'numer banku

        ' Fills Od1A to Od25A from the controller reply, which the comparison below reads.
        Co_na_adresie_LAN_X()

        ' The card matches either the hex of reply bytes 6 to 9 or of bytes 6 to 12. The first hex
        ' digit of byte 16 must also equal the box number.
        If Karta = Od6A & Od7A & Od8A & Od9A And Mid(Od16A, 1, 1) = Numer_skrytki Then
            MsgBox("Karta otwiera skrytkę", MsgBoxStyle.Information, "Zalvanix")
        ElseIf Karta = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A And Mid(Od16A, 1, 1) = Numer_skrytki Then
            MsgBox("Karta otwiera skrytkę", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("Karta nie otwiera skrytki", MsgBoxStyle.Critical, "Zalvanix")
        End If

    End Sub
#End Region

#Region "Wybor od drugiej strony"
    Private Sub Klawisz_usun_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_karte.Click
        On Error Resume Next
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        ' Eight zeros form the permission value written into the box column, clearing the card's
        ' access to that box.
        Uprawnienia = "00000000"
        If Autonumer > 0 And Autonumer <= 4000 Then
        Else
            MsgBox("Proszę wskazać osobę", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If Ktora >= 0 And Ktora <= "200" Then
        Else
            MsgBox("proszę wskazać depozytor", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim OdWybrania As New Integer

        OdWybrania = MsgBox("Czy chcesz usunąć kartę z urządzenia", MsgBoxStyle.OkCancel, "Zalvanix")
        ' MsgBox returns 1 for OK, so Cancel leaves both the database and the device untouched.
        If OdWybrania = "1" Then
            Dim U_Tyle As String
            Dim u_tyle_conn As ADODB.Connection
            Dim u_tyle_rs As ADODB.Recordset
            ' Selects the card's row by its Lp number; the update below assumes the query returns
            ' that row.
            U_Tyle = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp" 'select kolumna z jakis tam wiersz
            u_tyle_conn = New ADODB.Connection
            u_tyle_conn.Open(string_bazy)
            u_tyle_rs = New ADODB.Recordset
            u_tyle_rs.ActiveConnection = u_tyle_conn
            u_tyle_rs.Open(U_Tyle, u_tyle_conn, 3, 3)
            ' Each box has its own column named L followed by the box number, e.g. box 12 writes
            ' column L12.
            u_tyle_rs.Fields("L" & Ktora).Value = Uprawnienia
            u_tyle_rs.Update()
            u_tyle_rs.Close()
            u_tyle_conn.Close()

            ' AdrLO and AdrHI are set before the device routines are called, using the same split
            ' as in the check handler.
            AdrLO = (Autonumer - 1) Mod 256            'numer rejestru
            AdrHI = (Autonumer - 1) \ 256              'numer banku

            Wpisz_na_adresie_LAN_X()
            Wpisz_karty_goscia_dla_wybranej_linii()

        End If
    End Sub
#End Region

#Region "Zaczytanie danych z LAN ZALVANIX"
    Private Sub Co_na_adresie_LAN_X()
        On Error Resume Next
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        ' Prefixing "a" makes Nothing and an empty string both compare equal to "a", so either
        ' counts as a missing address.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Clearing every reply field first means a timeout or a reply without EB leaves zeros and
        ' empty strings, never bytes from an earlier exchange.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0
        Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0
        Od23 = 0 : Od24 = 0 : Od25 = 0

        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = ""
        Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = ""
        Od23A = "" : Od24A = "" : Od25A = ""

        Dim CRCTCP() As Byte
        Dim CWARTOSC, ODP As String
        Dim DataThread As System.Threading.Thread
        Dim ipEP As IPEndPoint

        Dim T3, T4 As String
        Dim IP01, IP02, IP03, IP04, IP05, IP06, IP07, IP08, IP09, IP10, IP11, IP12, IP13, IP14, IP15, IP16, IP17, IP18, IP19, IP20, IP21 As String
        Dim CCITT_H, CCITT_L As String

        T3 = "EB"
        T4 = "BB"
        CCITT_H = "57"
        CCITT_L = Dec_Hex(Ktora)
        IP01 = Dec_Hex(AdrHI)
        IP02 = Dec_Hex(AdrLO)
        IP03 = "00"
        IP04 = "00"
        IP05 = "00"
        IP06 = "00"
        IP07 = "00"
        IP08 = "00"
        IP09 = "00"
        IP10 = "00"
        IP11 = "00"
        IP12 = "00"
        IP13 = "00"
        IP14 = "00"
        IP15 = "00"
        IP16 = "00"
        IP17 = "00"
        IP18 = "00"
        IP19 = "00"
        IP20 = "00"
        IP21 = "00"
        ' The request is EB BB 57, the box number, bank, register and nineteen zero bytes; the
        ' checksum is computed with its own last two bytes still zero.
        LiczbaCCITTdoPoliczenia = T3 & T4 & CCITT_H & CCITT_L & IP01 & IP02 & IP03 & IP04 & IP05 & IP06 & IP07 & IP08 & IP09 & IP10 & IP11 & IP12 & IP13 & IP14 & IP15 & IP16 & IP17 & IP18 & IP19 & IP20 & IP21
        LICZENIE_CCITT_ZALVANIX()
        ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves the result in CRC_H and
        ' CRC_L, which replace the last two bytes.
        IP20 = Dec_Hex(CRC_H)
        IP21 = Dec_Hex(CRC_L)

        Me.Refresh()
        ' Each hex pair becomes one character, giving the 25-character frame that is turned into
        ' bytes for sending.
        CWARTOSC = Chr(Hex_Dec(T3)) & Chr(Hex_Dec(T4)) & Chr(Hex_Dec(CCITT_H)) & Chr(Hex_Dec(CCITT_L)) & Chr(Hex_Dec(IP01)) & Chr(Hex_Dec(IP02)) _
          & Chr(Hex_Dec(IP03)) & Chr(Hex_Dec(IP04)) & Chr(Hex_Dec(IP05)) & Chr(Hex_Dec(IP06)) _
          & Chr(Hex_Dec(IP07)) & Chr(Hex_Dec(IP08)) & Chr(Hex_Dec(IP09)) & Chr(Hex_Dec(IP10)) & Chr(Hex_Dec(IP11)) & Chr(Hex_Dec(IP12)) & Chr(Hex_Dec(IP13)) _
          & Chr(Hex_Dec(IP14)) & Chr(Hex_Dec(IP15)) & Chr(Hex_Dec(IP16)) & Chr(Hex_Dec(IP17)) & Chr(Hex_Dec(IP18)) & Chr(Hex_Dec(IP19)) & Chr(Hex_Dec(IP20)) _
          & Chr(Hex_Dec(IP21))

        ' Cleared before the receive thread starts, so the wait loop only reacts to text that
        ' arrives after this request.
        Przyszlo_LAN = ""

        ipEP = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
        ' The receiving thread is started before Send so that a fast reply is not missed.
        DataThread = New System.Threading.Thread(AddressOf Receivedata)   'odbiór informacji
        DataThread.IsBackground = True
        DataThread.Start()

        CRCTCP = System.Text.Encoding.Default.GetBytes(CWARTOSC)
        Client.Send(CRCTCP, CRCTCP.Length, ipEP)

        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight. While elapsed time e is under a day, (e + 86401)
        ' Mod 86400 equals e + 1, so the loop runs for about 2 seconds. Example: start 86399.5 and
        ' now 0.5 give 2, so a wait across midnight still ends.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' Keeps the form responsive and lets the loop see Przyszlo_LAN change while it polls.
            Application.DoEvents()
            ' At least 25 characters are needed, one per reply byte read below.
            If Len(Przyszlo_LAN) > 24 Then 'Jak przyszły dane
                ODP = Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                If ODP = "EB" Then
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

                    Od1 = Hex_Dec(Od1A) 'konwersja do zapisu modułu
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

                    ' Recomputes the checksum over reply bytes 1 to 23 with the two checksum bytes
                    ' replaced by zeros, the same layout used when the request was built.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A _
                    & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()

                    Exit Do
                End If
            End If
        Loop

    End Sub
#End Region

End Class
End Namespace
