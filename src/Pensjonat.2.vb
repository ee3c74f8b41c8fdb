' Removes a PIN for the selected passage by sending a 25-byte command frame over UDP to AdresBR
' and PortBR. It waits briefly for a reply and deletes the matching row from the piny table only
' when the reply's CRC checks out. The handler shares form-level state with other methods: the
' frame is checksummed by LICZENIE_CCITT_ZALVANIX through LiczbaCCITTdoPoliczenia and CRC_H/CRC_L,
' and the reply is read from Przyszlo_LAN while a Receivedata thread runs. Order matters:
' Przyszlo_LAN is cleared and the receiver started before the send, and the database step runs
' only after a good reply.
Imports ADODB
Imports System.Net.Sockets
Imports System.Threading

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Key of the piny row to delete, matched with LIKE in the database step; it must be set before
    ''' the click, because this handler only reads it.
    ''' </summary>
    Dim Lp_tabela_piny As String

    Private Sub Klawisz_usun_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_PIN.Click ' usuniecie PIN / Pensjonat.vb
        ' Until the database step, any runtime error is skipped and execution goes on with the
        ' next line, so a failed close, parse or send does not stop the handler; it then just
        ' waits out the reply window.
        On Error Resume Next
        ' Closing and recreating the client gives each command a fresh socket bound to local port
        ' PortBR.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        '
        ' test: czy  przejście jest wskazane
        '
        If Ktora >= 0 And Ktora < 200 Then ' test, czy  przejście jest wskazane
        Else
            ' Ktora must be 0 to 199; it becomes the fourth frame byte.
            MsgBox("proszę wskazać przejście", 16, "Zalvanix")
            Exit Sub
        End If
        '
        ' test: czy określony adres IP
        '
        If "a" & AdresBR = "a" Then
            ' Prefixing "a" makes the test above true for both Nothing and an empty string; the
            ' port check below works the same way.
            MsgBox("nie został określony adres IP", 16, "Zalvanix")
            Exit Sub
        End If
        '
        ' test: czy określony port BR
        '
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", 16, "Zalvanix")
            Exit Sub
        End If
        ' Clearing the reply fields means that if no valid reply arrives, Od24A and Od25A stay
        ' empty instead of holding bytes from an earlier command.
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
        Dim Bufor() As Byte
        Dim W1 As Thread ' watek pobierania danych z LAN
        Dim Eped As System.Net.IPEndPoint
        '     ZALVANIX 1 2 3 4 5 6 7 8 9 1011121314151617 1819202122
        ' ramka EB BB 69 NN RR MM DD SS XX XX XX XX XX XX XX XX XX CRCh CRCl
        Dim Od1_ As String = "EB"
        Dim Od2_ As String = "BB"
        Dim Od3_ As String = "69"
        ' Each frame byte is built as a two-character hex string: the EB BB 69 header, the passage
        ' number, the reservation date, the locker number, two PIN bytes, thirteen zero bytes and
        ' two CRC bytes.
        Dim Od4_ As String = Dec_Hex(Ktora)

        ' Characters 3 and 4 of the year are taken, so a four-digit year contributes its last two
        ' digits; these, like the month, day and PINs, are used as hex pairs as they stand.
        Dim Od5_ As String = Mid(Rok_rezerwacji, 3, 2)
        Dim Od6_ As String = Miesiac_rezerwacji
        Dim Od7_ As String = Dzien_rezerwacji
        Dim Od8_ As String = Dec_Hex(Numer_skrytki)
        Dim Od9_ As String = Pin1
        Dim Od10_ As String = Pin2
        Dim Od11_ As String = "00"
        Dim Od12_ As String = "00"
        Dim Od13_ As String = "00"
        Dim Od14_ As String = "00"
        Dim Od15_ As String = "00"
        Dim Od16_ As String = "00"
        Dim Od17_ As String = "00"
        Dim Od18_ As String = "00"
        Dim Od19_ As String = "00"
        Dim Od20_ As String = "00"
        Dim Od21_ As String = "00"
        Dim Od22_ As String = "00"
        Dim Od23_ As String = "00"
        Dim Od24CRCh As String = "00"
        Dim Od25CRCl As String = "00"
        '
        ' obliczenie CRC_H i CRC_L dla transmisji LAN
        '
        LiczbaCCITTdoPoliczenia = Od1_ & Od2_ & Od3_ & Od4_ & Od5_ & Od6_ & Od7_ & Od8_ & Od9_ & Od10_ & Od11_ &
            Od12_ & Od13_ & Od14_ & Od15_ & Od16_ & Od17_ & Od18_ & Od19_ & Od20_ & Od21_ & Od22_ & Od23_ & Od24CRCh & Od25CRCl
        '
        ' liczenie CRC dla wysyłanego rozkazu
        '
        LICZENIE_CCITT_ZALVANIX()
        ' The CRC is computed over all 25 bytes with the two CRC bytes still "00", and the result
        ' is then written into them; the reply check below uses the same layout.
        Od24CRCh = Dec_Hex(CRC_H)
        Od25CRCl = Dec_Hex(CRC_L)
        Refresh()
        '
        ' Wyslanie_Do_LAN
        '
        Dim Dane As String = Chr(Hex_Dec(Od1_)) & Chr(Hex_Dec(Od2_)) & Chr(Hex_Dec(Od3_)) & Chr(Hex_Dec(Od4_)) & Chr(Hex_Dec(Od5_)) & Chr(Hex_Dec(Od6_)) & Chr(Hex_Dec(Od7_)) &
            Chr(Hex_Dec(Od8_)) & Chr(Hex_Dec(Od9_)) & Chr(Hex_Dec(Od10_)) & Chr(Hex_Dec(Od11_)) & Chr(Hex_Dec(Od12_)) & Chr(Hex_Dec(Od13_)) & Chr(Hex_Dec(Od14_)) &
            Chr(Hex_Dec(Od15_)) & Chr(Hex_Dec(Od16_)) & Chr(Hex_Dec(Od17_)) & Chr(Hex_Dec(Od18_)) & Chr(Hex_Dec(Od19_)) & Chr(Hex_Dec(Od20_)) & Chr(Hex_Dec(Od21_)) &
            Chr(Hex_Dec(Od22_)) & Chr(Hex_Dec(Od23_)) & Chr(Hex_Dec(Od24CRCh)) & Chr(Hex_Dec(Od25CRCl))


        ' Clearing the reply and starting the receiver before the send means listening begins
        ' before the device can answer, and stale data is not read as the answer.
        Przyszlo_LAN = ""
        Eped = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), CInt(PortBR))
        W1 = New Thread(AddressOf Receivedata)
        W1.IsBackground = True
        W1.Start()
        ' Chr maps each value 0-255 to a character, and Encoding.Default turns the string back
        ' into bytes for Send.
        Bufor = System.Text.Encoding.Default.GetBytes(Dane)
        ' wyslanie tablicy "Od1,Od2,Od3...." przez port

        Client.Send(Bufor, Bufor.Length, Eped)
        CzasStart = DateAndTime.Timer
        ' The window wraps at midnight because the difference is taken mod 86400 seconds, and the
        ' +1 makes it end two seconds after the start. For example, with a start of 86399.5 and a
        ' current time of 0.5, (0.5 - 86399.5 + 86401) mod 86400 = 2, so the loop keeps waiting;
        ' at start + 2 s the value reaches 3 and the loop ends.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive while the loop polls.
            Application.DoEvents()
            ' At least 25 characters are needed before every field can be read; a reply whose
            ' first byte is not EB is ignored, and polling goes on until the window ends.
            If Len(Przyszlo_LAN) > 24 Then

                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                    ' Each received character is stored as a hex pair, and its numeric value goes
                    ' into the matching Od field.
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


                    '
                    ' obliczenie CRC_H i CRC_L odebranej ramki
                    '
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A &
                    Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    ' The reply's CRC is recomputed over its first 23 bytes plus two zero bytes,
                    ' the same layout as the sent frame, which leaves CRC_H and CRC_L ready for
                    ' the comparison below.
                    LICZENIE_CCITT_ZALVANIX()

                    Exit Do
                End If
            End If
        Loop
        ' The database delete runs only when received bytes 24 and 25 match the recomputed CRC;
        ' with no reply, the received fields stay empty.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            Dim Adaptacja As String
            '
            ' usunięcie  PIN
            '
            Adaptacja = "SELECT * FROM piny WHERE [Lp] like '" & Replace(Lp_tabela_piny, "'", "''") & "' ORDER BY Lp"
            ' The query selects rows whose Lp is LIKE Lp_tabela_piny, with single quotes doubled
            ' to keep the value inside the literal.
            Dim CT As ADODB.Connection
            Dim AT As ADODB.Recordset
            ' A database step that fails jumps to the end, so the PIN isn't reported as removed.
            On Error GoTo Blad_bazy
            CT = New ADODB.Connection
            CT.Open(string_bazy)
            AT = New ADODB.Recordset
            AT.ActiveConnection = CT
            AT.Open(Adaptacja, CT, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' Delete removes only the current record, the first in Lp order; if no row matched,
            ' ADO raises an error and control jumps to Blad_bazy.
            AT.Delete()
            AT.Update()

            AT.Close()
            CT.Close()
            ' The PIN list for the selected line is reloaded before success is reported.
            Wpisz_piny_dla_wybranej_linii()
            MsgBox("polecenie wykonane", 64, "Zalvanix")
        Else
            MsgBox("polecenie nie zostało wykonane", 16, "Zalvanix")
        End If
        Refresh()
        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
Blad_bazy:
        ' Only database-step errors reach here, because earlier lines run under On Error Resume
        ' Next; the message shows the error text.
        MsgBox(Err.Description, 16, "Zalvanix")
    End Sub
End Class
End Namespace
