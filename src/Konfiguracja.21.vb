' Holds two copies of a bitwise CRC-CCITT over hex text, a UDP receive body and the handlers of
' the configuration form. LICZENIE_CCITT takes the numbers S1 to S16, and LICZENIE_CCITT_HEX takes
' the ready hex text Od1A to Od16A. Both append two zero bytes and leave the result in the shared
' CRC_H and CRC_L. The two Dodawanie routines widen the hotel and rezerwacje tables for the
' controller line last added to hotelgate, so they must run after that row is stored. The rest
' fills the reader port box, clears the saved server settings and steps the progress bar.
Option Explicit On
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives the CRC of the 16 bytes S1 to S16: each becomes two hex digits, "0000" is appended,
    ''' and the pairs are fed most significant bit first into a 16-bit register that starts at FFFF.
    ''' </summary>
    Private Sub LICZENIE_CCITT()
        On Error Resume Next
        'Obliczanie CRC CCITT
        Dim NNN, gg As Short
        Dim Dlu As Integer
        Dim X As String
        Dim Znaki, Bajt_1_Hex, Bajt_2_Hex, Bajt_3_Hex As String
        Dim Bajt_4_Hex, Bajt_5_Hex, Bajt_6_Hex As String
        Dim Bajt_7_Hex, Bajt_8_Hex As String
        Dim Bajt_9_Hex, Bajt_10_Hex, Bajt_11_Hex As String
        Dim Bajt_12_Hex, Bajt_13_Hex, Bajt_14_Hex As String
        Dim Bajt_15_Hex, Bajt_16_Hex As String

        ' Each S must be 0 to 255: Hex(5) gives "5", padded to "05", but a value above FF gives
        ' three digits and shifts every later pair.
        Bajt_1_Hex = Hex(S1) : If Len(Bajt_1_Hex) < 2 Then Bajt_1_Hex = "0" & Bajt_1_Hex
        Bajt_2_Hex = Hex(S2) : If Len(Bajt_2_Hex) < 2 Then Bajt_2_Hex = "0" & Bajt_2_Hex
        Bajt_3_Hex = Hex(S3) : If Len(Bajt_3_Hex) < 2 Then Bajt_3_Hex = "0" & Bajt_3_Hex
        Bajt_4_Hex = Hex(S4) : If Len(Bajt_4_Hex) < 2 Then Bajt_4_Hex = "0" & Bajt_4_Hex
        Bajt_5_Hex = Hex(S5) : If Len(Bajt_5_Hex) < 2 Then Bajt_5_Hex = "0" & Bajt_5_Hex
        Bajt_6_Hex = Hex(S6) : If Len(Bajt_6_Hex) < 2 Then Bajt_6_Hex = "0" & Bajt_6_Hex
        Bajt_7_Hex = Hex(S7) : If Len(Bajt_7_Hex) < 2 Then Bajt_7_Hex = "0" & Bajt_7_Hex
        Bajt_8_Hex = Hex(S8) : If Len(Bajt_8_Hex) < 2 Then Bajt_8_Hex = "0" & Bajt_8_Hex
        Bajt_9_Hex = Hex(S9) : If Len(Bajt_9_Hex) < 2 Then Bajt_9_Hex = "0" & Bajt_9_Hex
        Bajt_10_Hex = Hex(S10) : If Len(Bajt_10_Hex) < 2 Then Bajt_10_Hex = "0" & Bajt_10_Hex
        Bajt_11_Hex = Hex(S11) : If Len(Bajt_11_Hex) < 2 Then Bajt_11_Hex = "0" & Bajt_11_Hex
        Bajt_12_Hex = Hex(S12) : If Len(Bajt_12_Hex) < 2 Then Bajt_12_Hex = "0" & Bajt_12_Hex
        Bajt_13_Hex = Hex(S13) : If Len(Bajt_13_Hex) < 2 Then Bajt_13_Hex = "0" & Bajt_13_Hex
        Bajt_14_Hex = Hex(S14) : If Len(Bajt_14_Hex) < 2 Then Bajt_14_Hex = "0" & Bajt_14_Hex
        Bajt_15_Hex = Hex(S15) : If Len(Bajt_15_Hex) < 2 Then Bajt_15_Hex = "0" & Bajt_15_Hex
        Bajt_16_Hex = Hex(S16) : If Len(Bajt_16_Hex) < 2 Then Bajt_16_Hex = "0" & Bajt_16_Hex

        Znaki = Bajt_1_Hex & Bajt_2_Hex & Bajt_3_Hex & Bajt_4_Hex & Bajt_5_Hex & Bajt_6_Hex & _
                Bajt_7_Hex & Bajt_8_Hex & Bajt_9_Hex & Bajt_10_Hex & Bajt_11_Hex & Bajt_12_Hex & _
                Bajt_13_Hex & Bajt_14_Hex & Bajt_15_Hex & Bajt_16_Hex
        CRC_H = 255
        CRC_L = 255

        ' The two zero bytes push the last real bits through the register; the text is then 36
        ' characters, read as 18 pairs.
        Znaki = Znaki & "0000"

        Dlu = Len(Znaki)

        ' gg steps 1, 3, 5 and so on, and the loop stops once gg reaches Dlu, so with 36
        ' characters the last pair read starts at 35.
        gg = 1
