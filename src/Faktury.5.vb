' Handles the invoice form's function menu, the seller-data panel and the printing of one stored
' invoice, all through ADODB with the connection string string_bazy. Choosing "Dane sprzedawcy"
' loads the faktinfo row into the text boxes, and KlawiszSprzedawcaZapisz_Click writes them back
' to that row. DrukowanieFaktury sets the shared NumerDrukowanejFaktury and checks that the
' invoice has rows in faktury before printing. The print document then calls DrukujFakture, which
' reads that same field, so the number must be set before Print is called. DrukujFakture draws the
' seller block from faktinfo, then the buyer block and item lines from faktury, on one page
' measured in millimetres.
Imports ADODB
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Namespace Hotel
Partial Public Class Faktury
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each menu choice shows its panel and disables Klawisz_FakturaVAT. The match is on the exact
    ''' item text, so any other item leaves the form as it is. Only the seller choice touches the
    ''' database.
    ''' </summary>
    Private Sub cboFunkcje_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFunkcje.SelectedIndexChanged
        If cboFunkcje.Text = "Faktury" Then
            frmFaktury.Visible = True
            ' Numeric values are given as strings and converted implicitly when assigned, here to
            ' a height of 700.
            frmFaktury.Height = "700"
            frmFaktury.Location = New Point(3, 30)
            Klawisz_FakturaVAT.Enabled = False
            Exit Sub
        End If
        If cboFunkcje.Text = "Dane sprzedawcy" Then
            frmSprzedawca.Size = New Point("1017", "300")
            frmSprzedawca.Location = New Point("3", "40")
            frmSprzedawca.Visible = True
            Klawisz_FakturaVAT.Enabled = False
            Dim ADODB_Connection1 As New ADODB.Connection
            ADODB_Connection1 = New ADODB.Connection
            ADODB_Connection1.Open(string_bazy)
            Dim Zapytanie123 = "SELECT * FROM faktinfo ORDER BY Lp"
            Dim Otwarte123 = New ADODB.Recordset
            Otwarte123.ActiveConnection = ADODB_Connection1
            ' A static cursor is opened so that RecordCount reports the real number of rows. With
            ' a forward-only cursor ADO returns -1, and the check below would never match.
            Otwarte123.Open(Zapytanie123, ADODB_Connection1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

            ' Fields are copied only when the table holds exactly one row. With none or several
            ' rows, the boxes keep their current text.
            If Otwarte123.RecordCount = "1" Then
                txtNazwaDokumentu.Text = Otwarte123.Fields("NazwaDok").Value
                txtNazwaSprzedawcy1.Text = Otwarte123.Fields("NazwaSpr1").Value
                txtNazwaSprzedawcy2.Text = Otwarte123.Fields("NazwaSpr2").Value
                txtAdresSprzedawcy.Text = Otwarte123.Fields("AdresSpr").Value
                txtKodMiastoSprzedawcy.Text = Otwarte123.Fields("KodMiastoSpr").Value
                txtNIPSprzedawcy.Text = Otwarte123.Fields("NIPSpr").Value
                txtNazwaBankuSprzedawcy.Text = Otwarte123.Fields("NazwaBankuSpr").Value
                txtNumerKontaSprzedawcy.Text = Otwarte123.Fields("NumerKontaSpr").Value
                txtWystawiajacySprzedawcy.Text = Otwarte123.Fields("WystawcaSpr").Value
            End If
            Otwarte123.Close()
            ADODB_Connection1.Close()
            Exit Sub
        End If
        If cboFunkcje.Text = "Proforma" Then
            frmProforma.Visible = True
            Klawisz_FakturaVAT.Enabled = False
            Exit Sub
        End If
        If cboFunkcje.Text = "Duplikat" Then
            ' Unlike the "Faktury" choice, size and position are not set here, so the panel keeps
            ' whatever it had last.
            frmFaktury.Visible = True
            Klawisz_FakturaVAT.Enabled = False
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Decides which invoice to print, confirms it exists in the database, then shows the printer
    ''' dialog and prints.
    ''' </summary>
    Private Sub DrukowanieFaktury()
        ' If the number panel is visible but its box is empty, NumerDrukowanejFaktury keeps the
        ' number from the previous print. If the panel is hidden, the fixed number "1/2010" is
        ' used.
        If frmNumerFaktury.Visible = True Then
            If Len(txtNumerFaktury.Text) > 0 Then NumerDrukowanejFaktury = txtNumerFaktury.Text
        Else
            NumerDrukowanejFaktury = "1/2010"
        End If
        Dim czyjestwbazie As String = "nie"
        Dim ADODB_Connection8333 As New ADODB.Connection
        ADODB_Connection8333 = New ADODB.Connection
        ADODB_Connection8333.Open(string_bazy)
        Dim STATE8333 = ADODB_Connection8333.State
        ' The filter matches only a Numer equal to the text, so an empty number matches no
        ' invoice. Apostrophes are doubled so the number stays inside the SQL string literal.
        ' DrukujFakture builds the same filter, so the check here and the printout see the same
        ' rows.
        Dim Zapytanie8333 = "SELECT * FROM faktury WHERE [Numer] = '" & Replace(NumerDrukowanejFaktury, "'", "''") & "' ORDER BY Lp"
        Dim OTW8333 As New ADODB.Recordset
        OTW8333.ActiveConnection = ADODB_Connection8333
        OTW8333.Open(Zapytanie8333, ADODB_Connection8333, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Any row for the number counts here. The rows themselves are read again by DrukujFakture
        ' while drawing.
        If OTW8333.RecordCount > "0" Then czyjestwbazie = "tak"
        OTW8333.Close()
        ADODB_Connection8333.Close()

        If czyjestwbazie = "nie" Then
            MsgBox("Nie ma w bazie faktury " & NumerDrukowanejFaktury, MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Both counters are reset before every print, taking the row count from the on-screen
        ' table rather than from the database query above.
        Ilosc_rekordow_do_wydrukowania = TabelaFaktury.Rows.Count
        NrRecDruk = 0
        PrintDialogFaktura.PrinterSettings.DefaultPageSettings.Landscape = False
        PrintDialogFaktura.AllowCurrentPage = False
        PrintDialogFaktura.AllowPrintToFile = False
        PrintDialogFaktura.AllowSelection = False
        PrintDialogFaktura.AllowSomePages = False
        ' Two copies are preselected, but the user can change this in the dialog. The chosen
        ' settings are copied to the document before printing.
        PrintDialogFaktura.PrinterSettings.Copies = 2

        PrintDocumentFaktura.DefaultPageSettings.Landscape = False

        Try
            ' Removing the handler before adding it keeps exactly one DrukujFakture subscription,
            ' however many times printing runs. Without this, each earlier call would add another
            ' handler drawing over the same page.
            RemoveHandler PrintDocumentFaktura.PrintPage, AddressOf DrukujFakture
            AddHandler PrintDocumentFaktura.PrintPage, AddressOf DrukujFakture
            ' Cancelling the dialog leaves without printing. Any exception from the dialog or from
            ' Print lands in the Catch, which only shows a message.
            If (PrintDialogFaktura.ShowDialog() = DialogResult.OK) Then
                PrintDocumentFaktura.PrinterSettings = PrintDialogFaktura.PrinterSettings
                PrintDocumentFaktura.Print()
            Else
                Exit Sub
            End If
        Catch
            MsgBox("Błąd drukowania", MsgBoxStyle.Critical, "Zalvanix")
        End Try
    End Sub

    ''' <summary>
    ''' PrintPage handler that draws the whole invoice on one page: seller block, title, buyer
    ''' block, item table, totals row, amount in words and signature lines, all positioned in
    ''' millimetres.
    ''' </summary>
    Private Sub DrukujFakture(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' Any failing statement is skipped and drawing continues, for instance a field value that
        ' cannot be drawn. Because of this, the method still reaches the line that sets
        ' HasMorePages to False.
        On Error Resume Next
        Dim pozycjaY As Integer
        Dim czyjestwbazie As String
        Dim Lpkrato As Integer
        pozycjaY = "0"

        Dim cienkapozioma = New Pen(Color.Black, 0.3)
        Dim cieniusienki = New Pen(Color.Black, 0.1)
        czyjestwbazie = ""
        ' HasMorePages starts as True but is set to False at the end, so the document is one page.
        ' Rows running past the bottom edge are not carried onto another page.
        ev.HasMorePages = True
        Dim STATE8333 As Integer
        STATE8333 = "0"
        Dim ADODB_Connection8333 As New ADODB.Connection
        ADODB_Connection8333 = New ADODB.Connection
        ADODB_Connection8333.Open(string_bazy)
        STATE8333 = ADODB_Connection8333.State
        ' 1 is the ADO open state. When the connection did not open, nothing is drawn, and the
        ' page prints blank.
        If STATE8333 = 1 Then
            Dim Zapytanie8333 = "SELECT * FROM faktury WHERE [Numer] = '" & Replace(NumerDrukowanejFaktury, "'", "''") & "' ORDER BY Lp"
            Dim OTW8333 As New ADODB.Recordset
            OTW8333.ActiveConnection = ADODB_Connection8333
            OTW8333.Open(Zapytanie8333, ADODB_Connection8333, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

            Dim Zapytanie1234 = "SELECT * FROM faktinfo ORDER BY Lp"
            Dim OTW1234 As New ADODB.Recordset
            OTW1234.ActiveConnection = ADODB_Connection8333
            OTW1234.Open(Zapytanie1234, ADODB_Connection8333, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

            ' Only the first faktinfo row supplies the seller data, matching the single row kept
            ' by the seller save handler.
            OTW1234.MoveFirst()

            ' From here all coordinates are millimetres. The table spans x 15 to 190.
            ev.Graphics.PageUnit = GraphicsUnit.Millimeter
            ev.Graphics.DrawString("Sprzedawca:", New Font("Arial", 12, FontStyle.Regular), Brushes.Black, 15, 10)
            ev.Graphics.DrawString(OTW1234.Fields("NazwaSpr1").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 16)

            ev.Graphics.DrawString("Data sprzedaży:", New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 150, 16)
            ' The date is rebuilt from character positions, assuming its text is in year-month-day
            ' order: "2010-03-15" gives "15-03-2010".
            ev.Graphics.DrawString(Mid(OTW8333.Fields("Data").Value, 9, 2) & "-" & Mid(OTW8333.Fields("Data").Value, 6, 2) & "-" & Mid(OTW8333.Fields("Data").Value, 1, 4), New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 172, 16)

            ev.Graphics.DrawString(OTW1234.Fields("NazwaSpr2").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 20)
            ev.Graphics.DrawString(OTW1234.Fields("AdresSpr").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 24)
            ev.Graphics.DrawString(OTW1234.Fields("KodMiastoSpr").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 28)
            ev.Graphics.DrawString("NIP", New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 32)
            ev.Graphics.DrawString(OTW1234.Fields("NIPSpr").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 30, 32) 'nip
            ev.Graphics.DrawString("BANK", New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 36)
            ev.Graphics.DrawString(OTW1234.Fields("NazwaBankuSpr").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 30, 36)
            ev.Graphics.DrawString("Nr.konta", New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 15, 40)
            ev.Graphics.DrawString(OTW1234.Fields("NumerKontaSpr").Value, New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 30, 40)

            pozycjaY = "50"    'pionowa na stronie
            ev.Graphics.DrawString(OTW1234.Fields("NazwaDok").Value & "  " & NumerDrukowanejFaktury, (New Font("Arial", 13, FontStyle.Regular)), Brushes.Black, 72, pozycjaY) 'y wartość pionowa!

            pozycjaY = "56"    'pionowa na stronie
            ev.Graphics.DrawString("(oryginał / kopia)", (New Font("Arial", 10, FontStyle.Regular)), Brushes.Black, 87, pozycjaY) 'y wartość pionowa!

            pozycjaY = "68"    'pionowa na stronie
            ev.Graphics.DrawString("Nabywca:", (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 15, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString(OTW8333.Fields("Klient").Value, (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 40, pozycjaY) 'y wartość pionowa!

            pozycjaY = "72"    'pionowa na stronie
            ev.Graphics.DrawString("Adres nabywcy:", (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 15, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString(OTW8333.Fields("Adres").Value & "    " & OTW8333.Fields("Kod").Value & " " & OTW8333.Fields("Miasto").Value, (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 40, pozycjaY) 'y wartość pionowa!

            pozycjaY = "76"    'pionowa na stronie
            ev.Graphics.DrawString("NIP nabywcy:", (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 15, pozycjaY) 'y wartość pionowa!
            ' The buyer NIP is split by position into 3-3-2-2 groups, so "1234567890" prints as
            ' "123-456-78-90". A shorter value prints with empty groups after the dashes.
            ev.Graphics.DrawString(Mid(OTW8333.Fields("NIP").Value, 1, 3) & "-" & Mid(OTW8333.Fields("NIP").Value, 4, 3) & "-" & Mid(OTW8333.Fields("NIP").Value, 7, 2) & "-" & Mid(OTW8333.Fields("NIP").Value, 9, 2), (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 40, pozycjaY) 'y wartość pionowa!

            ev.Graphics.DrawString("Sposób zapłaty: " & OTW8333.Fields("Platnosc").Value, (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 150, pozycjaY) 'y wartość pionowa!
            pozycjaY = "80"    'pionowa na stronie
            ev.Graphics.DrawString("Termin zapłaty: " & OTW8333.Fields("PlatnoscTermin").Value, (New Font("Arial", 8, FontStyle.Regular)), Brushes.Black, 150, pozycjaY) 'y wartość pionowa!

            pozycjaY = "86"    'pionowa na stronie
            ' The top rule is drawn at 85, one millimetre above the column captions at 86.
            ev.Graphics.DrawLine(cienkapozioma, 15, 85, 190, 85)
            ev.Graphics.DrawString("Lp", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 17, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("Nazwa", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 23, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("j.m.", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 108, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("Ilość", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 118, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("Cena", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 128, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("Netto", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 142, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("%", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 155, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("VAT", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 163, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("Brutto", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 177, pozycjaY) 'y wartość pionowa!

            ' The underline sits at 86 + 4.5 = 90.5 mm, just above the first item row at 92.
            ev.Graphics.DrawLine(cieniusienki, 15, CSng(pozycjaY + 4.5), 190, CSng(pozycjaY + 4.5))
            pozycjaY = "92"    'pionowa na stronie
            Dim ktoreKW As String
            Lpkrato = "1"

            ' Rows come ordered by Lp. Each item row prints at the current height and moves down 4
            ' mm, so three items print at 92, 96 and 100 and leave pozycjaY at 104.
            While OTW8333.State = 1 AndAlso OTW8333.EOF = False
                ktoreKW = ""
                ktoreKW = OTW8333.Fields("KodProduktu").Value
                ' A row with KodProduktu "xxx" is the totals row: it gets a rule above it and only
                ' the amount columns. Its Wystawiajacy value is kept for the signature block, and
                ' the loop stops without MoveNext, so the recordset stays on that row.
                If ktoreKW = "xxx" Then     'podpisy
                    ev.Graphics.DrawLine(cieniusienki, 15, pozycjaY + 1, 190, pozycjaY + 1)

                    pozycjaY = pozycjaY + 3
                    ev.Graphics.DrawString(OTW8333.Fields("Produkt").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 23, pozycjaY) 'y wartość pionowa!
                    ev.Graphics.DrawString(OTW8333.Fields("Netto").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 142, pozycjaY) 'y wartość pionowa!
                    ev.Graphics.DrawString(OTW8333.Fields("VAT").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 155, pozycjaY) 'y wartość pionowa!
                    ev.Graphics.DrawString(OTW8333.Fields("VATkwota").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 163, pozycjaY) 'y wartość pionowa!
                    ev.Graphics.DrawString(OTW8333.Fields("Brutto").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 177, pozycjaY) 'y wartość pionowa!
                    czyjestwbazie = OTW8333.Fields("Wystawiajacy").Value
                    Exit While
                End If

                ' Lpkrato numbers item rows from 1, separately from the Lp column, so the printed
                ' numbers stay consecutive whatever Lp holds.
                ev.Graphics.DrawString(Lpkrato, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 17, pozycjaY) 'y wartość pionowa!
                Lpkrato = Lpkrato + 1
                ev.Graphics.DrawString(OTW8333.Fields("Produkt").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 23, pozycjaY) 'y wartość pionowa!

                ev.Graphics.DrawString(OTW8333.Fields("Jm").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 108, pozycjaY) 'y wartość pionowa!
                ev.Graphics.DrawString(OTW8333.Fields("Ilosc").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 118, pozycjaY) 'y wartość pionowa!
                ev.Graphics.DrawString(OTW8333.Fields("Cena").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 128, pozycjaY) 'y wartość pionowa!
                ev.Graphics.DrawString(OTW8333.Fields("Netto").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 142, pozycjaY) 'y wartość pionowa!
                ev.Graphics.DrawString(OTW8333.Fields("VAT").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 155, pozycjaY) 'y wartość pionowa!
                ev.Graphics.DrawString(OTW8333.Fields("VATkwota").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 163, pozycjaY) 'y wartość pionowa!
                ev.Graphics.DrawString(OTW8333.Fields("Brutto").Value, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 177, pozycjaY) 'y wartość pionowa!

                pozycjaY = pozycjaY + 4    'pionowa na stronie

                OTW8333.MoveNext()

            End While
            ' Continuing the three-item example, the totals row drew its rule at 105 and its text
            ' at 107. The amount in words then lands at 117, the issuer name at 133, the signature
            ' rules at 137 and their captions at 139.
            pozycjaY = pozycjaY + 10
            ' Brutto is read from the row the loop stopped on, the totals row, and Slownie turns
            ' that amount into words.
            ev.Graphics.DrawString("słownie: " & Slownie(OTW8333.Fields("Brutto").Value), (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 17, pozycjaY) 'y wartość pionowa!
            pozycjaY = pozycjaY + 16    'pionowa na stronie
            ' czyjestwbazie now holds the issuer name taken from the totals row. It stays empty if
            ' no such row was met.
            ev.Graphics.DrawString(czyjestwbazie, (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 140, pozycjaY) 'y wartość pionowa!


            pozycjaY = pozycjaY + 4    'pionowa na stronie
            ev.Graphics.DrawLine(cieniusienki, 15, pozycjaY, 85, pozycjaY)
            ev.Graphics.DrawLine(cieniusienki, 120, pozycjaY, 190, pozycjaY)
            pozycjaY = pozycjaY + 2    'pionowa na stronie
            ev.Graphics.DrawString("podpis odbiorcy", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 35, pozycjaY) 'y wartość pionowa!
            ev.Graphics.DrawString("podpis wystawcy ", (New Font("Arial", 7, FontStyle.Regular)), Brushes.Black, 140, pozycjaY) 'y wartość pionowa!

            OTW1234.Close()
            OTW8333.Close()
        End If

        ' The connection is closed outside the If, so it is released whichever branch ran.
        ADODB_Connection8333.Close()

        ev.HasMorePages = False
        Exit Sub
    End Sub

    ''' <summary>
    ''' Writes the seller panel back to faktinfo, creating the row when the table is empty and
    ''' otherwise overwriting the first row. It then clears and hides the panel.
    ''' </summary>
    Private Sub KlawiszSprzedawcaZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KlawiszSprzedawcaZapisz.Click
        ' Errors are skipped up to the save. A failed save is reported and the typed data is kept.
        On Error Resume Next
        Dim ADODB_Connection1 As New ADODB.Connection
        ADODB_Connection1 = New ADODB.Connection
        ADODB_Connection1.Open(string_bazy)
        Dim Zapytanie123 = "SELECT * FROM faktinfo ORDER BY Lp"
        Dim Otwarte123 = New ADODB.Recordset
        Otwarte123.ActiveConnection = ADODB_Connection1
        Otwarte123.Open(Zapytanie123, ADODB_Connection1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' RecordCount is reliable here because of the static cursor. Adding a row only when the
        ' table is empty keeps it at one row; the loader needs exactly one row, and the printout
        ' takes the first.
        If Otwarte123.RecordCount = "0" Then
            Otwarte123.AddNew()
        Else
            Otwarte123.MoveFirst()    'jest tylko jeden dokument
        End If
        Otwarte123.Fields("NazwaDok").Value = txtNazwaDokumentu.Text
        Otwarte123.Fields("NazwaSpr1").Value = txtNazwaSprzedawcy1.Text
        Otwarte123.Fields("NazwaSpr2").Value = txtNazwaSprzedawcy2.Text
        Otwarte123.Fields("AdresSpr").Value = txtAdresSprzedawcy.Text
        Otwarte123.Fields("KodMiastoSpr").Value = txtKodMiastoSprzedawcy.Text
        Otwarte123.Fields("NIPSpr").Value = txtNIPSprzedawcy.Text
        Otwarte123.Fields("NazwaBankuSpr").Value = txtNazwaBankuSprzedawcy.Text
        Otwarte123.Fields("NumerKontaSpr").Value = txtNumerKontaSprzedawcy.Text
        Otwarte123.Fields("WystawcaSpr").Value = txtWystawiajacySprzedawcy.Text
        Otwarte123.Update()
        ' Err keeps the last error raised anywhere above, so a failure in opening, in a field
        ' assignment or in Update all lead here. The text boxes stay filled so the user can try
        ' again.
        If Err.Number <> 0 Then
            MsgBox("Błąd zapisu danych sprzedawcy", MsgBoxStyle.Critical, "Zalvanix")
            Otwarte123.Close()
            ADODB_Connection1.Close()
            Exit Sub
        End If

        ' Clearing the boxes after a successful save means that reopening the panel reloads the
        ' values from the database.
        txtNazwaDokumentu.Text = ""
        txtNazwaSprzedawcy1.Text = ""
        txtNazwaSprzedawcy2.Text = ""
        txtAdresSprzedawcy.Text = ""
        txtKodMiastoSprzedawcy.Text = ""
        txtNIPSprzedawcy.Text = ""
        txtNazwaBankuSprzedawcy.Text = ""
        txtNumerKontaSprzedawcy.Text = ""
        txtWystawiajacySprzedawcy.Text = ""

        frmSprzedawca.Visible = False
        Otwarte123.Close()
        ADODB_Connection1.Close()

        ' Setting SelectedIndex raises SelectedIndexChanged when the index changes, so the menu
        ' handler runs first. Enabling the button afterwards keeps it enabled even if that handler
        ' disabled it.
        cboFunkcje.SelectedIndex = 0
        Klawisz_FakturaVAT.Enabled = True

    End Sub

End Class
End Namespace
