' A form for editing staff PIN access, which the hotel table marks as rows with Typ 'P'. Load
' fills the grid. Clicking a row copies that row's Lp into Autonumer and shows its stored status
' and card flag. The change button unlocks the frmPin panel, and the save button writes the panel
' back to the record. Autonumer is the state shared by these handlers. Save, cancel and close all
' reset it to 99999, the value that means no person is selected. Every handler uses On Error
' Resume Next, so a failing step is skipped and the handler carries on with the rest.
Imports System.Runtime.InteropServices

Namespace Hotel
Public Class PinKod
    Private PozycjaBazy As Integer = "0"
    ''' <summary>
    ''' Holds the Lp of the selected row. The value 99999 means no selection, and
    ''' Klawisz_Zmiany_Click refuses to open editing while it is set.
    ''' </summary>
    Private Autonumer As Integer = "99999"
    Private Dzis As Date = Date.Now

    <DllImport("kernel32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Sub Sleep(ByVal dwMilliseconds As Integer)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on each load. A new connection and recordset are opened and
    ''' closed here, as in every other database handler in the form.
    ''' </summary>
    Private Sub Pinkod_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaZA.Rows.Clear()
        TabelaZA.Refresh()
        Dim db As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim Sql As String = "SELECT * FROM hotel WHERE [Typ] = 'P' ORDER BY Lp"
        db = New ADODB.Connection
        db.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = db
        rs.Open(Sql, db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The RecordCount check means an empty result leaves the cleared grid empty.
        If rs.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rs.RecordCount > 0 Then
            Do Until rs.EOF
                ' Lp fills both the first and the last cell. The click and save handlers then find
                ' the row through the KodPrac and Status_ZA cells.
                TabelaZA.Rows.Add(rs.Fields("Lp").Value, rs.Fields("Nazwisko").Value, rs.Fields("PinStatus").Value, rs.Fields("Lp").Value)

                rs.MoveNext()
            Loop
        End If
        rs.Close()
        db.Close()
    End Sub

    Private Sub TabelaZA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaZA.Click
        On Error Resume Next
        Me.TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Me.TabelaZA.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        ' Reads the key of the clicked row from its KodPrac cell, which drives every later query
        ' in this form.
        Autonumer = TabelaZA.CurrentRow.Cells("KodPrac").Value
        txtNazwisko.Text = TabelaZA.CurrentRow.Cells("Nazwisko").Value
        txtPin.Text = ""
        txtPin.Refresh()
        StatusPinBrakDostepu.Checked = True
        Dim Status_pin As String
        Dim db As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim Sql As String = "SELECT * FROM hotel WHERE [Lp] = " & Autonumer & " ORDER BY Lp"
        db = New ADODB.Connection
        db.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = db
        rs.Open(Sql, db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Presets a value that matches no case. If reading the field fails and is skipped, the
        ' Case Else branch then selects the no-access option.
        Status_pin = "X"
        Status_pin = rs.Fields("PinStatus").Value
        Select Case Status_pin
            Case "0"
                StatusPin0.Checked = True
            Case "1"
                StatusPin1.Checked = True
            Case "2"
                StatusPin2.Checked = True
            Case Else
                StatusPinBrakDostepu.Checked = True
        End Select
        ' The "A" prefix makes the length test count the field's characters plus one. The card
        ' flag is ticked only when PinKarta holds exactly 8 characters, for example "12345678"
        ' gives "A12345678", length 9.
        If Len("A" & rs.Fields("PinKarta").Value) = "9" Then
            Logowanie_karta.Checked = True
        Else
            Logowanie_karta.Checked = False
        End If
        rs.Close()
        db.Close()
    End Sub

    Private Sub Klawisz_Zmiany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zmiany.Click
        On Error Resume Next
        ' Without a selected row there is no record to edit, so the panel stays locked.
        If Autonumer = "99999" Then
            MsgBox("Proszę wskazać osobę", vbCritical, "Zalvanix")
            Exit Sub
        End If
        TabelaZA.Enabled = False
        frmPin.Enabled = True
        Me.frmPin.BackColor = Color.LightGreen
    End Sub

    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        On Error Resume Next
        ' A blank PIN is rejected only when a status other than no access is chosen. Choosing no
        ' access may be saved without a PIN.
        If Len(txtPin.Text) = "0" And StatusPinBrakDostepu.Checked = False Then
            MsgBox("Proszę nacisnąć klawisz >>Tymczasowy pin<<", vbCritical, "Zalvanix")
            Exit Sub
        End If
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Dim db As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim Sql As String = "SELECT * FROM hotel WHERE [Lp] = " & Autonumer & " ORDER BY Lp"
        db = New ADODB.Connection
        db.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = db
        rs.Open(Sql, db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Writes to the selected record only. The grid row's Status_ZA cell is updated along with
        ' the record, so the grid needs no reload.
        If rs.RecordCount > 0 Then
            ' Only PINs longer than 3 characters are stored in encrypted form. A temporary PIN
            ' (1000 + Lp) always has 4 digits or more.
            If Len(txtPin.Text) > 3 Then
                rs.Fields("PinKod").Value = SzyfrowaniePin(txtPin.Text)
            Else
                rs.Fields("PinKod").Value = ""
            End If
            If StatusPin0.Checked = True Then
                rs.Fields("PinStatus").Value = "0"
                TabelaZA.CurrentRow.Cells("Status_ZA").Value = "0"
            Else
                If StatusPin1.Checked = True Then
                    rs.Fields("PinStatus").Value = "1"
                    TabelaZA.CurrentRow.Cells("Status_ZA").Value = "1"
                Else
                    If StatusPin2.Checked = True Then
                        rs.Fields("PinStatus").Value = "2"
                        TabelaZA.CurrentRow.Cells("Status_ZA").Value = "2"
                    Else
                        ' No access also wipes the stored PIN and card values.
                        rs.Fields("PinStatus").Value = ""
                        rs.Fields("PinKod").Value = ""
                        rs.Fields("PinKarta").Value = ""
                        TabelaZA.CurrentRow.Cells("Status_ZA").Value = ""
                    End If
                End If
            End If
            Dim szyfr As String
            szyfr = "A" & rs.Fields("NumKarty").Value
            ' Only an 8-character NumKarty is copied. Mid drops the "A" again, so "12345678" is
            ' stored unchanged in PinKarta. Any other length only shows a warning and leaves
            ' PinKarta as it was.
            If Len(szyfr) = "9" Then
                If Logowanie_karta.Checked = True And StatusPinBrakDostepu.Checked = False Then
                    rs.Fields("PinKarta").Value = Mid(szyfr, 2)
                Else
                    rs.Fields("PinKarta").Value = ""
                End If
            Else
                MsgBox("Osoba nie ma wydanej karty - nie będzie mogła logować się kartą", vbCritical, "Zalvanix")
            End If
        End If
        ' Commits the field changes made above. After that the panel is locked again and the grid
        ' is unlocked.
        rs.Update()
        rs.Close()
        db.Close()
        db = Nothing
        rs = Nothing
        TabelaZA.Enabled = True
        frmPin.Enabled = False
        Me.frmPin.BackColor = SystemColors.Control
        Autonumer = "99999"
    End Sub

    ''' <summary>
    ''' Discards the panel's input without touching the database. It restores the controls to their
    ''' unselected state and clears Autonumer.
    ''' </summary>
    Private Sub Klawisz_Anuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        On Error Resume Next
        TabelaZA.Enabled = True
        frmPin.Enabled = False
        Me.frmPin.BackColor = SystemColors.Control
        txtNazwisko.Text = ""
        txtNazwisko.Refresh()
        txtPin.Text = ""
        txtPin.Refresh()
        StatusPinBrakDostepu.Checked = True
        StatusPinBrakDostepu.Refresh()
        Logowanie_karta.Checked = False
        Logowanie_karta.Refresh()
        Autonumer = "99999"
    End Sub

    ''' <summary>
    ''' Does the same reset as cancel, then empties the grid and closes the form.
    ''' </summary>
    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        TabelaZA.Enabled = True
        frmPin.Enabled = False
        Me.frmPin.BackColor = SystemColors.Control
        txtNazwisko.Text = ""
        txtNazwisko.Refresh()
        txtPin.Text = ""
        txtPin.Refresh()
        StatusPinBrakDostepu.Checked = True
        StatusPinBrakDostepu.Refresh()
        Logowanie_karta.Checked = False
        Logowanie_karta.Refresh()
        TabelaZA.Rows.Clear()
        Autonumer = "99999"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the PIN box with 1000 plus the selected Lp, for example Lp 25 gives 1025. Having four
    ''' digits, it passes the length test in save and is stored encrypted.
    ''' </summary>
    Private Sub Klawisz_Tymczasowy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Tymczasowy.Click
        On Error Resume Next
        ' Start treats a PIN as temporary, and asks for a new one, when it equals 1000 + Lp.
        txtPin.Text = CStr(1000 + Autonumer)
        txtPin.Refresh()
    End Sub
End Class
End Namespace
