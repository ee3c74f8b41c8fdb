' Event handlers of the lodging form that save, delete and redisplay a reservation. Saving asks
' for confirmation and then, in one transaction, appends a guest row to goscie. It then marks the
' booked days in the rezerwacje grid column named "L" plus line plus "G" plus slot, one row per
' day from the start date. Deleting removes the matching guest row and blanks the same cells. Both
' refresh the grid with Wpisz_rezerwacje and lock the guest frame afterwards, and changing the
' start-date picker only refreshes the grid.
Option Explicit On 
Option Strict Off

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_rezerwacje_zapisz_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles Klawisz_rezerwacje_zapisz.Click

        ' A step that fails jumps to the handler at the end, which undoes the database changes and
        ' leaves the form unlocked.
        On Error GoTo Blad_zapisu
        Dim polaczenie As New ADODB.Connection
        ' Database writes happen only when no guest row number is shown, that is, for a new
        ' reservation; otherwise the handler goes straight to the refresh and locking steps below.
        If Len(R_lp_gosc.Text) = 0 Then
            If Len(R_dni.Text) = 0 Then
                MsgBox("nie została podana ilość dni", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            Dim odp As Short
            odp = MsgBox("czy zapisać rezerwację od dnia " & R_data.Text & " pokoju " & R_pokoj.Text & " na " & R_dni.Text & " dni", MsgBoxStyle.YesNo, "Zalvanix")
            If odp <> MsgBoxResult.Yes Then Exit Sub
            Dim polidd As Date
            Dim Rekord1 As ADODB.Recordset
            Dim Rekord2 As ADODB.Recordset
            Dim SQLGosc1 As String
            Dim SQLGosc2 As String
            Dim i As Integer

            ' These settings are written before the transaction starts, so they stay stored even
            ' if the database steps later fail and are rolled back.
            SaveSetting(My.Application.Info.Title, "Properties", "ostatnia_data", R_data.Text)
            SaveSetting(My.Application.Info.Title, "Properties", "ostatni_PIN", R_numer.Text)

            polaczenie.Open(string_bazy)
            polaczenie.BeginTrans()
            'wpis gościa do listy gości
            SQLGosc1 = "SELECT * FROM goscie ORDER BY Lp"
            ' A static cursor with optimistic locking gives an updatable recordset, so AddNew and
            ' Update append the guest row within the open transaction.
            Rekord1 = New ADODB.Recordset
            Rekord1.ActiveConnection = polaczenie
            Rekord1.Open(SQLGosc1, polaczenie, _
                         ADODB.CursorTypeEnum.adOpenStatic, _
                         ADODB.LockTypeEnum.adLockOptimistic)
            Rekord1.AddNew()
            Rekord1.Fields("Data").Value = R_data.Text
            Rekord1.Fields("Dni").Value = R_dni.Text
            Rekord1.Fields("Numer").Value = R_numer.Text
            Rekord1.Fields("Pokoj").Value = R_pokoj.Text
            Rekord1.Fields("Nazwisko").Value = R_nazwisko.Text
            Rekord1.Fields("Dokument").Value = R_dokument.Text
            Rekord1.Fields("Firma").Value = R_firma.Text
            Rekord1.Fields("Kod").Value = R_kod.Text
            Rekord1.Fields("Miasto").Value = R_miasto.Text
            Rekord1.Fields("Adres").Value = R_adres.Text
            Rekord1.Fields("Nip").Value = R_nip.Text
            Rekord1.Fields("Telefon").Value = R_telefon.Text
            Rekord1.Update()
            Rekord1.Close()
            'wpis dni

            polidd = R_data.Text
            ' The date is rebuilt as yyyy-MM-dd, with month and day zero-padded by adding 100 and
            ' taking the last two digits; for example, July gives 107 and then "07". Rows come
            ' back ordered by Lp.
            SQLGosc2 = "SELECT * FROM rezerwacje " & " WHERE [Data] >= '" & polidd.Year & "-" & Mid(polidd.Month + 100, 2, 2) & "-" & Mid(polidd.Day + 100, 2, 2) & "' ORDER BY Lp"

            Rekord2 = New ADODB.Recordset
            Rekord2.ActiveConnection = polaczenie
            Rekord2.Open(SQLGosc2, polaczenie, _
                         ADODB.CursorTypeEnum.adOpenStatic, _
                         ADODB.LockTypeEnum.adLockOptimistic)

            ' The code treats the first returned row as the arrival day and each MoveNext as the
            ' following day. For example, with number "57" and 3 days, the cells become "573", "2"
            ' and "1": the first cell holds the number followed by the day count, and the later
            ' cells count down the remaining days.
            Rekord2.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = R_numer.Text & R_dni.Text
            Rekord2.Update()
            i = R_dni.Text - 1
            Do While i > 0
                Rekord2.MoveNext()
                Rekord2.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = CStr(i)
                Rekord2.Update()
                i = i - 1
            Loop
            Rekord2.Close()
            polaczenie.CommitTrans()
            polaczenie.Close()
        End If

        ' This part also runs when an existing reservation was shown, so the grid is refreshed and
        ' the frame and save button are disabled in both cases.
        Wpisz_rezerwacje()
        Ramka_gosc.BackColor = System.Drawing.SystemColors.Control
        Ramka_gosc.Enabled = False
        Klawisz_rezerwacje_zapisz.Enabled = False

        Dim rrr As Date
        Dim s As Integer

        cboDaty_pobytu.Items.Clear()

        rrr = R_data.Text
        s = 0
        ' The combo gets one date more than the day count, covering arrival through departure; for
        ' example, 3 days give 4 entries, for offsets 0 to 3.
        Do While s < R_dni.Text + 1
            rrr = CDate(R_data.Text).AddDays(s)
            cboDaty_pobytu.Items.Add(rrr.Year & "-" & Mid(rrr.Month + 100, 2, 2) & "-" & Mid(rrr.Day + 100, 2, 2))
            s = s + 1
        Loop

        ' This selects the arrival date, the first entry.
        cboDaty_pobytu.SelectedIndex = "0"
        Exit Sub

Blad_zapisu:
        ' A rollback is attempted only while the connection is open. A failure before Open, or
        ' after the commit and Close, just shows the error text.
        If polaczenie.State = ADODB.ObjectStateEnum.adStateOpen Then
            polaczenie.RollbackTrans()
            polaczenie.Close()
        End If
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    Private Sub Klawisz_rezerwacje_usun_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles Klawisz_rezerwacje_usun.Click

        On Error GoTo Blad_usuwania
        Dim polaczenie As New ADODB.Connection
        Dim odpowiedz As Short
        ' Any answer other than Yes to either prompt leaves the handler before the database is
        ' opened.
        odpowiedz = MsgBox("Przed usunięciem rezerwacji należy usunąć kody PIN - czy kody zostały już usunięte ? ", MsgBoxStyle.YesNo, "Zalvanix")
        If odpowiedz <> MsgBoxResult.Yes Then Exit Sub

        odpowiedz = MsgBox("czy usunąć rezerwację od dnia " & R_data.Text & " pokoju " & R_pokoj.Text & " na " & R_dni.Text & " dni", MsgBoxStyle.YesNo, "Zalvanix")
        If odpowiedz <> MsgBoxResult.Yes Then Exit Sub

        Dim Rekord1 As ADODB.Recordset
        Dim Rekord2 As ADODB.Recordset
        Dim SQLGosc1 As String
        Dim SQLGosc2 As String
        Dim i As Integer
        'usuniecie gościa z listy gości
        polaczenie.Open(string_bazy)
        polaczenie.BeginTrans()
        ' Quotes in the date and number are doubled so that they stay inside the SQL string
        ' literals.
        SQLGosc1 = "SELECT * FROM goscie WHERE [Data] like '" & Replace(R_data.Text, "'", "''") & "' AND [Numer] like '" & Replace(R_numer.Text, "'", "''") & "'  ORDER BY Lp"
        Rekord1 = New ADODB.Recordset
        Rekord1.ActiveConnection = polaczenie
        Rekord1.Open(SQLGosc1, polaczenie, _
                     ADODB.CursorTypeEnum.adOpenStatic, _
                     ADODB.LockTypeEnum.adLockOptimistic)
        ' The guest row is deleted only when exactly one row matches. With zero or several matches
        ' nothing is deleted from goscie, but the day cells below are still blanked.
        If Rekord1.RecordCount = "1" Then
            Rekord1.Delete(ADODB.AffectEnum.adAffectCurrent)
            Rekord1.Update()
        End If

        Rekord1.Close()

        'usuniecie rezerwacji w dniach
        SQLGosc2 = "SELECT * FROM rezerwacje " & " WHERE [Data] >= '" & Replace(Mid(R_data.Text, 1, 10), "'", "''") & "' ORDER BY Lp"
        Rekord2 = New ADODB.Recordset
        Rekord2.ActiveConnection = polaczenie
        Rekord2.Open(SQLGosc2, polaczenie, _
                     ADODB.CursorTypeEnum.adOpenStatic, _
                     ADODB.LockTypeEnum.adLockOptimistic)

        ' The same walk as in saving clears the same column on the start row and on the next dni
        ' minus 1 rows.
        Rekord2.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = ""
        Rekord2.Update()
        i = R_dni.Text - 1
        Do While i > 0
            Rekord2.MoveNext()
            Rekord2.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = ""
            Rekord2.Update()
            i = i - 1
        Loop
        Rekord2.Close()
        polaczenie.CommitTrans()
        polaczenie.Close()
        Wpisz_rezerwacje()
        ' All reservation fields are emptied, so afterwards the form shows no selected
        ' reservation.
        R_lp_gosc.Text = ""
        R_data.Text = ""
        R_linia.Text = ""
        R_gs.Text = ""
        R_dni.Text = ""
        R_numer.Text = ""
        R_pokoj.Text = ""
        R_nazwisko.Text = ""
        R_dokument.Text = ""
        R_firma.Text = ""
        R_kod.Text = ""
        R_miasto.Text = ""
        R_adres.Text = ""
        R_nip.Text = ""
        R_telefon.Text = ""
        Ramka_gosc.BackColor = System.Drawing.SystemColors.Control
        Ramka_gosc.Enabled = False
        Klawisz_rezerwacje_usun.Enabled = False
        Exit Sub

Blad_usuwania:
        If polaczenie.State = ADODB.ObjectStateEnum.adStateOpen Then
            polaczenie.RollbackTrans()
            polaczenie.Close()
        End If
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    Private Sub Rezerwacja_od_dnia_ValueChanged(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles Rezerwacja_od_dnia.ValueChanged

        ' Errors during the refresh are ignored, so moving the date picker never shows an error
        ' message.
        On Error Resume Next
        Wpisz_rezerwacje()

    End Sub

End Class
End Namespace