lapij:
        X = Mid(Znaki, gg, 2)
        X = Hex_Dec(X)

        NNN = 8
        While NNN > 0

            ' A set top bit of CRC_H is about to be shifted out. XOR with 88 and 10 hex before the
            ' shift becomes 1020 hex after it, and shifting in the inverted data bit adds the last
            ' 1, together XOR 1021 hex. From FFFF with a data byte above 127: 255 Xor 136 = 119,
            ' 255 Xor 16 = 239, CRC_H = 119*2 Mod 256 + 1 = 239, CRC_L = 239*2 Mod 256 = 222,
            ' giving EF DE.
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136   'tak pierwszy warunek
                CRC_L = CRC_L Xor 16

                ' The top bit of CRC_L is carried into bit 0 of CRC_H, so the two bytes shift as
                ' one 16-bit value.
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If

            Else 'drugi warunek
                ' Without the top bit the register is only shifted and the data bit goes in
                ' unchanged; Xor 0 leaves both values as they are.
                CRC_H = CRC_H Xor 0   'tak drugi warunek
                CRC_L = CRC_L Xor 0

                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If

            End If

            ' Doubling the data byte Mod 256 brings its next bit to the top, where the Val(X) >
            ' 127 test reads it.
            X = (Val(X) * 2) Mod 256
            NNN = NNN - 1
        End While

        gg = gg + 2
        If gg < Dlu Then GoTo lapij

    End Sub

    ''' <summary>
    ''' Same calculation, but the bytes arrive as hex text Od1A to Od16A; each must be exactly two
    ''' characters, or the pairs read by Mid fall out of step.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        'Obliczanie CRC CCITT
        Dim NNN, gg As Short
        Dim Dlu As Integer
        Dim X As String
        Dim Znaki As String

        Znaki = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & _
                Od13A & Od14A & Od15A & Od16A

        CRC_H = 255
        CRC_L = 255

        Znaki = Znaki & "0000"

        Dlu = Len(Znaki)

        gg = 1
lapij:
        X = Mid(Znaki, gg, 2)
        X = Hex_Dec(X)

        NNN = 8
        While NNN > 0

            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136   'tak pierwszy warunek
                CRC_L = CRC_L Xor 16

                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If

            Else 'drugi warunek
                CRC_H = CRC_H Xor 0   'tak drugi warunek
                CRC_L = CRC_L Xor 0

                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If

            End If

            X = (Val(X) * 2) Mod 256
            NNN = NNN - 1
        End While

        gg = gg + 2
        If gg < Dlu Then GoTo lapij

    End Sub

    ''' <summary>
    ''' Receive body for a background thread: stores one datagram as text in Przyszlo_LAN and
    ''' swallows any exception.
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
    ''' Lists the serial ports of this computer in the reader port box.
    ''' </summary>
    Private Sub ListaDostepnychPortowCom()
        On Error Resume Next
        ' Cleared first so repeated calls do not list a port twice.
        cboPortCz.Items.Clear()
        For Each Port As String In System.IO.Ports.SerialPort.GetPortNames()
            cboPortCz.Items.Add(Port)
        Next
    End Sub

    ''' <summary>
    ''' Gives the table hotel the column L&lt;Num&gt; for the line just added, as the start creates L0 to L15.
    ''' </summary>
    Private Sub Dodawanie_linii_do_pliku_hotel()
        On Error Resume Next
        Dim Polaczenie As New ADODB.Connection
        Polaczenie.Open(string_bazy)
        Dim Rekord As New ADODB.Recordset
        Rekord.ActiveConnection = Polaczenie
        ' With ORDER BY Lp, MoveLast lands on the row with the highest Lp, taken as the line just
        ' added; its Num names the new column, so Num 16 gives L16.
        Rekord.Open("SELECT * FROM hotelgate ORDER BY Lp", Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Rekord.MoveLast()
        ' Under On Error Resume Next a failing ALTER, for example on a column that already exists,
        ' is skipped without a message.
        Polaczenie.Execute("ALTER TABLE hotel ADD L" & Rekord.Fields("Num").Value & " NVarChar(8) NULL")
        Rekord.Close()
        Polaczenie.Close()
    End Sub

    ''' <summary>
    ''' Gives the table rezerwacje the columns L&lt;hex Num&gt;G0 to G7 for the line just added, as the start
    ''' creates L00G0 to L03G7.
    ''' </summary>
    Private Sub Dodawanie_linii_do_pliku_rezerwacje()
        On Error Resume Next
        Dim Polaczenie As New ADODB.Connection
        Polaczenie.Open(string_bazy)
        Dim Rekord As New ADODB.Recordset
        Rekord.ActiveConnection = Polaczenie
        Rekord.Open("SELECT * FROM hotelgate ORDER BY Lp", Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Rekord.MoveLast()
        ' Unlike the hotel table, the column name here carries Num converted by Dec_Hex.
        Dim Linia As String = Dec_Hex(Rekord.Fields("Num").Value)
        ' Each of the eight columns gets its own ALTER, so one that fails does not stop the rest.
        For Gs As Integer = 0 To 7
            Polaczenie.Execute("ALTER TABLE rezerwacje ADD L" & Linia & "G" & Gs & " NVarChar(8) NULL")
        Next
        Rekord.Close()
        Polaczenie.Close()
    End Sub

    Private Sub CzKart_BRAK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CzKart_BRAK.CheckedChanged
        On Error Resume Next
        ' With no reader there is no port to choose, as Konfiguracja_Load shows it.
        If CzKart_BRAK.Checked = True Then
            cboPortCz.Text = "" : cboPortCz.Enabled = False
        End If
    End Sub

    Private Sub CzKart_USB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CzKart_USB.CheckedChanged
        On Error Resume Next
        ' The USB reader needs its port picked in cboPortCz.
        If CzKart_USB.Checked = True Then
            cboPortCz.Enabled = True
        End If
    End Sub

    Private Sub Klawisz_usun_nazwe_serwera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_nazwe_serwera.Click
        On Error Resume Next
        ' Clearing both settings makes the next start take the empty-server branch and show the
        ' server setup frame, as the start does when the server cannot be reached.
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "")
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "")
    End Sub

    Private Sub Timer_kasowanie_kart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_kasowanie_kart.Tick
        On Error Resume Next
        ' Kasowanie_kart announces 60 seconds on a bar of 120: two steps a second, then the wait ends.
        If Tasma.Value + 2 < Tasma.Maximum Then
            Tasma.Value = Tasma.Value + 2
        Else
            Timer_kasowanie_kart.Enabled = False
            Tasma.Value = 0
        End If
    End Sub
End Class
End Namespace
