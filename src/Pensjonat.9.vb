' Drives the form for locker controllers: it lists them, lists the PINs and guest cards of the
' chosen one, and keeps that choice in shared fields. Loading only arms a timer, and its first
' tick calls Wpisz_rezerwacje, Wpisz_depozytory and Wpisz_karty_goscia. A click on a controller
' sets Ktora, AdresBR and PortBR and reloads its PINs and cards. A click on a PIN or card row then
' copies that row into further shared fields. The file also holds the CRC routine that turns the
' hex text in LiczbaCCITTdoPoliczenia into CRC_H and CRC_L, and the body of the UDP receive
' thread.
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes CRC-CCITT over the hex text in LiczbaCCITTdoPoliczenia, two characters per byte,
    ''' with CRC_H and CRC_L starting at FF and ending as the result; callers append the zero bytes
    ''' themselves. Do ... Loop Until runs the body before testing, so a 50-character text gives 25
    ''' pairs starting at positions 1 to 49.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next
        Dim Dl_CRC As Integer
        Dim Pojedyncza_Para_Znakow, JEZELI_PIERWSZY_ZNAK_STARSZY_OD_127 As Short
        Dim Zliczanie As String
        CRC_H = 255
        CRC_L = 255
        Dl_CRC = Len(LiczbaCCITTdoPoliczenia)
        Pojedyncza_Para_Znakow = 1
        Do
            Zliczanie = Mid(LiczbaCCITTdoPoliczenia, Pojedyncza_Para_Znakow, 2)
            Zliczanie = Hex_Dec(Zliczanie)
            ' Eight passes, one per bit, most significant bit first.
            For JEZELI_PIERWSZY_ZNAK_STARSZY_OD_127 = 8 To 1 Step -1
                ' When the top bit is set, XOR with 8810 hex and a shift that takes in the
                ' inverted data bit amount to taking in the data bit and applying XOR 1021 hex.
                ' For example, from FFFF with a data byte above 127: 255 Xor 136 = 119, 255 Xor 16
                ' = 239, then CRC_H = 239 and CRC_L = 222.
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10
                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If Zliczanie > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    CRC_H = CRC_H Xor &H0
                    CRC_L = CRC_L Xor &H0
                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If Zliczanie > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                    End If
                End If
                ' Zliczanie holds the byte as text; the arithmetic converts it, and doubling Mod
                ' 256 moves the next bit into the top place.
                Zliczanie = (Zliczanie * 2) Mod 256
            Next
            Pojedyncza_Para_Znakow = Pojedyncza_Para_Znakow + 2
        Loop Until Pojedyncza_Para_Znakow >= Dl_CRC
    End Sub

    ''' <summary>
    ''' Runs on a background thread for a single datagram; the text lands in Przyszlo_LAN for the
    ''' sender that polls it, and any error ends the thread silently.
    ''' </summary>
    Private Sub Receivedata()
        Try

            Dim receiveBytes() As Byte

            Dim tjm As IPEndPoint
            tjm = Nothing
            receiveBytes = Zmienne_publiczne.Client.Receive(tjm)

            Przyszlo_LAN = System.Text.Encoding.Default.GetString(receiveBytes, 0, receiveBytes.Length)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reloads Tabela_Piny with the PINs stored in piny for the selected controller Ktora.
    ''' </summary>
    Private Sub Wpisz_piny_dla_wybranej_linii()
        On Error Resume Next
        ' The grid is cleared first, so a controller with no PINs shows an empty list.
        Tabela_Piny.Rows.Clear()
        Dim AdoConnect1 As New ADODB.Connection
        AdoConnect1.Open(string_bazy)
        Dim recosetowy1 As New ADODB.Recordset
        recosetowy1.ActiveConnection = AdoConnect1
        ' 3 and 3 are adOpenStatic and adLockOptimistic; every row is read and filtered here
        ' rather than in SQL.
        recosetowy1.Open("SELECT * FROM piny ORDER BY Lp", AdoConnect1, 3, 3)
        ' If Open failed under On Error Resume Next, the recordset stays closed and the loop does
        ' not run.
        While recosetowy1.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not recosetowy1.EOF
            ' Dep_linia is compared as text with CStr(Ktora), so Ktora 3 matches a stored "3" but
            ' not "03".
            If "" & recosetowy1.Fields("Dep_linia").Value = CStr(Ktora) Then
                Tabela_Piny.Rows.Add(recosetowy1.Fields("Lp").Value, recosetowy1.Fields("Data").Value, recosetowy1.Fields("Skr_numer").Value, recosetowy1.Fields("Pin").Value, _
                    recosetowy1.Fields("Dep_linia").Value, recosetowy1.Fields("Dep_AdresBR").Value, recosetowy1.Fields("Dep_PortBR").Value)
            End If
            recosetowy1.MoveNext()
        End While
        recosetowy1.Close()
        AdoConnect1.Close()
    End Sub

    ''' <summary>
    ''' Reloads Tabela_Karty with the guest cards and their rights L&lt;Ktora&gt; on the selected controller.
    ''' </summary>
    Private Sub Wpisz_karty_goscia_dla_wybranej_linii()
        On Error Resume Next
        Tabela_Karty.Rows.Clear()
        Dim AdoConnect1 As New ADODB.Connection
        AdoConnect1.Open(string_bazy)
        Dim recosetowy1 As New ADODB.Recordset
        recosetowy1.ActiveConnection = AdoConnect1
        ' Only type G rows are listed; the rights come from the column L followed by Ktora, so
        ' Ktora 5 reads L5, the column Konfiguracja adds to hotel for each controller line.
        recosetowy1.Open("SELECT * FROM hotel WHERE [Typ] = 'G' ORDER BY Lp", AdoConnect1, 3, 3)
        While recosetowy1.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not recosetowy1.EOF
            Tabela_Karty.Rows.Add(recosetowy1.Fields("Lp").Value, recosetowy1.Fields("NumKarty").Value, recosetowy1.Fields("Nazwisko").Value, _
                recosetowy1.Fields("L" & Ktora).Value, recosetowy1.Fields("Wazna").Value)
            recosetowy1.MoveNext()
        End While
        recosetowy1.Close()
        AdoConnect1.Close()
    End Sub

    Private Sub Pensjonat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Load only starts the timer; the lists are filled on its first tick, after the form is shown.
        Timer_otwieranie_formy.Enabled = True
    End Sub

    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        On Error Resume Next
        ' Switched off first so the lists are loaded once.
        Timer_otwieranie_formy.Enabled = False
        Call Wpisz_rezerwacje()
        Call Wpisz_depozytory()
        Call Wpisz_karty_goscia()
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lists the locker controllers (hotelgate rows of type E2) with their line, address and port.
    ''' </summary>
    Private Sub Wpisz_depozytory()
        On Error Resume Next
        Tabela_Depozytory.Rows.Clear()
        Dim AdoConnect1 As New ADODB.Connection
        AdoConnect1.Open(string_bazy)
        Dim recosetowy1 As New ADODB.Recordset
        recosetowy1.ActiveConnection = AdoConnect1
        recosetowy1.Open("SELECT * FROM hotelgate ORDER BY Lp", AdoConnect1, 3, 3)
        While recosetowy1.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not recosetowy1.EOF
            If recosetowy1.Fields("Typ").Value = "E2" Then
                Tabela_Depozytory.Rows.Add(recosetowy1.Fields("Nazwa").Value, recosetowy1.Fields("Num").Value, recosetowy1.Fields("Adres").Value, recosetowy1.Fields("Port").Value)
            End If
            recosetowy1.MoveNext()
        End While
        recosetowy1.Close()
        AdoConnect1.Close()
    End Sub

    ''' <summary>
    ''' The clicked controller becomes the target of the PIN and card commands, and its PINs and
    ''' cards are listed.
    ''' </summary>
    Private Sub Tabela_Depozytory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Depozytory.Click
        On Error Resume Next
        ' Ktora, AdresBR and PortBR are set before the two reloads, since both reloads read Ktora.
        Nazwa_depozytora = Tabela_Depozytory.CurrentRow.Cells("Nazwa").Value
        Ktora = Tabela_Depozytory.CurrentRow.Cells("Linia").Value
        AdresBR = Tabela_Depozytory.CurrentRow.Cells("IPadres").Value
        PortBR = Tabela_Depozytory.CurrentRow.Cells("IPport").Value
        Call Wpisz_piny_dla_wybranej_linii()
        Call Wpisz_karty_goscia_dla_wybranej_linii()
    End Sub

    ''' <summary>
    ''' The clicked PIN gives the PIN commands their row, day (yyyy-mm-dd), locker and PIN.
    ''' </summary>
    Private Sub Tabela_Piny_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Piny.Click
        On Error Resume Next
        Lp_tabela_piny = Tabela_Piny.CurrentRow.Cells("Pin_lp").Value
        ' The day is cut by position, characters 1 to 4, 6 to 7 and 9 to 10, which fits only the
        ' yyyy-mm-dd layout with one separator between parts.
        Rok_rezerwacji = Mid(Tabela_Piny.CurrentRow.Cells("Pin_data").Value, 1, 4)
        Miesiac_rezerwacji = Mid(Tabela_Piny.CurrentRow.Cells("Pin_data").Value, 6, 2)
        Dzien_rezerwacji = Mid(Tabela_Piny.CurrentRow.Cells("Pin_data").Value, 9, 2)
        Numer_skrytki = Tabela_Piny.CurrentRow.Cells("Pin_skrytka").Value
        ' The PIN is split into its first and last two characters; a four-character PIN fills
        ' both, while a shorter one leaves Pin2 short or empty.
        Pin1 = Mid(Tabela_Piny.CurrentRow.Cells("Pin_pin").Value, 1, 2)
        Pin2 = Mid(Tabela_Piny.CurrentRow.Cells("Pin_pin").Value, 3, 2)
    End Sub

    ''' <summary>
    ''' The clicked card gives the card commands its Lp, number and the rights kept for the chosen
    ''' controller.
    ''' </summary>
    Private Sub Tabela_Karty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Karty.Click
        On Error Resume Next
        Autonumer = Tabela_Karty.CurrentRow.Cells("Lp").Value
        Karta = Tabela_Karty.CurrentRow.Cells("NumKarty").Value
        Uprawnienia = Tabela_Karty.CurrentRow.Cells("Skrytka_numer").Value
    End Sub
End Class
End Namespace
