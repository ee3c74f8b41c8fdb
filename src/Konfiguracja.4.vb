' Lets the operator add a line, delete the last line or set a line's clock. Adding only clears the
' inputs and sets the shared Polecenie to "dodaj linie" for a later save step. Setting the clock
' picks the LAN_X or LAN routines by the first letter of TypBR and then fills the current grid row
' from the reply fields.
Option Strict Off
Option Explicit On

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Klawisz_Dodaj_linie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Klawisz_Dodaj_linie.Click
        On Error Resume Next
        Polecenie = "nic"
        KodIP.Text = ""
        Frame2400.Visible = False
        Frame2400H.Visible = False
        Nazwa_urzadzenia.Text = ""
        Refresh()
        Dim Opcja As Integer = MsgBox("Czy chcesz zainstalować kolejne urządzenie", MsgBoxStyle.OkCancel, "Zalvanix")
        ' With OkCancel, MsgBox returns 2 for Cancel; Option Strict Off lets the integer be
        ' compared with the string "2".
        If Opcja = "2" Then
            Polecenie = "nic"
            Exit Sub
        End If
        Informacja.Visible = True
        Informacja.Size = New Point(304, 524)
        Informacja.Location = New Point(528, 155)
        boxInformacja.Text = "Proszę:" & vbCrLf & vbCrLf & "  -  wpisać nazwę linii" & vbCrLf & vbCrLf & "  -  wpisać adres IP" & vbCrLf & vbCrLf & "  -  wcisnąć klawisz Zapisz "
        Polecenie = "dodaj linie"
    End Sub
    Private Sub Klawisz_usun_linie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Klawisz_usun_linie.Click
        On Error GoTo Blad_usuwania
        Frame2400.Visible = False
        Dim Opcja As Integer = MsgBox("Czy chcesz usunąc ostatnią linię", MsgBoxStyle.OkCancel, "Zalvanix")
        ' 1 is the OK result; any other answer leaves the table untouched.
        If Opcja = 1 Then
            Dim Sql As String = "SELECT * FROM hotelgate"
            Dim Baza As New ADODB.Connection
            Baza.Open(Zmienne_publiczne.string_bazy)
            Dim Linie As New ADODB.Recordset
            Linie.ActiveConnection = Baza
            ' Cursor and lock type 3 give a static, optimistically locked recordset, which allows
            ' Delete.
            Linie.Open(Sql, Baza, 3, 3)
            ' With no ORDER BY, "last" is whatever row the provider returns last.
            Linie.MoveLast()
            Linie.Delete()
            Linie.Close()
            Baza.Close()
            Baza = Nothing
            Linie = Nothing
            Wpisz_nazwy_kontrolerow()
        End If
        Exit Sub
Blad_usuwania:
        MsgBox("Nie udało się usunąć linii: " & Err.Description, 16, "Zalvanix")
    End Sub
    Private Sub Klawisz_Ustaw_czas_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Klawisz_Ustaw_czas.Click
        On Error Resume Next
        ' Ktora must hold a selected row index; 999, set below after success, counts as no
        ' selection.
        If (Ktora >= 0 And Ktora <= 200) Then
        Else
            MsgBox("Proszę wskazać linie", 16, "Zalvanix")
            Exit Sub
        End If

        If Mid(TypBR, 1, 1) = "E" Then
            Ustaw_Czas_LAN_X()
            Test_linii_LAN_X()
            Tasma.Value = 0
        Else
            Ustaw_Czas_LAN()
            Sleep(1500)
            Test_linii_LAN()
            Tasma.Value = 0
        End If

        If Od1A = "EB" Then
            Kontrolery.CurrentRow.Cells("Status").Value = "OK"
            ' The date is built as "20" & YY-MM-DD from the two-digit reply fields.
            Kontrolery.CurrentRow.Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
            Kontrolery.CurrentRow.Cells("Godzina").Value = Od9A & ":" & Od10A
        Else
            Kontrolery.CurrentRow.Cells("Status").Value = ""
            Kontrolery.CurrentRow.Cells("Data").Value = ""
            Kontrolery.CurrentRow.Cells("Godzina").Value = ""
            Exit Sub
        End If
        Frame2400.Visible = False
        Frame2400H.Visible = False
        ' Resetting to 999 forces a fresh selection; the failure branch exits before this and
        ' keeps the selection.
        Ktora = "999"
    End Sub
End Class
End Namespace
