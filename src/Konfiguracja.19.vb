' Sends one command frame over UDP to the device at AdresBR and waits for a reply with a checksum,
' trying once more before it reports failure. X_Kasowanie_PIN builds a 25-byte frame: EB BB 6B,
' then the Ktora index, zero padding and a CCITT checksum from LICZENIE_CCITT_ELARM. It then
' starts Receivedata on a background thread and polls the shared Przyszlo_LAN string. A reply is
' accepted when its first byte is EB and its last two bytes match the checksum recomputed over its
' first 23 bytes. The result is reported through Blad_Odczytu_Danych, the Tasma progress bar and a
' message box.
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub X_Kasowanie_PIN()
        ' With On Error Resume Next, a bad port text or an unreachable address does not stop the
        ' method, and the later steps run on whatever state is left.
        On Error Resume Next
        Client.Close()
        ' Client is closed and reopened, bound to the local port taken from KodPort, so each call
        ' starts with a fresh socket.
        Client = New System.Net.Sockets.UdpClient(CInt(KodPort.Text))
        Blad_Odczytu_Danych = "nie"
        Dim SendBuffer As Byte()
        ' ile_zostalo counts the retries left; starting at 1 gives two sends in total before
        ' Blad_Odczytu_Danych becomes "tak".
        Dim ile_zostalo As Integer = 1
        Tasma.Maximum = 4
        Tasma.Value = "0"
ProwadzacyWile:
        ' The shared reply fields are cleared on each attempt, so a reply from an earlier try is
        ' not compared again.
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
        Od19A = ""
        Od20A = ""
        Od21A = ""
        Od22A = ""
        Od23A = ""
        Od24A = ""
        Od25A = ""
        Przyszlo_LAN = ""
        Dim t1 As Threading.Thread
        Dim RemoteHostUni As System.Net.IPEndPoint

        Dim Polecenie As String = "EB"
        Dim X1A, X2A, X3A, X4A, X5A, X6A, X7A, X8A, X9A, X10A As String
        Dim Adres As String = "BB"
        Dim X11A, X12A, X13A, X14A, X15A, X16A As String
        Dim Rozkaz As String = "6B"
        Dim KtoraA As String = Dec_Hex(Ktora)
        Dim Z1A As String = "00"
        Dim Z2A As String = "00"
        Dim Z3A As String = "00"
        Dim Z4A As String = "00"
        Dim Z5A As String = "00"
        X1A = "00" : X2A = "00" : X3A = "00" : X4A = "00" : X5A = "00" : X6A = "00" : X7A = "00" : X8A = "00" : X9A = "00" : X10A = "00"
        X11A = "00" : X12A = "00" : X13A = "00" : X14A = "00" : X15A = "00" : X16A = "00"

        ' The checksum is computed over the hex text of all 25 bytes while the two checksum bytes,
        ' X15A and X16A, are still "00"; they are filled in only afterwards.
        LiczbaCCITTdoPoliczenia = Polecenie & Adres & Rozkaz & KtoraA & Z1A & Z2A & Z3A & Z4A & Z5A & X1A & X2A & X3A & X4A & X5A & X6A & X7A & X8A & X9A & X10A & X11A & X12A & X13A & X14A & X15A & X16A
        LICZENIE_CCITT_ELARM()
        X15A = Dec_Hex(CRC_H)
        X16A = Dec_Hex(CRC_L)
        Me.Refresh()
        ' Each two-digit hex field becomes one character, so the frame can be turned into raw
        ' bytes below.
        Polecenie = Chr(Hex_Dec(Polecenie)) & Chr(Hex_Dec(Adres)) & Chr(Hex_Dec(Rozkaz)) & Chr(Hex_Dec(KtoraA)) & Chr(Hex_Dec(Z1A)) & Chr(Hex_Dec(Z2A)) & Chr(Hex_Dec(Z3A)) & Chr(Hex_Dec(Z4A)) & Chr(Hex_Dec(Z5A)) & Chr(Hex_Dec(X1A)) & Chr(Hex_Dec(X2A)) & Chr(Hex_Dec(X3A)) & Chr(Hex_Dec(X4A)) & Chr(Hex_Dec(X5A)) & Chr(Hex_Dec(X6A)) & Chr(Hex_Dec(X7A)) & Chr(Hex_Dec(X8A)) & Chr(Hex_Dec(X9A)) & Chr(Hex_Dec(X10A)) & Chr(Hex_Dec(X11A)) & Chr(Hex_Dec(X12A)) & Chr(Hex_Dec(X13A)) & Chr(Hex_Dec(X14A)) & Chr(Hex_Dec(X15A)) & Chr(Hex_Dec(X16A))

        RemoteHostUni = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), CInt(KodPort.Text))
        ' A new receiver thread starts on every attempt, including the retry.
        t1 = New Threading.Thread(AddressOf Receivedata)
        t1.IsBackground = True
        t1.Start()
        ' The bytes come from the system default code page, one per character.
        SendBuffer = System.Text.Encoding.Default.GetBytes(Polecenie)
ZnowWait:
        Przyszlo_LAN = ""
        Client.Send(SendBuffer, SendBuffer.Length, RemoteHostUni)
        CzasStart = DateAndTime.Timer
CzekajWork:
        ' Adding 86401 and taking Mod 86400 keeps the value non-negative when Timer wraps at
        ' midnight; for example, a start of 86399.5 and a current time of 0.5 give 2, so the loop
        ' keeps waiting.
        If (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3 Then GoTo CzasZnowWysyalc
        ' DoEvents keeps the form responsive while this loop busy-waits.
        Application.DoEvents()
        If Len(Przyszlo_LAN) > 24 Then
            ' Asc reads only the first character, so this checks that the reply's first byte is
            ' EB.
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
                ' This mirrors the request: the last two bytes become "0000" before the checksum
                ' is recomputed, so CRC_H and CRC_L then hold the checksum expected for the reply.
                LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                LICZENIE_CCITT_ELARM()
                GoTo CzasZnowWysyalc
            End If
        End If
        GoTo CzekajWork
CzasZnowWysyalc:
        ' Both a parsed reply and a timeout reach this point; a match means the device answered
        ' correctly.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then GoTo PoleceniePotwierdzone
        If ile_zostalo = 0 Then
            Blad_Odczytu_Danych = "tak"
            GoTo BrakOdczytuDanych
        End If
        ile_zostalo = ile_zostalo - 1
        ' With Maximum set to 4 and one retry, the bar jumps to 4 after the first failure.
        Tasma.Value = Tasma.Maximum - ile_zostalo
        ' Sleep blocks the UI thread for half a second before the frame is resent.
        Sleep(500)
        GoTo ProwadzacyWile
PoleceniePotwierdzone:
        MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
BrakOdczytuDanych:
        ' The progress bar is reset after both success and failure.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
