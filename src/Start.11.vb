Imports System.Windows.Forms
Imports ADODB
Imports System.Drawing.Printing
Imports System.Math
Imports System.Net.Sockets
Imports Microsoft.VisualBasic

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes a 16-bit CRC over LiczbaCCITTdoPoliczenia, reading it as pairs of hex digits with
    ''' one byte per pair and the most significant bit first. The result is left in CRC_H (high
    ''' byte) and CRC_L (low byte) for the caller.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ELARM()
        On Error Resume Next
        ' Both halves start at 255, so the register begins at FFFF hex.
        CRC_H = 255
        CRC_L = 255
        Dim DlugoscTablicy As Integer
        DlugoscTablicy = Len(LiczbaCCITTdoPoliczenia)
        Dim i As Short
        i = 1
LABEL_CCITT2:
        Dim Znak As String

        ' Znak holds the byte's value. It is shifted left once per bit, so bit 7 always holds the
        ' next data bit.
        Znak = Mid(LiczbaCCITTdoPoliczenia, i, 2)
        Znak = Hex_Dec(Znak)
        Dim j As Short
        ' Eight passes, one per bit of the byte.
        j = 1 * 8
        Do
            ' When the register's top bit is set, an XOR with 8810 hex before the one-bit shift
            ' has the same effect as an XOR with 1021 hex after it. The shift turns 8810 into
            ' 1020, and the polynomial's lowest bit is applied by inverting the data bit shifted
            ' into CRC_L. Example: register 8000 with data bit 0 gives 0810 after the XOR, 1020
            ' after the shift, and 1021 with the inverted bit.
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor &H88
                CRC_L = CRC_L Xor &H10
                ' Bit 7 of CRC_L moves into bit 0 of CRC_H, so the two bytes shift as one 16-bit
                ' register. Mod 256 drops the bit shifted out of CRC_H.
                If CRC_L > 127 Then
                    CRC_H = CRC_H * 2 Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = CRC_H * 2 Mod 256
                End If
                ' In this branch a data bit of 1 shifts in as 0 and a 0 shifts in as 1, which
                ' supplies the lowest bit of 1021.
                If Znak > 127 Then
                    CRC_L = CRC_L * 2 Mod 256
                Else
                    CRC_L = CRC_L * 2 Mod 256
                    CRC_L = CRC_L + 1
                End If
            Else
                CRC_H = CRC_H Xor &H0
                CRC_L = CRC_L Xor &H0
                ' Without the top bit set, the register only shifts left and takes the data bit
                ' unchanged into bit 0 of CRC_L.
                If CRC_L > 127 Then
                    CRC_H = CRC_H * 2 Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = CRC_H * 2 Mod 256
                End If
                If Znak > 127 Then
                    CRC_L = CRC_L * 2 Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = CRC_L * 2 Mod 256
                End If
            End If
            Znak = Znak * 2 Mod 256
            j -= 1
        Loop Until j <= 0

        i = i + 2
        ' Pairs start at 1 and advance by 2 while i is below the length. A trailing odd digit is
        ' therefore never read, and an empty string still processes one pair, which Hex_Dec turns
        ' into 0.
        If i < DlugoscTablicy Then GoTo LABEL_CCITT2

    End Sub

    ''' <summary>
    ''' Enables both main buttons and sets the shared program-type values in Zmienne_publiczne. The
    ''' four test handlers store the same values in RodzajBaz through RodzajPrzejsc and differ only
    ''' in RodzajProgramu_KOD and the two labels.
    ''' </summary>
    Private Sub Klawisz_test_depozytor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Klawisz_Recepcja.Enabled = True
        Klawisz_Administracja.Enabled = True
        RodzajProgramu_KOD = "54"
        RodzajBaz = "MDB"
        RodzajWersja = "pelna"
        RodzajStanowisk = "jednostanowiskowy"
        RodzajOsob = "dowolna"
        RodzajPrzejsc = "dowolna"
        NapisRodzaj.Text = "Hotel_S"
        NapisWersja.Text = "wersja: S0." & WersjaProgramu & WersjaProgramuOpcja
        ' Repaints the form at once, so the new labels appear before the handler returns.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Selects code 56 with the Hotel_160 label and an "M0." version prefix.
    ''' </summary>
    Private Sub Klawisz_test_recepcja_160_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_test_recepcja_160.Click
        On Error Resume Next
        Klawisz_Recepcja.Enabled = True
        Klawisz_Administracja.Enabled = True
        RodzajProgramu_KOD = "56"
        RodzajBaz = "MDB"
        RodzajWersja = "pelna"
        RodzajStanowisk = "jednostanowiskowy"
        RodzajOsob = "dowolna"
        RodzajPrzejsc = "dowolna"
        NapisRodzaj.Text = "Hotel_160"
        NapisWersja.Text = "wersja: M0." & WersjaProgramu & WersjaProgramuOpcja
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Selects code 57 with the Hotel_163 label and an "M3." version prefix.
    ''' </summary>
    Private Sub Klawisz_test_recepcja_163_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_test_recepcja_163.Click
        On Error Resume Next
        Klawisz_Recepcja.Enabled = True
        Klawisz_Administracja.Enabled = True
        RodzajProgramu_KOD = "57"
        RodzajBaz = "MDB"
        RodzajWersja = "pelna"
        RodzajStanowisk = "jednostanowiskowy"
        RodzajOsob = "dowolna"
        RodzajPrzejsc = "dowolna"
        NapisRodzaj.Text = "Hotel_163"
        NapisWersja.Text = "wersja: M3." & WersjaProgramu & WersjaProgramuOpcja
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Selects code 58 with the Hotel_165 label and an "M5." version prefix.
    ''' </summary>
    Private Sub Klawisz_test_recepcja_165_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_test_recepcja_165.Click
        On Error Resume Next
        Klawisz_Recepcja.Enabled = True
        Klawisz_Administracja.Enabled = True
        RodzajProgramu_KOD = "58"
        RodzajBaz = "MDB"
        RodzajWersja = "pelna"
        RodzajStanowisk = "jednostanowiskowy"
        RodzajOsob = "dowolna"
        RodzajPrzejsc = "dowolna"
        NapisRodzaj.Text = "Hotel_165"
        NapisWersja.Text = "wersja: M5." & WersjaProgramu & WersjaProgramuOpcja
        Me.Refresh()

    End Sub
End Class 'Start
End Namespace
