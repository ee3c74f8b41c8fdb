' Handles card withdrawal and event collection for every door controller listed in the hotelgate
' table, walking the controllers by their Num value from 0 until a lookup fails. Both loops load
' each controller's address, port, type and kind into shared fields, then hand off to routines
' that choose between a path for types beginning with "E" and the LAN path. Card removal blanks
' the card's permission column per controller in the hotel record, then pushes a permission string
' to the device. Shared fields such as Karta, Uprawnienia, Ktora and Blad_Odczytu_Danych carry
' data and error state between the routines.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Errors never stop this routine; they are detected only through Err.Number after each step,
    ''' and any of them, or a "tak" read-error flag after a write, turns the final message into the
    ''' failure one.
    ''' </summary>
    Private Sub Usuniecie_jednej_karty_ze_wszystkich_sterownikow()
        ' ---------------------------------
        On Error Resume Next
        ' ---------------------------------
        Uprawnienia = "7F002400"

        Dim k As Integer = "0"
        Dim cn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim SQLtext As String
        Dim BladUsuwania As Boolean = False
        Do
            Tasma.Value = "0"
            ' Without wildcards, LIKE matches Num exactly, so k = 2 selects only the controller
            ' numbered 2; the first missing number ends the loop.
            SQLtext = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & k & "'"
            Err.Clear()
            cn = New ADODB.Connection
            cn.Open(string_bazy)
            rs = New ADODB.Recordset
            rs.ActiveConnection = cn
            rs.Open(SQLtext, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If Err.Number = 0 AndAlso rs.RecordCount = 1 Then
                Ktora = k
                TypBR = rs.Fields("Typ").Value
                RodzajBR = rs.Fields("Rodzaj").Value
                AdresBR = rs.Fields("Adres").Value
                PortBR = rs.Fields("Port").Value
                StatusBR = rs.Fields("Status").Value
            Else
                If Err.Number <> 0 Then BladUsuwania = True
                ' The "999" marker makes the code below skip the card update and leave the loop
                ' once the connection is closed.
                Ktora = "999"
            End If
            rs.Close()

            ' Set again on each pass, so each device's write gets this value even if an earlier
            ' pass changed the shared field.
            Uprawnienia = "7F002400"

            If Ktora = "999" Then GoTo Etykieta01

            ' Only errors of the card record from here on count as a failed withdrawal.
            Err.Clear()
            SQLtext = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
            rs = New ADODB.Recordset
            rs.ActiveConnection = cn
            rs.Open(SQLtext, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Karta = rs.Fields("NumKarty").Value
            ' The permission column is chosen by controller number: controller 3 writes to column
            ' L3. Wazna is cleared along with it.
            rs.Fields("L" & Ktora).Value = "7F002400"
            rs.Fields("Wazna").Value = ""
            rs.Update()
            If Err.Number <> 0 Then BladUsuwania = True
            rs.Close()
Etykieta01:
            cn.Close()

            If Ktora <> "999" Then
                Call Wpisanie_jednej_karty_do_jednego_sterownika()
                ' A "tak" read-error flag after the device write marks the whole withdrawal as
                ' failed, but the loop still continues to the next controller.
                If Blad_Odczytu_Danych = "tak" Then BladUsuwania = True
                Tasma.Value = "0"
            Else
                Exit Do
            End If
            k = k + 1
        Loop

        If BladUsuwania Then
            MsgBox("Nie udało się usunąć karty ze wszystkich urządzeń", MsgBoxStyle.Critical, "Zalvanix")
        Else
            MsgBox("Karta została usunięta ze wszystkich urządzeń", MsgBoxStyle.Information, "Zalvanix")
        End If
        Tasma.Value = "0"

    End Sub


    ''' <summary>
    ''' Writes Karta with Uprawnienia to the controller currently loaded in the shared fields,
    ''' replacing malformed values before sending them.
    ''' </summary>
    Private Sub Wpisanie_jednej_karty_do_jednego_sterownika()
        ' ---------------------------------
        On Error Resume Next
        ' ---------------------------------
        If Len(Karta) = 8 Or Len(Karta) = 14 Then
            ' wszystkO OK
        Else
            ' Only 8- or 14-character card numbers pass. Anything else is replaced with all F's.
            Karta = "FFFFFFFF"
        End If

        If Len(Uprawnienia) = 8 Then
            ' wszystkO OK
        Else
            Uprawnienia = "7F0024FF"
        End If

        ' Splits the one-based Autonumer into a zero-based low and high byte. For example,
        ' Autonumer 300 gives 299, so AdrLO is 43 and AdrHI is 1.
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256

        If Mid(TypBR, 1, 1) = "E" Then
            Call Wpisz_na_adresie_LAN_X()
        Else
            Call Wpisz_na_adresie_LAN()
        End If
        Tasma.Value = 0

    End Sub

    ''' <summary>
    ''' Turns Pytanie into an 8-character bit string in Odpow, one 4-bit group per hex digit. For
    ''' example, 10 becomes "0A" and then "00001010". Only the first two hex digits are read, so 256
    ''' ("100") yields "00010000".
    ''' </summary>
    Private Sub Rozszyfruj()
        ' ---------------------------------
        On Error Resume Next
        ' -------------------------------- 
        Dim Hex_Odp1 As String = 0
        Dana = 0
        Dim Dana1 As String = 0
        Dim Dana2 As String = 0

        Odpow = "0000"
        Hex_Odp1 = Hex(Pytanie)

        ' Pads single-digit hex so that values 0 to 15 still produce two 4-bit groups.
        If Len(Hex_Odp1) < 2 Then Hex_Odp1 = "0" & Hex_Odp1

        Dana1 = Mid(Hex_Odp1, 1, 1)
        Dana = Dana1
        Call HexNaBajt()
        Dana1 = Odpow

        Odpow = "0000"
        Dana = 0
        Dana2 = 0
        Dana2 = Mid(Hex_Odp1, 2, 1)
        Dana = Dana2
        Call HexNaBajt()
        Dana2 = Odpow

        Odpow = Dana1 & Dana2

    End Sub

    ''' <summary>
    ''' Maps one hex digit in Dana to four bit characters. Any other value leaves Odpow untouched,
    ''' which is why callers reset Odpow to "0000" first.
    ''' </summary>
    Private Sub HexNaBajt()
        ' ---------------------------------
        On Error Resume Next
        ' --------------------------------
        If Dana = "0" Then
            Odpow = "0000"
        ElseIf Dana = "1" Then
            Odpow = "0001"
        ElseIf Dana = "2" Then
            Odpow = "0010"
        ElseIf Dana = "3" Then
            Odpow = "0011"
        ElseIf Dana = "4" Then
            Odpow = "0100"
        ElseIf Dana = "5" Then
            Odpow = "0101"
        ElseIf Dana = "6" Then
            Odpow = "0110"
        ElseIf Dana = "7" Then
            Odpow = "0111"
        ElseIf Dana = "8" Then
            Odpow = "1000"
        ElseIf Dana = "9" Then
            Odpow = "1001"
        ElseIf Dana = "A" Then
            Odpow = "1010"
        ElseIf Dana = "B" Then
            Odpow = "1011"
        ElseIf Dana = "C" Then
            Odpow = "1100"
        ElseIf Dana = "D" Then
            Odpow = "1101"
        ElseIf Dana = "E" Then
            Odpow = "1110"
        ElseIf Dana = "F" Then
            Odpow = "1111"
        End If
    End Sub

    Private Sub Czytanie_wszystkich_linii()
        ' ---------------------------------
        On Error Resume Next
        ' --------------------------------
        Blad_Odczytu_Danych = "nie"
        ' The temporary file must be gone before reading starts. If it survives the delete and the
        ' half-second wait, the whole read is abandoned.
        Kill(FolderPlikow & "\tmp.txt")
        Sleep(500)
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\tmp.txt") Then
            MsgBox("Nie został usunięty plik tymczasowy", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Builds a yyyyMMdd string. Adding 100 forces two digits, so month 3 becomes "103" and Mid
        ' takes "03".
        DataDzisiejsza = Dzis.Year & Mid(Dzis.Month + 100, 2, 2) & Mid(Dzis.Day + 100, 2, 2)
        Ktora = 0
Etykieta02:
        Blad_Odczytu_Danych = "nie"
        Dim cn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim SQLtext As String
        ' Because the Dim runs again on every jump back to Etykieta02, this flag is reset to "NIE"
        ' for each controller.
        Dim StatusOstatni As String = "NIE"
        Sleep(500)
        AdresBR = "XX"
        PortBR = ""
        DoOdczytania.Text = ""
        DoOdczytania.Refresh()
        Odczytanych.Text = ""
        Odczytanych.Refresh()
        txtRekord.Text = ""
        txtRekord.Refresh()

        SQLtext = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
        Err.Clear()
        cn = New ADODB.Connection
        cn.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = cn
        rs.Open(SQLtext, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Err.Number = 0 AndAlso rs.RecordCount = 1 Then
            AdresBR = rs.Fields("Adres").Value
            PortBR = rs.Fields("Port").Value
            TypBR = rs.Fields("Typ").Value
            RodzajBR = rs.Fields("Rodzaj").Value

            Par_Prz = rs.Fields("Par1").Value
            Par_Max = rs.Fields("Par2").Value
            Par_Rez = rs.Fields("Par3").Value
            Par_Prg = rs.Fields("Par4").Value
            Par_Blo = rs.Fields("Par5").Value
            Par_Baj = rs.Fields("Par6").Value
        Else
            StatusOstatni = "TAK"
        End If
        rs.Close()

        cn.Close()

        ' A missing or failed controller lookup ends the scan. Every other outcome, including a
        ' device error, moves on to the next controller number.
        If StatusOstatni = "TAK" Then GoTo Etykieta003

        Sleep(500)
        Kill(FolderPlikow & "\tmp.txt")

        Blad_Odczytu_Danych = "nie"

        txtRekord.Text = "test urządzenia"
        Refresh()
        If Mid(TypBR, 1, 1) = "E" Then
            Call Test_linii_LAN_X()
            If Blad_Odczytu_Danych = "tak" Then GoTo Etykieta004

            ' The event count comes from a 24-bit byte counter divided by 16. For example, Od12 =
            ' 0, Od13 = 1 and Od14 = 0 give 256 / 16 = 16 events.
            DoOdczytania.Text = ((Od12 * 256 * 256) + Od13 * 256 + Od14) / 16
            DoOdczytania.Refresh()
            If DoOdczytania.Text = "0" Then GoTo Etykieta004

            txtRekord.Text = "czytanie zdarzeń"
            Refresh()

            If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
            Else
                Call Czytanie_linii_LAN_X()
                If Blad_Odczytu_Danych = "tak" Then GoTo Etykieta004
                Call Kasowanie_Zdarzen_LAN_X()
            End If

            Odczytanych.Text = ""
            Odczytanych.Refresh()
            DoOdczytania.Text = ""
            DoOdczytania.Refresh()
            Call Analiza_HOTEL()

            txtRekord.Text = "kasowanie zdarzeń"
            Refresh()
            ' Events are cleared here after the analysis as well, so this path clears the device a
            ' second time whenever it read events.
            Call Kasowanie_Zdarzen_LAN_X()

            txtRekord.Text = "synchronizacja zegara"
            Refresh()
            Call Ustaw_Czas_LAN_X()

        Else
            ' Only types C0 and CD are served on this path. Any other non-"E" type is skipped
            ' without touching the device.
            If TypBR = "C0" Or TypBR = "CD" Then
                Call Test_linii_LAN()
                If Blad_Odczytu_Danych = "tak" Then GoTo Etykieta004

                ' The count here is a 16-bit value with Od5 as the high byte, divided by 8. For
                ' example, Od5 = 0 and Od4 = 40 give 5 events.
                DoOdczytania.Text = (Od5 * 256 + Od4) / 8
                DoOdczytania.Refresh()

                If DoOdczytania.Text = "0" Then GoTo Etykieta004

                ' Pauses of one and a half seconds separate the device commands on this path.
                Sleep(1500)
                Call Czytanie_linii_LAN()
                If Blad_Odczytu_Danych = "tak" Then GoTo Etykieta004

                Call Analiza_HOTEL()
                If Blad_Odczytu_Danych = "tak" Then GoTo Etykieta004

                Call Kasowanie_Zdarzen_LAN()
                Sleep(1500)
                Call Ustaw_Czas_LAN()
                Sleep(1500)

            End If
        End If
Etykieta004:
        Ktora = Ktora + 1
        GoTo Etykieta02
Etykieta003:
        DoOdczytania.Text = ""
        DoOdczytania.Refresh()
        Odczytanych.Text = ""
        Odczytanych.Refresh()
        txtRekord.Text = ""
        txtRekord.Refresh()

    End Sub

End Class
End Namespace
