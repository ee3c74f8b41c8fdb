' Sets up the invoicing form and keeps its edit boxes in step with three grids. On load it fills
' the two combo boxes and places all three grids at the same position and height. It also probes
' the four database tables and creates any that cannot be opened. Clicking a grid row turns its
' selection yellow and copies that row's cells into text boxes. The customer grid also copies
' those values into the old* fields, and the invoice grid fills the product boxes. Every handler
' runs under On Error Resume Next, so a failing statement is skipped and execution continues with
' the next one.
Namespace Hotel
Partial Public Class Faktury
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads. It prepares the controls, then opens one connection, probes
    ''' each table in turn, creates any that are missing, and closes the connection.
    ''' </summary>
    Private Sub Faktury_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The table probes depend on this. Opening a recordset on a missing table raises an error,
        ' which is skipped here, so the recordset stays closed instead of the handler aborting.
        On Error Resume Next
        cboFunkcje.Items.Add("")
        cboFunkcje.Items.Add("Dane sprzedawcy")
        cboFunkcje.Items.Add("Faktury")
        cboSposobZaplaty.Items.Add("przelew")
        cboSposobZaplaty.Items.Add("gotówka")
        ' The string "0" is converted to the integer 0, which selects "przelew", the first payment
        ' method added.
        cboSposobZaplaty.SelectedIndex = "0"
        TabelaKlienci.Height = "650"
        ' All three grids get the same location and a height of 650, so they occupy one area of
        ' the form.
        TabelaKlienci.Location = New System.Drawing.Point(3, 106)
        ' A white background with black text makes the selected row look unselected. The grid's
        ' click handler switches the colour to yellow.
        TabelaKlienci.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        TabelaKlienci.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        TabelaProdukty.Height = "650"
        TabelaProdukty.Location = New System.Drawing.Point(3, 106)
        TabelaProdukty.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        TabelaProdukty.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        TabelaFaktury.Height = "650"
        TabelaFaktury.Location = New System.Drawing.Point(3, 106)
        TabelaFaktury.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        TabelaFaktury.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Dim conn As ADODB.Connection
        conn = New ADODB.Connection
        conn = New ADODB.ConnectionClass
        Dim rs_klienci As ADODB.Recordset
        Dim rs_produkty As ADODB.Recordset
        Dim rs_faktury As ADODB.Recordset
        Dim rs_faktinfo As ADODB.Recordset
        ' If this Open fails, the error is skipped and State stays closed, so the Else branch
        ' below runs.
        conn.Open(string_bazy)
        Dim mystate As Integer
        mystate = conn.State
        If mystate = ADODB.ObjectStateEnum.adStateOpen Then
            Dim sSQL_klienci As String
            sSQL_klienci = "SELECT * FROM klienci"
            rs_klienci = New ADODB.Recordset
            rs_klienci.ActiveConnection = conn
            ' When table klienci does not exist, this Open errors and is skipped, leaving the
            ' recordset in adStateClosed.
            rs_klienci.Open(sSQL_klienci, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' State must be read before Close. After Close it is closed in every case and can no
            ' longer tell whether the query succeeded.
            mystate = rs_klienci.State
            rs_klienci.Close()
            If mystate = ADODB.ObjectStateEnum.adStateClosed Then
                Dim sSQL_new_klienci As Object
                ' Lp is numbered by the database. Every other column is a nullable NVarChar, so
                ' codes, names and notes are all stored as text.
                sSQL_new_klienci = "CREATE TABLE klienci (Lp int IDENTITY," & _
                                   "NIP NVarChar(15) NULL," & _
                                   "Nazwa NVarChar(80) NULL," & _
                                   "Kod NVarChar(6) NULL," & _
                                   "Miasto NVarChar(40) NULL," & _
                                   "Adres NVarChar(60) NULL," & _
                                   "Uwagi NVarChar(80) NULL)"
                conn.Execute(sSQL_new_klienci)
            End If
            Dim sSQL_produkty As String
            sSQL_produkty = "SELECT * FROM produkty"
            rs_produkty = New ADODB.Recordset
            rs_produkty.ActiveConnection = conn
            rs_produkty.Open(sSQL_produkty, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            mystate = rs_produkty.State
            rs_produkty.Close()
            If mystate = ADODB.ObjectStateEnum.adStateClosed Then
                Dim sSQL_new_produkty As Object
                ' Prices, VAT rate and stock are text columns, not numbers. VAT allows two
                ' characters, for example "23".
                sSQL_new_produkty = "CREATE TABLE produkty (Lp int IDENTITY," & _
                                    "Nazwa NVarChar(70) NULL," & _
                                    "Jm NVarChar(6) NULL," & _
                                    "Netto NVarChar(10) NULL," & _
                                    "VAT NVarChar(2) NULL," & _
                                    "Brutto NVarChar(10) NULL," & _
                                    "Zapas NVarChar(10) NULL)"

                ' The same open, read-state, close, create sequence is repeated for each of the
                ' four tables.
                conn.Execute(sSQL_new_produkty)
            End If
            Dim sSQL_faktury As String
            sSQL_faktury = "SELECT * FROM faktury"
            rs_faktury = New ADODB.Recordset
            rs_faktury.ActiveConnection = conn
            rs_faktury.Open(sSQL_faktury, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            mystate = rs_faktury.State
            rs_faktury.Close()
            If mystate = ADODB.ObjectStateEnum.adStateClosed Then
                Dim sSQL_new_faktury As Object
                ' Each row combines the invoice number and date, a copy of the customer's details,
                ' payment terms and one product line with its amounts. There is no discount
                ' column.
                sSQL_new_faktury = "CREATE TABLE faktury (Lp int IDENTITY," & _
                                   "Numer NVarChar(12) NULL," & _
                                   "Data NVarChar(10) NULL," & _
                                   "NIP NVarChar(13) NULL," & _
                                   "KodKlienta NVarChar(10) NULL," & _
                                   "Klient NVarChar(80) NULL," & _
                                   "Kod NVarChar(10) NULL," & _
                                   "Miasto NVarChar(50) NULL," & _
                                   "Adres NVarChar(80) NULL," & _
                                   "Platnosc NVarChar(20) NULL," & _
                                   "PlatnoscDni NVarChar(5) NULL," & _
                                   "PlatnoscTermin NVarChar(10) NULL," & _
                                   "Wplata NVarChar(20) NULL," & _
                                   "Zaliczka NVarChar(20) NULL," & _
                                   "KodProduktu NVarChar(6) NULL," & _
                                   "Produkt NVarChar(70) NULL," & _
                                   "Jm NVarChar(6) NULL," & _
                                   "Ilosc NVarChar(10) NULL," & _
                                   "Cena NVarChar(20) NULL," & _
                                   "Netto NVarChar(20) NULL," & _
                                   "VAT NVarChar(3) NULL," & _
                                   "VATkwota NVarChar(20) NULL," & _
                                   "Brutto NVarChar(20) NULL," & _
                                   "Wystawiajacy NVarChar(50) NULL)"
                conn.Execute(sSQL_new_faktury)
            End If
            Dim sSQL_faktinfo As String
            sSQL_faktinfo = "SELECT * FROM faktinfo"
            rs_faktinfo = New ADODB.Recordset
            rs_faktinfo.ActiveConnection = conn
            rs_faktinfo.Open(sSQL_faktinfo, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            mystate = rs_faktinfo.State
            rs_faktinfo.Close()
            If mystate = ADODB.ObjectStateEnum.adStateClosed Then
                Dim sSQL_new_faktinfo As Object
                ' This table holds the seller's details, including bank name, account number and
                ' issuer name.
                sSQL_new_faktinfo = "CREATE TABLE faktinfo (Lp int IDENTITY," & _
                                    "NazwaDok NVarChar(30) NULL," & _
                                    "NazwaSpr1 NVarChar(60) NULL," & _
                                    "NazwaSpr2 NVarChar(60) NULL," & _
                                    "AdresSpr NVarChar(60) NULL," & _
                                    "KodMiastoSpr NVarChar(60) NULL," & _
                                    "NIPSpr NVarChar(13) NULL," & _
                                    "NazwaBankuSpr NVarChar(60) NULL," & _
                                    "NumerKontaSpr NVarChar(30) NULL," & _
                                    "WystawcaSpr NVarChar(50) NULL)"
                conn.Execute(sSQL_new_faktinfo)
            End If
        Else
            ' After the message, End terminates the whole application, so the form never appears
            ' without a database.
            MsgBox("Brak dostępu do bazy danych", MsgBoxStyle.Critical, "Zalvanix")
            conn.Close()
            conn = Nothing
            End
        End If
        ' The connection is used only for this setup. Nothing here keeps it open for the click
        ' handlers.
        conn.Close()
        conn = Nothing
    End Sub

    ''' <summary>
    ''' Copies the clicked customer row into the customer boxes and records what was loaded.
    ''' </summary>
    Private Sub TabelaKlienci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaKlienci.Click
        On Error Resume Next
        TabelaKlienci.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
        TabelaKlienci.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        ' If CurrentRow is Nothing, the assignment throws and is skipped. A DBNull cell gives an
        ' empty text. A skipped text box keeps its previous value.
        txtKodKlienta.Text = TabelaKlienci.CurrentRow.Cells("Lp").Value
        txtKlientNazwa.Text = Convert.ToString(TabelaKlienci.CurrentRow.Cells("Nazwa").Value)
        txtKlientNIP.Text = Convert.ToString(TabelaKlienci.CurrentRow.Cells("NIP").Value)
        txtKlientKodPocztowy.Text = Convert.ToString(TabelaKlienci.CurrentRow.Cells("Kod").Value)
        txtKlientMiasto.Text = Convert.ToString(TabelaKlienci.CurrentRow.Cells("Miasto").Value)
        txtKlientAdres.Text = Convert.ToString(TabelaKlienci.CurrentRow.Cells("Adres").Value)
        txtKlientUwagi.Text = Convert.ToString(TabelaKlienci.CurrentRow.Cells("Uwagi").Value)
        ' The old* fields are set from the boxes, not the cells. They therefore hold exactly what
        ' is displayed, including any value a skipped line left in place.
        oldKodKlienta = txtKodKlienta.Text
        oldKlientNazwa = txtKlientNazwa.Text
        oldKlientNIP = txtKlientNIP.Text
        oldKlientKodPocztowy = txtKlientKodPocztowy.Text
        oldKlientMiasto = txtKlientMiasto.Text
        oldKlientAdres = txtKlientAdres.Text
        oldKlientUwagi = txtKlientUwagi.Text
    End Sub

    ''' <summary>
    ''' Product grid columns carry the suffix 1, so the names differ from the invoice grid's suffix
    ''' 2.
    ''' </summary>
    Private Sub TabelaProdukty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaProdukty.Click
        On Error Resume Next
        TabelaProdukty.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
        TabelaProdukty.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        ' Lp1 is assigned without Convert.ToString. A DBNull cell makes the conversion throw, the
        ' line is skipped, and the code box keeps its earlier text.
        txtKodProduktu.Text = TabelaProdukty.CurrentRow.Cells("Lp1").Value
        txtProduktNazwa.Text = Convert.ToString(TabelaProdukty.CurrentRow.Cells("Nazwa1").Value)
        txtProduktJm.Text = Convert.ToString(TabelaProdukty.CurrentRow.Cells("Jm1").Value)
        txtProduktNetto.Text = Convert.ToString(TabelaProdukty.CurrentRow.Cells("Netto1").Value)
        txtProduktVAT.Text = Convert.ToString(TabelaProdukty.CurrentRow.Cells("VAT1").Value)
        txtProduktBrutto.Text = Convert.ToString(TabelaProdukty.CurrentRow.Cells("Brutto1").Value)
        txtProduktZapas.Text = Convert.ToString(TabelaProdukty.CurrentRow.Cells("Zapas1").Value)
    End Sub

    ''' <summary>
    ''' Loads one invoice line into the product edit boxes, so these boxes show whichever grid was
    ''' clicked last.
    ''' </summary>
    Private Sub TabelaFaktury_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaFaktury.Click
        On Error Resume Next
        TabelaFaktury.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
        TabelaFaktury.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        ' KodFaktury comes first. If CurrentRow is Nothing, this and every following line fail and
        ' are skipped, leaving the boxes untouched.
        KodFaktury = TabelaFaktury.CurrentRow.Cells("Lp2").Value
        ' These cells are assigned directly, so a DBNull in any of them throws, is skipped, and
        ' leaves that box showing its previous product.
        txtProduktNazwa.Text = TabelaFaktury.CurrentRow.Cells("Nazwa2").Value
        txtProduktJm.Text = TabelaFaktury.CurrentRow.Cells("Jm2").Value
        txtProduktIlosc.Text = TabelaFaktury.CurrentRow.Cells("Ilosc2").Value
        ' The discount is forced to "0" because an invoice row stores no discount to restore.
        txtProduktUpust.Text = "0"
        ' The invoice line's unit price (Cena2) goes into the net-price box, which for products
        ' holds the stored Netto value.
        txtProduktNetto.Text = TabelaFaktury.CurrentRow.Cells("Cena2").Value
        txtProduktVAT.Text = TabelaFaktury.CurrentRow.Cells("VATs2").Value
        ' The gross box is emptied rather than filled, because no gross cell is read from the
        ' invoice grid.
        txtProduktBrutto.Text = ""
        txtKodProduktu.Text = TabelaFaktury.CurrentRow.Cells("KodProduktu2").Value
    End Sub

End Class
End Namespace
