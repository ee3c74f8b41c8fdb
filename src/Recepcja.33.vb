' Clears row highlighting in the rooms and cards grids, and asks a device over UDP whether a
' number is already stored for the selected door. The check builds a 25-byte request from fixed
' bytes, the door index, the stay date and the number in R_numer, then ends it with a checksum
' from LICZENIE_CCITT_ZALVANIX, which reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H
' and CRC_L. The request goes out through the shared Zmienne_publiczne.Client after Receivedata is
' started on a background thread. The method then polls Przyszlo_LAN for a reply, checks it with
' the same checksum scheme and sets Czy_PIN_juz_jest_wpisany to "tak", "nie" or "err".
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Imports System.Text   'tu używamy znaczników "rn" dając enter w tekscie
Imports System.Threading

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    'przeszukwania bazy 2
    Private Sub Usun_poswietlenia_pokoje()
        ' Errors are skipped, so a failing row leaves the loop going; with no rows only
        ' MultiSelect changes.
        On Error Resume Next
        Dim m_Wiersz As Integer = 0
        For m_Wiersz = 0 To Tabela_Pokoje.RowCount - 1
            ' Each row ends with a white background and no selection, and the grid is redrawn
            ' after every row.
            Tabela_Pokoje.Rows(m_Wiersz).Selected = True
            Tabela_Pokoje.Rows(m_Wiersz).DefaultCellStyle.BackColor = Color.White
            Tabela_Pokoje.Rows(m_Wiersz).Selected = False
            Tabela_Pokoje.Refresh()
        Next
        Tabela_Pokoje.MultiSelect = False
    End Sub
    'Przeszukania karty
    Private Sub Usun_poswietlenia_karty()
        On Error Resume Next
        Dim m_Wiersz As Integer = 0
        For m_Wiersz = 0 To Tabela_Karty.RowCount - 1
            Tabela_Karty.Rows(m_Wiersz).Selected = True
            Tabela_Karty.Rows(m_Wiersz).DefaultCellStyle.BackColor = Color.White
            Tabela_Karty.Rows(m_Wiersz).Selected = False
            Tabela_Karty.Refresh()
        Next
        Tabela_Karty.MultiSelect = False
    End Sub
    Private Sub Sprawdzenie_czy_PIN_jest_juz_wpisany()
        On Error Resume Next
        ' The result starts as "err", so every early exit below for a missing door, address or
        ' port stops the write without reporting the PIN as written.
        Czy_PIN_juz_jest_wpisany = "err"
        ' And binds tighter than AndAlso, so a door index is accepted only when it is nonempty and
        ' from 0 to 199.
        If Len(ogolne_Ktora) > 0 AndAlso ogolne_Ktora >= 0 And ogolne_Ktora < 200 Then
        Else
            MsgBox("proszę wskazać przejście", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Prefixing "a" makes an empty string and Nothing both compare equal to "a" without an
        ' error.
        If "a" & ogolne_AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & ogolne_PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The shared client is closed and rebound to a local port equal to the device port. If
        ' Close fails, for example on Nothing, Resume Next still lets the new client be created.
        Zmienne_publiczne.Client.Close()
        Zmienne_publiczne.Client = New UdpClient(CType(ogolne_PortBR, Integer))
        ' The reply fields are cleared so that a reply left from an earlier call cannot pass the
        ' final check.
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
        Dim Data() As Byte
        Dim th1 As Thread
        Dim RemoteIpEndPoint As IPEndPoint
        Dim D1A As String = "EB"
        Dim D2A, D3A, D4A, D5A, D6A, D7A, D8A, D9A, D10A, D25A As String
        Dim D11A As String = "BB"
        Dim D12A, D13A, D14A, D15A, D16A, D17A As String
        Dim D18A As String = "6A"
        Dim D19A As String = CStr(Dec_Hex(ogolne_Ktora))
        ' Characters 3-4, 6-7 and 9-10 of the selected stay date each become one byte.
        Dim D20A As String = Mid(cboDaty_pobytu.Text, 3, 2)
        Dim D21A As String = Mid(cboDaty_pobytu.Text, 6, 2)
        Dim D22A As String = Mid(cboDaty_pobytu.Text, 9, 2)
        Dim D23A As String = CStr(Dec_Hex(ogolne_KtoryGS))
        ' The first four characters of R_numer become bytes 9 and 10 of the request, two
        ' characters per byte.
        Dim D24A As String = Mid(R_numer.Text, 1, 2)
        D2A = Mid(R_numer.Text, 3, 2)
        D3A = "00"
        D4A = "00"
        D5A = "00"
        D6A = "00"
        D7A = "00"
        D8A = "00"
        D9A = "00"
        D10A = "00"
        D25A = "00"
        D12A = "00"
        D13A = "00"
        D14A = "00"
        D15A = "00"
        D16A = "00"
        D17A = "00"
        Dim Od_ccittA As String
        ' The request takes order 1, 11, 18-24, 2-10, 25, 12-17, which makes 25 bytes. The
        ' checksum is computed while the last two bytes are still "00", and it then replaces them.
        LiczbaCCITTdoPoliczenia = D1A & D11A & D18A & D19A & D20A & D21A & D22A & D23A & D24A & D2A & D3A & D4A & D5A & D6A & D7A & D8A & D9A & D10A & D25A & D12A & D13A & D14A & D15A & D16A & D17A
        LICZENIE_CCITT_ZALVANIX()
        D16A = CStr(Dec_Hex(CRC_H))
        D17A = CStr(Dec_Hex(CRC_L))
        Refresh()
        Tasma.Value = 2
        Od_ccittA = Chr(CType(Hex_Dec(D1A), Integer)) & Chr(CType(Hex_Dec(D11A), Integer)) & Chr(CType(Hex_Dec(D18A), Integer)) & Chr(CType(Hex_Dec(D19A), Integer)) & Chr(CType(Hex_Dec(D20A), Integer)) & Chr(CType(Hex_Dec(D21A), Integer)) & Chr(CType(Hex_Dec(D22A), Integer)) & Chr(CType(Hex_Dec(D23A), Integer)) & Chr(CType(Hex_Dec(D24A), Integer)) & Chr(CType(Hex_Dec(D2A), Integer)) & Chr(CType(Hex_Dec(D3A), Integer)) & Chr(CType(Hex_Dec(D4A), Integer)) & Chr(CType(Hex_Dec(D5A), Integer)) & Chr(CType(Hex_Dec(D6A), Integer)) & Chr(CType(Hex_Dec(D7A), Integer)) & Chr(CType(Hex_Dec(D8A), Integer)) & Chr(CType(Hex_Dec(D9A), Integer)) & Chr(CType(Hex_Dec(D10A), Integer)) & Chr(CType(Hex_Dec(D25A), Integer)) & Chr(CType(Hex_Dec(D12A), Integer)) & Chr(CType(Hex_Dec(D13A), Integer)) & Chr(CType(Hex_Dec(D14A), Integer)) & Chr(CType(Hex_Dec(D15A), Integer)) & Chr(CType(Hex_Dec(D16A), Integer)) & Chr(CType(Hex_Dec(D17A), Integer))
        Przyszlo_LAN = ""
        ' The reply buffer is emptied before the receiver thread starts, so only data that arrives
        ' after this point is examined.
        RemoteIpEndPoint = New IPEndPoint(IPAddress.Parse(ogolne_AdresBR), CInt(ogolne_PortBR))
        th1 = New Thread(AddressOf Receivedata)
        th1.IsBackground = True
        th1.Start()
        Data = Encoding.Default.GetBytes(Od_ccittA) 'tu wysyłamy Data
        Zmienne_publiczne.Client.Send(Data, Data.Length, RemoteIpEndPoint)
        ' Timer counts seconds since midnight, and the offset and modulo keep the wait right
        ' across midnight. The test is elapsed time plus one, so the wait is about two seconds.
        ' For example, with CzasStart 86399, Timer 0.5 gives 2.5 and the wait goes on, while 1.5
        ' gives 3.5 and it stops. DoEvents keeps the form responsive while it waits.
        CzasStart = CInt(DateAndTime.Timer)
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' A reply counts only if it has at least 25 characters and its first byte is EB. Any
            ' other data keeps the loop waiting until the timeout.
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
                    ' The checksum is worked out again over the first 23 reply bytes plus two zero
                    ' bytes, mirroring the request, so CRC_H and CRC_L now hold the value the
                    ' reply should carry in bytes 24 and 25.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop
        ' "tak" needs the reply checksum to match and reply bytes 10 and 11 to equal R_numer. A
        ' matching checksum alone gives "nie". With no accepted reply, the reply fields are still
        ' empty from the reset, so the result is normally "err".
        If Od10A & Od11A = R_numer.Text And Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            Czy_PIN_juz_jest_wpisany = "tak"
        Else
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Czy_PIN_juz_jest_wpisany = "nie"
            Else
                Czy_PIN_juz_jest_wpisany = "err"
            End If
        End If
    End Sub
End Class
End Namespace
