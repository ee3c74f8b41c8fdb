' Event handlers of the invoice form that propose the next invoice number, search clients and
' products, and save client details. Each handler opens its own ADODB connection from string_bazy
' and checks that its State is 1 (open). It then reads through a static, optimistic recordset and
' closes the recordset and the connection before returning. Search results fill TabelaKlienci or
' TabelaProdukty row by row. When a search matches nothing, a helper lists the whole table. Saving
' a client compares the text boxes with the form's old* values, then inserts or updates the row
' and moves the form on to the product panel.
Namespace Hotel
Partial Public Class Faktury
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a new invoice. The function list is locked, and the number and client frames are
    ''' shown. The next number is worked out from the last stored invoice.
    ''' </summary>
    Private Sub Klawisz_FakturaVAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_FakturaVAT.Click
        txtDataFaktury.Text = Today
        cboFunkcje.Enabled = False
        frmNumerFaktury.Visible = True
        frmKlient.Visible = True
        Dim Nr_faktury_konto As ADODB.Connection
        Dim dbse As Integer
        Dim Nr_faktury_rs As ADODB.Recordset
        Dim Sql As String
        Dim R2 As String
        Dim Znak0 As String
        Dim Znak1 As String
        Dim R0 As String
        Dim R4 As Decimal
        Dim R1 As Integer
        Dim R3 As Integer
        Dim R5 As Integer

        Nr_faktury_konto = New ADODB.Connection
        Nr_faktury_konto = New ADODB.Connection
        Nr_faktury_konto.Open(string_bazy)
        ' State 1 is the ADO open state. If the connection did not open, the number box is left
        ' untouched.
        R5 = (Nr_faktury_konto.State)

        If R5 = 1 Then
            ' Ordering by Lp makes MoveLast below land on the most recently added invoice. The
            ' static cursor makes RecordCount report the real row count.
            Sql = "SELECT * FROM faktury ORDER BY Lp"
            Nr_faktury_rs = New ADODB.Recordset
            Nr_faktury_rs.ActiveConnection = Nr_faktury_konto
            With Nr_faktury_rs
                Nr_faktury_rs.Open(Sql, Nr_faktury_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            End With

            If Nr_faktury_rs.RecordCount = "0" Then
                ' The part after the slash is today's year, whatever the current culture's date
                ' format is.
                txtNumerFaktury.Text = "1/" & Today.Year.ToString
            Else
                ' The next number continues from the last stored number, whatever year that number
                ' carries. Only the part after the slash is replaced with the current year.
                Nr_faktury_rs.MoveLast()
                R0 = ""
                R2 = Nr_faktury_rs.Fields("Numer").Value
                ' The scan stops two characters before the end and takes the text before the first
                ' slash. For "12/2023" (length 7), positions 1 to 5 are checked, "/" is found at
                ' 3, "12" becomes 13, and the box shows "13/" plus the current year. If no slash
                ' lies in that range, R0 stays empty and only "/" and the year are shown. A
                ' non-numeric prefix makes CDec raise an error, and this handler has no On Error
                ' statement.
                For R1 = 1 To Len(R2) - 2
                    Znak0 = Mid(R2, R1, 1)
                    If Znak0 = "/" Then
                        R4 = CDec(Mid(R2, 1, R1 - 1)) + 1
                        R0 = R4.ToString
                        Exit For
                    End If
                Next R1
                txtNumerFaktury.Text = R0 & "/" & Today.Year.ToString
            End If
            Nr_faktury_rs.Close()
        End If
        Nr_faktury_konto.Close()
    End Sub
    ''' <summary>
    ''' On Error Resume Next makes any failing statement be skipped, so a failed open or read leaves
    ''' the grid partly filled or empty instead of stopping the form.
    ''' </summary>
    Private Sub Klawisz_Klient_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Klient_Szukaj.Click
        On Error Resume Next
        TabelaKlienci.Rows.Clear()
        Dim dbse As Integer
        Dim Nr_firma_konto As ADODB.Connection
        Dim Nr_firma_konto_rs As ADODB.Recordset
        Dim Sql As String = ""
        ' "tak" marks a search that ran but matched no row. The full list is then loaded only
        ' after this connection has been closed.
        Dim Tekst1 As String = "nie"

        txtKodKlienta.Text = ""
        ' A leading digit selects a search by NIP. Anything else, including an empty box, selects
        ' a search by name.
        If Mid(txtKlientSzukaj.Text, 1, 1) = "0" Or Mid(txtKlientSzukaj.Text, 1, 1) = "1" Or Mid(txtKlientSzukaj.Text, 1, 1) = "2" Or _
                Mid(txtKlientSzukaj.Text, 1, 1) = "3" Or Mid(txtKlientSzukaj.Text, 1, 1) = "4" Or Mid(txtKlientSzukaj.Text, 1, 1) = "5" Or _
                Mid(txtKlientSzukaj.Text, 1, 1) = "6" Or Mid(txtKlientSzukaj.Text, 1, 1) = "7" Or Mid(txtKlientSzukaj.Text, 1, 1) = "8" Or _
                Mid(txtKlientSzukaj.Text, 1, 1) = "9" Then

            ' The normalised text is written back into the search box, so the user sees the value
            ' that was actually searched. It is matched as a prefix of NIP, so "52" finds every
            ' NIP starting with 52.
            txtKlientSzukaj.Text = Przekszatalcanie_w_liczbe(txtKlientSzukaj.Text)
            ' Single quotes are doubled so the typed text stays inside the SQL literal. For
            ' example, O'Neil becomes 'O''Neil'.
            Sql = "SELECT * FROM klienci WHERE [NIP] LIKE '" & Replace(txtKlientSzukaj.Text, "'", "''") & "%' ORDER BY Lp"
        Else
            ' Name search matches anywhere in Nazwa: "ann" finds both "Anna" and "Joanna".
            Sql = "SELECT * FROM klienci WHERE [Nazwa] LIKE '%" & Replace(txtKlientSzukaj.Text, "'", "''") & "%' ORDER BY Lp"
        End If


        Nr_firma_konto = New ADODB.Connection
        Nr_firma_konto = New ADODB.Connection
        Nr_firma_konto.Open(string_bazy)
        dbse = (Nr_firma_konto.State)

        If dbse = "1" Then
            Nr_firma_konto_rs = New ADODB.Recordset
            Nr_firma_konto_rs.ActiveConnection = Nr_firma_konto
            With Nr_firma_konto_rs
                Nr_firma_konto_rs.Open(Sql, Nr_firma_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            End With

            ' If the recordset did not open, nothing is shown and no fallback runs.
            If Nr_firma_konto_rs.State <> 1 Then
            ElseIf Nr_firma_konto_rs.RecordCount = "0" Then
                Tekst1 = "tak"
            Else
                ' The detail boxes are cleared so they do not show a client other than the one the
                ' user will pick from the grid.
                txtKodKlienta.Text = ""
                txtKlientNazwa.Text = ""
                txtKlientKodPocztowy.Text = ""
                txtKlientMiasto.Text = ""
                txtKlientAdres.Text = ""
                txtKlientNIP.Text = ""
                txtKlientUwagi.Text = ""
                TabelaKlienci.Visible = True
                While Not Nr_firma_konto_rs.EOF

                    ' The values are added by position, so their order must match the column order
                    ' of TabelaKlienci: Lp, NIP, Nazwa, Kod, Miasto, Adres, Uwagi.
                    Me.TabelaKlienci.Rows.Add(Nr_firma_konto_rs.Fields("Lp").Value, Nr_firma_konto_rs.Fields("NIP").Value, Nr_firma_konto_rs.Fields("Nazwa").Value, Nr_firma_konto_rs.Fields("Kod").Value, Nr_firma_konto_rs.Fields("Miasto").Value, Nr_firma_konto_rs.Fields("Adres").Value, Nr_firma_konto_rs.Fields("Uwagi").Value)

                    Nr_firma_konto_rs.MoveNext()
                End While
            End If
            Nr_firma_konto_rs.Close()
        End If
        Nr_firma_konto.Close()
        If Tekst1 = "tak" Then
            Pokaz_wszystkich_klientow()
        End If
    End Sub
    ''' <summary>
    ''' Fallback for a client search with no match. It lists every client and replaces the search
    ''' text with "brak w bazie", so the box now holds that message and not the user's query.
    ''' </summary>
    Private Sub Pokaz_wszystkich_klientow()

        txtKlientSzukaj.Text = "brak w bazie"
        Dim dbse As Integer
        Dim Nr_firma_konto As ADODB.Connection
        Dim Nr_firma_konto_rs As ADODB.Recordset
        Dim Sql As String = ""

        Sql = "SELECT * FROM klienci ORDER BY Lp"

        Nr_firma_konto = New ADODB.Connection
        Nr_firma_konto = New ADODB.Connection
        Nr_firma_konto.Open(string_bazy)
        dbse = (Nr_firma_konto.State)

        If dbse = "1" Then
            Nr_firma_konto_rs = New ADODB.Recordset
            Nr_firma_konto_rs.ActiveConnection = Nr_firma_konto
            With Nr_firma_konto_rs
                Nr_firma_konto_rs.Open(Sql, Nr_firma_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            End With

            txtKodKlienta.Text = ""
            txtKlientNazwa.Text = ""
            txtKlientKodPocztowy.Text = ""
            txtKlientMiasto.Text = ""
            txtKlientAdres.Text = ""
            txtKlientNIP.Text = ""
            txtKlientUwagi.Text = ""
            TabelaKlienci.Visible = True

            ' With an empty table, the grid is shown but has no rows.
            If Nr_firma_konto_rs.RecordCount > 0 Then
                While Not Nr_firma_konto_rs.EOF
                    Me.TabelaKlienci.Rows.Add(Nr_firma_konto_rs.Fields("Lp").Value, Nr_firma_konto_rs.Fields("NIP").Value, Nr_firma_konto_rs.Fields("Nazwa").Value, Nr_firma_konto_rs.Fields("Kod").Value, Nr_firma_konto_rs.Fields("Miasto").Value, Nr_firma_konto_rs.Fields("Adres").Value, Nr_firma_konto_rs.Fields("Uwagi").Value)

                    Nr_firma_konto_rs.MoveNext()
                End While
            End If
            Nr_firma_konto_rs.Close()
        End If
        Nr_firma_konto.Close()

    End Sub
    ''' <summary>
    ''' Confirms the client step. A save is offered only while the client frame is visible, the
    ''' product frame is hidden and a name has been entered.
    ''' </summary>
    Private Sub Klawisz_Klient_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Klient_Zapisz.Click

        If frmKlient.Visible = True And frmProdukt.Visible = False And Len(txtKlientNazwa.Text) > 0 Then

            ' When every box equals its old* counterpart, nothing changed and the database is not
            ' touched. The form still moves on to products below.
            If oldKodKlienta = txtKodKlienta.Text And _
            oldKlientNazwa = txtKlientNazwa.Text And _
            oldKlientNIP = txtKlientNIP.Text And _
            oldKlientKodPocztowy = txtKlientKodPocztowy.Text And _
            oldKlientMiasto = txtKlientMiasto.Text And _
            oldKlientAdres = txtKlientAdres.Text And _
            oldKlientUwagi = txtKlientUwagi.Text Then
            Else

                Dim Tekst1 As Integer
                Tekst1 = "0"
                ' MsgBox returns 6 for Yes. Any other answer skips the save but still advances the
                ' form.
                Tekst1 = MsgBox("Czy chcesz zapisać dane klienta lub dokonane zmiany?", vbYesNo, "Zalvanix")
                If Tekst1 = "6" Then
                    ' The NIP box is normalised before it is stored, so the saved NIP and the box
                    ' show the same value.
                    txtKlientNIP.Text = Przekszatalcanie_w_liczbe(txtKlientNIP.Text)

                    Dim Nr_Funkcje_konto As ADODB.Connection
                    Dim dbse As Integer
                    Dim Nr_Funkcje_rs As ADODB.Recordset
                    Dim Nr_Funkcje_rs2 As ADODB.Recordset
                    Dim Sql As String

                    Nr_Funkcje_konto = New ADODB.Connection
                    Nr_Funkcje_konto = New ADODB.Connection
                    Nr_Funkcje_konto.Open(string_bazy)
                    dbse = (Nr_Funkcje_konto.State)

                    If dbse = 1 Then
                        Sql = "SELECT * FROM klienci ORDER BY Lp"
                        ' An empty client code means a new client, so a row is appended. Otherwise
                        ' the row whose Lp equals the code is updated.
                        If Len(txtKodKlienta.Text) = 0 Then
                            Sql = "SELECT * FROM klienci ORDER BY Lp"
                            Nr_Funkcje_rs = New ADODB.Recordset
                            Nr_Funkcje_rs.ActiveConnection = Nr_Funkcje_konto
                            With Nr_Funkcje_rs
                                Nr_Funkcje_rs.Open(Sql, Nr_Funkcje_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                            End With
                            With Nr_Funkcje_rs
                                Nr_Funkcje_rs.AddNew()
                                Nr_Funkcje_rs.Fields("Nazwa").Value = txtKlientNazwa.Text
                                Nr_Funkcje_rs.Fields("Kod").Value = txtKlientKodPocztowy.Text
                                Nr_Funkcje_rs.Fields("Miasto").Value = txtKlientMiasto.Text
                                Nr_Funkcje_rs.Fields("Adres").Value = txtKlientAdres.Text
                                Nr_Funkcje_rs.Fields("NIP").Value = txtKlientNIP.Text
                                Nr_Funkcje_rs.Fields("Uwagi").Value = txtKlientUwagi.Text
                                Nr_Funkcje_rs.Update()
                                ' Lp is read back after Update and becomes the client code. A
                                ' second save in the same step then updates this row instead of
                                ' adding another one.
                                txtKodKlienta.Text = Nr_Funkcje_rs.Fields("Lp").Value
                            End With
                            Nr_Funkcje_rs.Close()

                        Else
                            ' LIKE without wildcards matches the code exactly. The edits go to the
                            ' first matching row.
                            Sql = "SELECT * FROM klienci WHERE [Lp] LIKE '" & Replace(txtKodKlienta.Text, "'", "''") & "' ORDER BY Lp"
                            Nr_Funkcje_rs2 = New ADODB.Recordset
                            Nr_Funkcje_rs2.ActiveConnection = Nr_Funkcje_konto
                            With Nr_Funkcje_rs2
                                Nr_Funkcje_rs2.Open(Sql, Nr_Funkcje_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                            End With
                            With Nr_Funkcje_rs2
                                Nr_Funkcje_rs2.Fields("Nazwa").Value = txtKlientNazwa.Text
                                Nr_Funkcje_rs2.Fields("Kod").Value = txtKlientKodPocztowy.Text
                                Nr_Funkcje_rs2.Fields("Miasto").Value = txtKlientMiasto.Text
                                Nr_Funkcje_rs2.Fields("Adres").Value = txtKlientAdres.Text
                                Nr_Funkcje_rs2.Fields("NIP").Value = txtKlientNIP.Text
                                Nr_Funkcje_rs2.Fields("Uwagi").Value = txtKlientUwagi.Text
                                Nr_Funkcje_rs2.Update()
                            End With
                            Nr_Funkcje_rs2.Close()
                        End If
                    End If
                    Nr_Funkcje_konto.Close()
                End If
            End If
            ' The product panel opens at a fixed spot, and the client frame is locked so the
            ' chosen client cannot change while products are added.
            frmProdukt.Visible = True
            frmProdukt.Location = New Drawing.Point(3, 106)
            frmKlient.Enabled = False
            TabelaKlienci.Visible = False
        End If
        ' The old* values are cleared on every click, whether or not a save happened. After this,
        ' a later comparison with non-empty boxes counts as a change, and the save prompt appears
        ' again.
        oldKodKlienta = ""
        oldKlientNazwa = ""
        oldKlientNIP = ""
        oldKlientKodPocztowy = ""
        oldKlientMiasto = ""
        oldKlientAdres = ""
        oldKlientUwagi = ""

    End Sub
    ''' <summary>
    ''' Product search by name only, matched anywhere in Nazwa. Errors are skipped statement by
    ''' statement, as in the client search.
    ''' </summary>
    Private Sub Klawisz_Produkt_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Produkt_Szukaj.Click
        On Error Resume Next
        TabelaProdukty.Rows.Clear()
        Dim Tekst1 As String = "nie"
        Dim dbse As Integer
        Dim Nr_produkty_konto As ADODB.Connection
        Dim Nr_produkty_rs As ADODB.Recordset
        Dim Sql As String = ""


        txtKodProduktu.Text = ""
        Sql = "SELECT * FROM produkty WHERE [Nazwa] LIKE '%" & Replace(txtProduktSzukaj.Text, "'", "''") & "%' ORDER BY Lp"


        Nr_produkty_konto = New ADODB.Connection
        Nr_produkty_konto = New ADODB.Connection
        Nr_produkty_konto.Open(string_bazy)
        dbse = (Nr_produkty_konto.State)

        If dbse = "1" Then
            Nr_produkty_rs = New ADODB.Recordset
            Nr_produkty_rs.ActiveConnection = Nr_produkty_konto
            With Nr_produkty_rs
                Nr_produkty_rs.Open(Sql, Nr_produkty_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            End With

            If Nr_produkty_rs.State <> 1 Then
            ElseIf Nr_produkty_rs.RecordCount = "0" Then
                ' A search that matched nothing triggers the full product list after the
                ' connection is closed. Unlike the client fallback, the search text is kept.
                Tekst1 = "tak"
            Else
                txtKodProduktu.Text = ""
                txtProduktNazwa.Text = ""
                txtProduktJm.Text = ""
                txtProduktNetto.Text = ""
                txtProduktVAT.Text = ""
                txtProduktBrutto.Text = ""
                txtProduktZapas.Text = ""
                TabelaProdukty.Visible = True
                While Not Nr_produkty_rs.EOF
                    ' The order must match the columns of TabelaProdukty: Lp, Nazwa, Jm, Netto,
                    ' VAT, Brutto, Zapas.
                    Me.TabelaProdukty.Rows.Add(Nr_produkty_rs.Fields("Lp").Value, Nr_produkty_rs.Fields("Nazwa").Value, Nr_produkty_rs.Fields("Jm").Value, Nr_produkty_rs.Fields("Netto").Value, Nr_produkty_rs.Fields("VAT").Value, Nr_produkty_rs.Fields("Brutto").Value, Nr_produkty_rs.Fields("Zapas").Value)
                    Nr_produkty_rs.MoveNext()
                End While
            End If
            Nr_produkty_rs.Close()
        End If
        Nr_produkty_konto.Close()
        If Tekst1 = "tak" Then
            Pokaz_wszystkie_produkty()
        End If

    End Sub
    ''' <summary>
    ''' Lists every product and clears the product detail boxes. It has its own On Error Resume
    ''' Next, so a failed open or read leaves the grid empty or partial.
    ''' </summary>
    Private Sub Pokaz_wszystkie_produkty()
        On Error Resume Next

        Dim dbse As Integer
        Dim Nr_produkty_konto As ADODB.Connection
        Dim Nr_produkty_rs As ADODB.Recordset
        Dim Sql As String = ""

        Sql = "SELECT * FROM produkty ORDER BY Lp"

        Nr_produkty_konto = New ADODB.Connection
        Nr_produkty_konto = New ADODB.Connection
        Nr_produkty_konto.Open(string_bazy)
        dbse = (Nr_produkty_konto.State)

        If dbse = "1" Then
            Nr_produkty_rs = New ADODB.Recordset
            Nr_produkty_rs.ActiveConnection = Nr_produkty_konto
            With Nr_produkty_rs
                Nr_produkty_rs.Open(Sql, Nr_produkty_konto, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            End With

            txtKodProduktu.Text = ""
            txtProduktNazwa.Text = ""
            txtProduktJm.Text = ""
            txtProduktNetto.Text = ""
            txtProduktVAT.Text = ""
            txtProduktBrutto.Text = ""
            txtProduktZapas.Text = ""
            TabelaProdukty.Visible = True

            ' Rows are read only from an open recordset that has records. Otherwise the grid is
            ' shown empty.
            If Nr_produkty_rs.State = 1 AndAlso Nr_produkty_rs.RecordCount > 0 Then
                While Not Nr_produkty_rs.EOF
                    Me.TabelaProdukty.Rows.Add(Nr_produkty_rs.Fields("Lp").Value, Nr_produkty_rs.Fields("Nazwa").Value, Nr_produkty_rs.Fields("Jm").Value, Nr_produkty_rs.Fields("Netto").Value, Nr_produkty_rs.Fields("VAT").Value, Nr_produkty_rs.Fields("Brutto").Value, Nr_produkty_rs.Fields("Zapas").Value)
                    Nr_produkty_rs.MoveNext()
                End While
            End If
            Nr_produkty_rs.Close()
        End If
        Nr_produkty_konto.Close()

    End Sub

End Class
End Namespace
