Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes a CRC over LiczbaCCITTdoPoliczenia, read as hex pairs, into CRC_H and CRC_L,
    ''' starting from &amp;HFFFF. Bits are fed most significant first and shifted into the register,
    ''' so the input must already end with its two check-byte positions set to zero. XOR with
    ''' &amp;H8810 before the one-bit left shift equals XOR with &amp;H1021 after it. On that
    ''' branch, the low 1 of &amp;H1021 is applied by inverting the bit shifted in.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next
        Dim Dl_CRC As Integer
        Dim Pojedyncza_Para_Znakow, JEZELI_PIERWSZY_ZNAK_STARSZY_OD_127 As Short
        Dim Zliczanie As String
        CRC_H = 255
        CRC_L = 255
        ' Pairs start at 1, 3, 5 and so on, and the loop ends once the next start reaches the
        ' length. For 50 characters that is 25 pairs, the last starting at 49. The body runs at
        ' least once, even for an empty string.
        Dl_CRC = Len(LiczbaCCITTdoPoliczenia)
        Pojedyncza_Para_Znakow = 1
        Do
            Zliczanie = Mid(LiczbaCCITTdoPoliczenia, Pojedyncza_Para_Znakow, 2)
            Zliczanie = Hex_Dec(Zliczanie)
            For JEZELI_PIERWSZY_ZNAK_STARSZY_OD_127 = 8 To 1 Step -1
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10
                    ' The top bit of CRC_L carries into the low bit of CRC_H, so the pair acts as
                    ' one 16-bit shift register.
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
                ' Moves the next data bit into the top position for the test above.
                Zliczanie = (Zliczanie * 2) Mod 256
            Next
            Pojedyncza_Para_Znakow = Pojedyncza_Para_Znakow + 2
        Loop Until Pojedyncza_Para_Znakow >= Dl_CRC
    End Sub

    Private Sub Receivedata()
        Try

            Dim receiveBytes() As Byte

            Dim tjm As IPEndPoint
            tjm = Nothing
            receiveBytes = Zmienne_publiczne.Client.Receive(tjm)

            ' The reply is stored as one character per byte for the wait loop to check.
            Przyszlo_LAN = System.Text.Encoding.Default.GetString(receiveBytes, 0, receiveBytes.Length)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reloads Tabela_Piny with the PINs stored in piny for the selected controller Ktora.
    ''' </summary>
    Private Sub Wpisz_piny_dla_wybranej_linii()
        On Error Resume Next
        Tabela_Piny.Rows.Clear()
        Dim AdoConnect1 As New ADODB.Connection
        AdoConnect1.Open(string_bazy)
        Dim recosetowy1 As New ADODB.Recordset
        recosetowy1.ActiveConnection = AdoConnect1
        recosetowy1.Open("SELECT * FROM piny ORDER BY Lp", AdoConnect1, 3, 3)
        While Not recosetowy1.EOF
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
        recosetowy1.Open("SELECT * FROM hotel WHERE [Typ] = 'G' ORDER BY Lp", AdoConnect1, 3, 3)
        While Not recosetowy1.EOF
            Tabela_Karty.Rows.Add(recosetowy1.Fields("Lp").Value, recosetowy1.Fields("NumKarty").Value, recosetowy1.Fields("Nazwisko").Value, _
                recosetowy1.Fields("L" & Ktora).Value, recosetowy1.Fields("Wazna").Value)
            recosetowy1.MoveNext()
        End While
        recosetowy1.Close()
        AdoConnect1.Close()
    End Sub
End Class
End Namespace
