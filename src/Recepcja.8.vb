' Two reservation button handlers work over the same form fields and database connection string.
' Saving adds a guest row, then writes to consecutive day rows of the reservations table in the
' column named "L" plus the line plus "G" plus the slot; all of it runs inside one ADO
' transaction. Deleting removes the matching guest row and blanks the same cells. After a
' successful change, each handler refreshes the grid through Wpisz_rezerwacje and resets the
' form's controls.
Imports ADODB
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_rezerwacje_zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_rezerwacje_zapisz.Click
        ' A statement that fails jumps to the handler at the end, which undoes the database
        ' changes and leaves the form unlocked.
        On Error GoTo Blad_zapisu

        Dim i As Integer
        ' Declared before any branch so the error handler can check whether it was opened and roll
        ' back.
        Dim connection As New ADODB.Connection
        ' Database writes happen only when no existing guest number is loaded; otherwise the
        ' handler goes straight to refreshing the grid and filling the date list.
        If Len(R_lp_gosc.Text) = 0 Then
            If Len(R_dni.Text) = 0 Then
                MsgBox("nie została podana ilość dni", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            Dim odp As Short = MsgBox("czy zapisać rezerwację od dnia " & R_data.Text & " pokoju " & R_pokoj.Text & " na " & R_dni.Text & " dni", MsgBoxStyle.YesNo, "Zalvanix")
            ' A MsgBox result of 6 is Yes; any other answer leaves everything unchanged.
            If odp <> 6 Then Exit Sub

            ' Stores the last date and PIN in the application's saved settings under "Properties".
            SaveSetting(My.Application.Info.Title, "Properties", "ostatnia_data", R_data.Text)
            SaveSetting(My.Application.Info.Title, "Properties", "ostatni_PIN", R_numer.Text)

            ' zapisanie Lista goscia

            connection.Open(string_bazy)
            ' The guest insert and the reservation cells are committed together, so a failure
            ' midway leaves neither in the database.
            connection.BeginTrans()

            Dim sql As String
            sql = "SELECT * FROM goscie ORDER BY Lp"

            Dim Lista_gosci As New ADODB.Recordset
            Lista_gosci.ActiveConnection = connection
            Lista_gosci.Open(sql, connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            Lista_gosci.AddNew()
            Lista_gosci.Fields("Data").Value = R_data.Text
            Lista_gosci.Fields("Dni").Value = R_dni.Text
            Lista_gosci.Fields("Numer").Value = R_numer.Text
            Lista_gosci.Fields("Pokoj").Value = R_pokoj.Text
            Lista_gosci.Fields("Nazwisko").Value = R_nazwisko.Text
            Lista_gosci.Fields("Dokument").Value = R_dokument.Text
            Lista_gosci.Fields("Firma").Value = R_firma.Text
            Lista_gosci.Fields("Kod").Value = R_kod.Text
            Lista_gosci.Fields("Miasto").Value = R_miasto.Text
            Lista_gosci.Fields("Adres").Value = R_adres.Text
            Lista_gosci.Fields("Nip").Value = R_nip.Text
            Lista_gosci.Fields("Telefon").Value = R_telefon.Text
            Lista_gosci.Update()
            Lista_gosci.Close()

            ' zapisanie Rezerwacje
            Dim data As Date
            ' The text is converted to a Date, and text that does not parse raises an error that
            ' goes to the handler.
            data = R_data.Text
            ' Month and day are zero-padded by adding 100 and taking two digits: month 7 gives
            ' "107", then "07". Rows are read from the start date on, in Lp order.
            sql = "SELECT * FROM rezerwacje  WHERE [Data] >= '" & data.Year & "-" & Mid(data.Month + 100, 2, 2) & "-" & Mid(data.Day + 100, 2, 2) & "' ORDER BY Lp"
            Dim rezerwacje As New ADODB.Recordset
            rezerwacje.ActiveConnection = connection
            rezerwacje.Open(sql, connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' The first day's cell holds the number followed by the day count: number "1234" and 3
            ' days give "12343".
            rezerwacje.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = R_numer.Text & R_dni.Text
            rezerwacje.Update()
            ' The following rows count down the remaining days: with 3 days, the next two rows get
            ' "2" and then "1".
            i = CInt(R_dni.Text) - 1
            Do While i > 0
                rezerwacje.MoveNext()
                rezerwacje.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = CStr(i)
                rezerwacje.Update()
                i = i - 1
            Loop
            rezerwacje.Close()

            ' zamknięcie konta
            connection.CommitTrans()
            connection.Close()
        End If

        Wpisz_rezerwacje()


        ' Locks guest editing and saving and unlocks the PIN frame.
        Ramka_gosc.BackColor = System.Drawing.SystemColors.Control
        Ramka_gosc.Enabled = False
        Klawisz_rezerwacje_zapisz.Enabled = False
        Ramka_PIN.Enabled = True

        'uzupełniam listę dat
        cboDaty_pobytu.Items.Clear()
        Dim dz As Date
        dz = R_data.Text
        i = 0
        ' Adds the start day and each day through the last one, so 2 days gives three entries.
        Do While i < R_dni.Text + 1
            Dim DnZa As Date = R_data.Text
            dz = DnZa.AddDays(i)

            cboDaty_pobytu.Items.Add(dz.Year & "-" & Mid(dz.Month + 100, 2, 2) & "-" & Mid(dz.Day + 100, 2, 2))
            i = i + 1
        Loop


        ' Preselects the first date, which is the arrival day.
        cboDaty_pobytu.SelectedIndex = "0"
        Exit Sub

Blad_zapisu:
        If connection.State = ObjectStateEnum.adStateOpen Then
            connection.RollbackTrans()
            connection.Close()
        End If
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")

    End Sub

    Private Sub Klawisz_rezerwacje_usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_rezerwacje_usun.Click
        On Error GoTo Blad_usuwania
        ' The user must confirm that the PIN codes are already removed before the reservation
        ' itself can be deleted.
        Dim odp As Short = MsgBox("Przed usunięciem rezerwacji należy usunąć kody PIN - czy kody zostały już usunięte ? ", MsgBoxStyle.YesNo, "Zalvanix")
        If odp <> 6 Then Exit Sub


        odp = MsgBox("czy usunąć rezerwację od dnia " & R_data.Text & " pokoju " & R_pokoj.Text & " na " & R_dni.Text & " dni", MsgBoxStyle.YesNo, "Zalvanix")
        If odp <> 6 Then Exit Sub

        'sama jestem sobie winien - łączę się z bazą
        Dim connection As New ADODB.Connection
        connection.Open(string_bazy)
        connection.BeginTrans()
        ' sama jestem sobie winien - najpierw usunę z goscia
        Dim sql As String
        Dim i As Integer
        ' Single quotes are doubled so they can sit inside the SQL literals. The guest is matched
        ' on the exact date text and number.
        sql = "SELECT * FROM goscie WHERE [Data] like '" & Replace(R_data.Text, "'", "''") & "' AND [Numer] like '" & Replace(R_numer.Text, "'", "''") & "'  ORDER BY Lp"
        Dim goscie As New ADODB.Recordset
        goscie.ActiveConnection = connection
        goscie.Open(sql, connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' The guest row is deleted only when exactly one row matches. The reservation cells below
        ' are cleared either way.
        If goscie.RecordCount = "1" Then
            goscie.Delete(AffectEnum.adAffectCurrent)
            goscie.Update()
        End If
        goscie.Close()


        ' sama jestem sobie winien - teraz usunę z rezerwacji
        sql = "SELECT * FROM rezerwacje  WHERE [Data] >= '" & Replace(Mid(R_data.Text, 1, 10), "'", "''") & "' ORDER BY Lp"
        Dim rezerwacje As New ADODB.Recordset
        rezerwacje.ActiveConnection = connection
        rezerwacje.Open(sql, connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' Clears the same run of cells the save wrote: the first day, then R_dni minus one
        ' following rows.
        rezerwacje.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = ""
        rezerwacje.Update()
        i = CInt(R_dni.Text) - 1
        Do While i > 0
            rezerwacje.MoveNext()
            rezerwacje.Fields("L" & R_linia.Text & "G" & R_gs.Text).Value = ""
            rezerwacje.Update()
            i = i - 1
        Loop
        rezerwacje.Close()
        ' zamknięcie konta
        connection.CommitTrans()
        connection.Close()


        Wpisz_rezerwacje()


        ' Empties every reservation field so the deleted booking cannot be saved or deleted again
        ' from stale values.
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
        ' The transaction is rolled back only if the connection was opened, then the error text is
        ' shown.
        If connection.State = ObjectStateEnum.adStateOpen Then
            connection.RollbackTrans()
            connection.Close()
        End If
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")

    End Sub

End Class
End Namespace
