' Two button handlers on this form talk to a depozytor over UDP and keep the ADODB database in
' step with it. The first builds a 25-byte command frame and checksums it with
' LICZENIE_CCITT_ZALVANIX. It sends the frame to AdresBR on PortBR, waits about two seconds for a
' reply and checks the reply's checksum. Only then does it delete that line's rows from piny. The
' second writes a card's Uprawnienia into the hotel table, reads the line's Typ and Adres from
' hotelgate, splits the card number into AdrHI and AdrLO, and calls Wpisz_na_adresie_LAN_X. Both
' handlers share form state with unshown members: Ktora, Client, AdresBR, PortBR, Przyszlo_LAN,
' CRC_H and CRC_L.
Imports ADODB
Imports System.Net.Sockets
Imports System.Net

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Filled from the Typ column of the hotelgate row for the selected line when a card is
    ''' written.
    ''' </summary>
    Private TypBR As String



    ''' <summary>
    ''' Card number selected on the form; writing a card requires a value from 1 to 16000.
    ''' </summary>
    Private Autonumer As Int32
    ''' <summary>
    ''' Text stored into the hotel table column L&lt;Ktora&gt; for the selected card.
    ''' </summary>
    Private Uprawnienia As String

    ''' <summary>
    ''' High byte of the zero-based card index, set just before Wpisz_na_adresie_LAN_X is called.
    ''' </summary>
    Private AdrHI As Int32
    Private AdrLO As Int32

    ''' <summary>
    ''' Shown in the confirmation prompt before all PINs of a depozytor are removed.
    ''' </summary>
    Private Nazwa_depozytora As String

    Private Sub Klawisz_usun_PIN_wszystkie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_PIN_wszystkie.Click


        ' Until the handler switches to Blad_bazy below, any failing statement is skipped and the
        ' next one runs.
        On Error Resume Next

        ' Closing and recreating the client binds a fresh UDP socket to PortBR, dropping whatever
        ' the previous one held.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))


        If Ktora >= 0 And Ktora <= "200" Then

        Else
            MsgBox("proszę wskazać depozytor", vbCritical, "Zalvanix")
            Exit Sub
        End If
        Dim [Operator] As Int32

        ' MsgBox returns 1 only for OK, so Cancel or closing the box leaves the handler untouched.
        [Operator] = MsgBox("Czy chcesz usunąć wszystkie piny z pamięci depozytora " + Nazwa_depozytora + " ?", vbOKCancel, "Zalvanix")
        If [Operator] <> 1 Then
            Exit Sub
        End If


        ' Reply fields are reset so values from an earlier exchange can't satisfy the checksum
        ' test after this send.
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
        Od24A = ""
        Od25A = ""


        Przyszlo_LAN = ""

        Dim BS1 As String
        Dim BS2 As String
        Dim BS3 As String
        Dim BS4 As String
        Dim BS5 As String
        Dim BS6 As String
        Dim BS7 As String
        Dim BS8 As String
        Dim BS9 As String
        Dim BS10 As String
        Dim BS11 As String
        Dim BS12 As String
        Dim BS13 As String
        Dim BS14 As String
        Dim BS15 As String
        Dim BS16 As String
        Dim BS17 As String
        Dim BS18 As String
        Dim BS19 As String
        Dim BS20 As String
        Dim BS21 As String
        Dim BS22 As String
        Dim BS23 As String
        Dim BS24 As String
        Dim BS25 As String

        ' The frame is 25 bytes: the fixed header EB BB 6B, the line number Ktora in byte 4, zero
        ' filler, and two checksum bytes at positions 24 and 25.
        BS1 = "EB"
        BS2 = "BB"
        BS3 = "6B"
        BS4 = Dec_Hex(Ktora)
        BS5 = "00"
        BS6 = "00"
        BS7 = "00"
        BS8 = "00"
        BS9 = "00"
        BS10 = "00"
        BS11 = "00"
        BS12 = "00"
        BS13 = "00"
        BS14 = "00"
        BS15 = "00"
        BS16 = "00"
        BS17 = "00"
        BS18 = "00"
        BS19 = "00"
        BS20 = "00"
        BS21 = "00"
        BS22 = "00"
        BS23 = "00"
        BS24 = "00"
        BS25 = "00"

        ' The checksum covers all 25 positions with the last two still "00"; the reply is checked
        ' the same way below.
        LiczbaCCITTdoPoliczenia = BS1 + BS2 + BS3 + BS4 + BS5 + BS6 + BS7 + BS8 + BS9 + BS10 + BS11 + BS12 + BS13 + BS14 + BS15 + BS16 + BS17 + BS18 + BS19 + BS20 + BS21 + BS22 + BS23 + BS24 + BS25

        Call LICZENIE_CCITT_ZALVANIX()

        ' Only after the checksum is computed are its high and low bytes placed in the two
        ' trailing positions.
        BS24 = Dec_Hex(CRC_H)
        BS25 = Dec_Hex(CRC_L)

        Refresh()


        Dim Polecenie_LAN As String

        Dim BSO1 As Char
        Dim BSO2 As Char
        Dim BSO3 As Char
        Dim BSO4 As Char
        Dim BSO5 As Char
        Dim BSO6 As Char
        Dim BSO7 As Char
        Dim BSO8 As Char
        Dim BSO9 As Char
        Dim BSO10 As Char
        Dim BSO11 As Char
        Dim BSO12 As Char
        Dim BSO13 As Char
        Dim BSO14 As Char
        Dim BSO15 As Char
        Dim BSO16 As Char
        Dim BSO17 As Char
        Dim BSO18 As Char
        Dim BSO19 As Char
        Dim BSO20 As Char
        Dim BSO21 As Char
        Dim BSO22 As Char
        Dim BSO23 As Char
        Dim BSO24 As Char
        Dim BSO25 As Char

        ' Each hex byte text becomes one character so the frame can be sent as a string.
        BSO1 = Chr(Hex_Dec(BS1))
        BSO2 = Chr(Hex_Dec(BS2))
        BSO3 = Chr(Hex_Dec(BS3))
        BSO4 = Chr(Hex_Dec(BS4))
        BSO5 = Chr(Hex_Dec(BS5))
        BSO6 = Chr(Hex_Dec(BS6))
        BSO7 = Chr(Hex_Dec(BS7))
        BSO8 = Chr(Hex_Dec(BS8))
        BSO9 = Chr(Hex_Dec(BS9))
        BSO10 = Chr(Hex_Dec(BS10))
        BSO11 = Chr(Hex_Dec(BS11))
        BSO12 = Chr(Hex_Dec(BS12))
        BSO13 = Chr(Hex_Dec(BS13))
        BSO14 = Chr(Hex_Dec(BS14))
        BSO15 = Chr(Hex_Dec(BS15))
        BSO16 = Chr(Hex_Dec(BS16))
        BSO17 = Chr(Hex_Dec(BS17))
        BSO18 = Chr(Hex_Dec(BS18))
        BSO19 = Chr(Hex_Dec(BS19))
        BSO20 = Chr(Hex_Dec(BS20))
        BSO21 = Chr(Hex_Dec(BS21))
        BSO22 = Chr(Hex_Dec(BS22))
        BSO23 = Chr(Hex_Dec(BS23))
        BSO24 = Chr(Hex_Dec(BS24))
        BSO25 = Chr(Hex_Dec(BS25))


        Polecenie_LAN = BSO1 + BSO2 + BSO3 + BSO4 + BSO5 + BSO6 + BSO7 + BSO8 + BSO9 + BSO10 + BSO11 + BSO12 + BSO13 + BSO14 + BSO15 + BSO16 + BSO17 + BSO18 + BSO19 + BSO20 + BSO21 + BSO22 + BSO23 + BSO24 + BSO25


        Dim Adr As IPEndPoint
        Dim T As Threading.Thread
        Dim Bys As Byte()

        ' The same port number serves as the local bind port and the destination port.
        Adr = New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))

        Przyszlo_LAN = ""
        ' The wait loop below polls Przyszlo_LAN, cleared just before. Starting the receiver
        ' thread before Send lets a fast answer arrive while the loop is waiting.
        T = New Threading.Thread(AddressOf Receivedata)
        T.IsBackground = True
        T.Start()

        ' Encoding.Default maps the characters back to bytes, so characters above 127 depend on
        ' the system code page.
        Bys = System.Text.Encoding.Default.GetBytes(Polecenie_LAN)
        Client.Send(Bys, Bys.Length, Adr)

        CzasStart = CInt(DateAndTime.Timer)
        ' The expression equals elapsed seconds plus one, even across midnight, so the loop runs
        ' for about two seconds. With CzasStart 100, a Timer of 101.5 gives 2.5 and the loop keeps
        ' waiting; at 102 the value reaches 3 and it stops. With CzasStart 86399, a Timer of 0.5
        ' gives 2.5, so the midnight wrap doesn't end the wait early.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' Pumping messages keeps the form responsive while the reply is awaited.
            Application.DoEvents()
            ' A reply is accepted only once at least 25 characters are present and the first one
            ' is EB; Asc reads just the first character of the two taken by Mid.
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


                    Od1 = CInt(Hex_Dec(Od1A))
                    Od2 = CInt(Hex_Dec(Od2A))
                    Od3 = CInt(Hex_Dec(Od3A))
                    Od4 = CInt(Hex_Dec(Od4A))
                    Od5 = CInt(Hex_Dec(Od5A))
                    Od6 = CInt(Hex_Dec(Od6A))
                    Od7 = CInt(Hex_Dec(Od7A))
                    Od8 = CInt(Hex_Dec(Od8A))
                    Od9 = CInt(Hex_Dec(Od9A))
                    Od10 = CInt(Hex_Dec(Od10A))
                    Od11 = CInt(Hex_Dec(Od11A))
                    Od12 = CInt(Hex_Dec(Od12A))
                    Od13 = CInt(Hex_Dec(Od13A))
                    Od14 = CInt(Hex_Dec(Od14A))
                    Od15 = CInt(Hex_Dec(Od15A))
                    Od16 = CInt(Hex_Dec(Od16A))
                    Od17 = CInt(Hex_Dec(Od17A))
                    Od18 = CInt(Hex_Dec(Od18A))
                    Od19 = CInt(Hex_Dec(Od19A))
                    Od20 = CInt(Hex_Dec(Od20A))
                    Od21 = CInt(Hex_Dec(Od21A))
                    Od22 = CInt(Hex_Dec(Od22A))
                    Od23 = CInt(Hex_Dec(Od23A))
                    Od24 = CInt(Hex_Dec(Od24A))
                    Od25 = CInt(Hex_Dec(Od25A))



                    ' As for the sent frame, the checksum is computed over the first 23 reply
                    ' bytes plus a zero pair in place of bytes 24 and 25.
                    LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"

                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If

        Loop

        ' The rows are deleted only when bytes 24 and 25 of the reply equal the checksum just
        ' computed over the rest.
        If Od24A + Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            Dim SQL As String
            ' LIKE without wildcards here matches rows whose Dep_linia equals the text of Ktora.
            SQL = "SELECT * FROM piny WHERE [Dep_linia] like '" + CStr(Ktora) + "' ORDER BY Lp"

            Dim Conn As New ADODB.Connection
            Dim RS As New ADODB.Recordset
            ' A database step that fails jumps to the end, so the PINs aren't reported as removed.
            On Error GoTo Blad_bazy
            Conn.Open(string_bazy)

            With RS
                .ActiveConnection = Conn
                .Open(SQL, Conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                ' Each matching row is deleted and saved in turn until the static cursor reaches
                ' EOF.
                Do While RS.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not RS.EOF
                    .Delete(AffectEnum.adAffectCurrent)
                    .Update()
                    .MoveNext()
                    If RS.EOF Then Exit Do
                Loop

                .Close()

            End With
            Conn.Close()

            ' Reloads the PIN list for the selected line so the form shows the now-empty state.
            Call Wpisz_piny_dla_wybranej_linii()
            MsgBox("Polecenie wykonane", vbInformation, "Zalvanix")
            Exit Sub

        End If

        ' Reached when no valid reply arrived in time or its checksum didn't match.
        MsgBox("Polecenie nie zostało wykonane", vbCritical, "Zalvanix")
        Exit Sub
' Reached only from database errors raised after the handler switched away from Resume Next.
Blad_bazy:
        MsgBox(Err.Description, vbCritical, "Zalvanix")
    End Sub

    Private Sub Klawisz_wpisz_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_wpisz_karte.Click
        Dim sql As String


        ' Any failing statement, including a database or network error, is skipped and the handler
        ' carries on with the next one.
        On Error Resume Next

        Client.Close()
        Client = New UdpClient(CInt(PortBR))


        ' A card number from 1 to 16000 is required; 0 or anything above is refused before any
        ' database access.
        If Autonumer > 0 And Autonumer <= 16000 Then
        Else
            MsgBox("Proszę wskazać kartę", vbCritical, "Zalvanix")
            Exit Sub
        End If


        If Ktora >= 0 And Ktora <= "200" Then

        Else
            MsgBox("proszę wskazać depozytor", vbCritical, "Zalvanix")
            Exit Sub
        End If


        ' LIKE without wildcards selects the hotel row whose Lp equals Autonumer.
        sql = "SELECT * FROM hotel WHERE [Lp] LIKE '" + CStr(Autonumer) + "' ORDER BY Lp"

        Dim Conn As New ADODB.Connection
        Conn.Open(string_bazy)

        Dim RS1 As New ADODB.Recordset
        RS1.ActiveConnection = Conn
        RS1.Open(sql, Conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' The column name is built from the line number: Ktora 5 writes Uprawnienia into column L5
        ' of that card's row.
        RS1.Fields("L" + CStr(Ktora)).Value = Uprawnienia

        RS1.Update()
        RS1.Close()

        ' Typ and Adres of the line are read here, so AdresBR is up to date before the network
        ' write that follows.
        sql = "SELECT * FROM hotelgate WHERE [Num] LIKE '" + CStr(Ktora) + "'"

        Dim RS As New ADODB.Recordset
        RS.ActiveConnection = Conn
        RS.Open(sql, Conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        TypBR = RS.Fields("Typ").Value
        AdresBR = RS.Fields("Adres").Value

        RS.Close()
        Conn.Close()

        ' The zero-based card index is split into two bytes. For Autonumer 300, the index 299
        ' gives AdrLO 43 and AdrHI 1.
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256


        ' Relies on AdrHI, AdrLO and AdresBR having been set just above.
        Call Wpisz_na_adresie_LAN_X()


        ' Refreshes the guest-card list of the selected line once the write has been attempted.
        Call Wpisz_karty_goscia_dla_wybranej_linii()


    End Sub


End Class
End Namespace
