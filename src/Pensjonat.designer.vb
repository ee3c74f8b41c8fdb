Namespace Hotel
Partial Class Pensjonat
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.R_kod = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.R_gs = New System.Windows.Forms.TextBox()
        Me.R_linia = New System.Windows.Forms.TextBox()
        Me.R_adres_LO = New System.Windows.Forms.TextBox()
        Me.R_dni = New System.Windows.Forms.TextBox()
        Me.R_adres_HI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.R_adres_HHI = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.R_data = New System.Windows.Forms.TextBox()
        Me.R_lp_gosc = New System.Windows.Forms.TextBox()
        Me.cboDaty_pobytu = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.R_dokument = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Klawisz_nastepna_rezerwacja = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Ramka_gosc = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Napis_od_dnia = New System.Windows.Forms.Label()
        Me.R_pokoj = New System.Windows.Forms.TextBox()
        Me.R_numer = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.R_telefon = New System.Windows.Forms.TextBox()
        Me.R_nip = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.R_firma = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.R_adres = New System.Windows.Forms.TextBox()
        Me.R_miasto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.R_nazwisko = New System.Windows.Forms.TextBox()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Klawisz_rezerwacje_usun = New System.Windows.Forms.Button()
        Me.Klawisz_wpisz_PIN = New System.Windows.Forms.Button()
        Me.Rezerwacja_od_dnia = New System.Windows.Forms.DateTimePicker()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Klawisz_sprawdz_IP = New System.Windows.Forms.Button()
        Me.Klawisz_rezerwacje_zapisz = New System.Windows.Forms.Button()
        Me.IPport = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ukryta_Ramka = New System.Windows.Forms.GroupBox()
        Me.Tabela_Depozytory = New System.Windows.Forms.DataGridView()
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPadres = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Klawisz_usun_PIN = New System.Windows.Forms.Button()
        Me.ramka_piny = New System.Windows.Forms.GroupBox()
        Me.Klawisz_usun_PIN_wszystkie = New System.Windows.Forms.Button()
        Me.Klawisz_sprawdz_PIN = New System.Windows.Forms.Button()
        Me.Tabela_Piny = New System.Windows.Forms.DataGridView()
        Me.Pin_lp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pin_data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pin_skrytka = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pin_pin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pin_ktora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pin_AdresBR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pin_PortBR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ramka_karty = New System.Windows.Forms.GroupBox()
        Me.Klawisz_sprawdz_karte = New System.Windows.Forms.Button()
        Me.Klawisz_wpisz_karte = New System.Windows.Forms.Button()
        Me.Klawisz_usun_karte = New System.Windows.Forms.Button()
        Me.Tabela_Karty = New System.Windows.Forms.DataGridView()
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumKarty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Skrytka_numer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Wolne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ramka_rezerwacje = New System.Windows.Forms.GroupBox()
        Me.Tabela_rezerwacje = New System.Windows.Forms.DataGridView()
        Me.cboDoba = New System.Windows.Forms.ComboBox()
        Me.txtKod = New System.Windows.Forms.TextBox()
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Czas_tasmy = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.txtNumKarty = New System.Windows.Forms.TextBox()
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.Timer_wpisanie_rezerwacji = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.col_Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_D_tyg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Mieszkanie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.xx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ramka_gosc.SuspendLayout()
        Me.Ukryta_Ramka.SuspendLayout()
        CType(Me.Tabela_Depozytory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ramka_piny.SuspendLayout()
        CType(Me.Tabela_Piny, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ramka_karty.SuspendLayout()
        CType(Me.Tabela_Karty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ramka_rezerwacje.SuspendLayout()
        CType(Me.Tabela_rezerwacje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(161, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 309
        Me.Label1.Text = "e-mail"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(196, 161)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(215, 20)
        Me.TextBox1.TabIndex = 308
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_kod
        '
        Me.R_kod.Location = New System.Drawing.Point(64, 119)
        Me.R_kod.Name = "R_kod"
        Me.R_kod.Size = New System.Drawing.Size(94, 20)
        Me.R_kod.TabIndex = 274
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 277
        Me.Label4.Text = "kod  miasto"
        '
        'R_gs
        '
        Me.R_gs.Location = New System.Drawing.Point(295, 32)
        Me.R_gs.Name = "R_gs"
        Me.R_gs.ReadOnly = True
        Me.R_gs.Size = New System.Drawing.Size(65, 20)
        Me.R_gs.TabIndex = 307
        Me.R_gs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_gs.Visible = False
        '
        'R_linia
        '
        Me.R_linia.Location = New System.Drawing.Point(242, 32)
        Me.R_linia.Name = "R_linia"
        Me.R_linia.ReadOnly = True
        Me.R_linia.Size = New System.Drawing.Size(51, 20)
        Me.R_linia.TabIndex = 306
        Me.R_linia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_linia.Visible = False
        '
        'R_adres_LO
        '
        Me.R_adres_LO.Location = New System.Drawing.Point(362, 31)
        Me.R_adres_LO.Name = "R_adres_LO"
        Me.R_adres_LO.Size = New System.Drawing.Size(49, 20)
        Me.R_adres_LO.TabIndex = 305
        Me.R_adres_LO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_adres_LO.Visible = False
        '
        'R_dni
        '
        Me.R_dni.BackColor = System.Drawing.SystemColors.Info
        Me.R_dni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_dni.Location = New System.Drawing.Point(206, 10)
        Me.R_dni.Name = "R_dni"
        Me.R_dni.Size = New System.Drawing.Size(34, 20)
        Me.R_dni.TabIndex = 40
        Me.R_dni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_adres_HI
        '
        Me.R_adres_HI.Location = New System.Drawing.Point(362, 17)
        Me.R_adres_HI.Name = "R_adres_HI"
        Me.R_adres_HI.Size = New System.Drawing.Size(49, 20)
        Me.R_adres_HI.TabIndex = 304
        Me.R_adres_HI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_adres_HI.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(179, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 271
        Me.Label3.Text = "dni"
        '
        'R_adres_HHI
        '
        Me.R_adres_HHI.Location = New System.Drawing.Point(362, 7)
        Me.R_adres_HHI.Name = "R_adres_HHI"
        Me.R_adres_HHI.Size = New System.Drawing.Size(49, 20)
        Me.R_adres_HHI.TabIndex = 303
        Me.R_adres_HHI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_adres_HHI.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(300, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 283
        Me.Label9.Text = "NIP"
        '
        'R_data
        '
        Me.R_data.Location = New System.Drawing.Point(64, 9)
        Me.R_data.Name = "R_data"
        Me.R_data.ReadOnly = True
        Me.R_data.Size = New System.Drawing.Size(105, 20)
        Me.R_data.TabIndex = 302
        Me.R_data.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_lp_gosc
        '
        Me.R_lp_gosc.Location = New System.Drawing.Point(193, 32)
        Me.R_lp_gosc.Name = "R_lp_gosc"
        Me.R_lp_gosc.ReadOnly = True
        Me.R_lp_gosc.Size = New System.Drawing.Size(47, 20)
        Me.R_lp_gosc.TabIndex = 301
        Me.R_lp_gosc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_lp_gosc.Visible = False
        '
        'cboDaty_pobytu
        '
        Me.cboDaty_pobytu.FormattingEnabled = True
        Me.cboDaty_pobytu.Location = New System.Drawing.Point(4, 146)
        Me.cboDaty_pobytu.Name = "cboDaty_pobytu"
        Me.cboDaty_pobytu.Size = New System.Drawing.Size(105, 21)
        Me.cboDaty_pobytu.TabIndex = 311
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 299
        Me.Label2.Text = "dokument"
        '
        'R_dokument
        '
        Me.R_dokument.Location = New System.Drawing.Point(64, 76)
        Me.R_dokument.Name = "R_dokument"
        Me.R_dokument.Size = New System.Drawing.Size(347, 20)
        Me.R_dokument.TabIndex = 298
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(4, 239)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(105, 31)
        Me.Button4.TabIndex = 296
        Me.Button4.Text = "Usuń PIN"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Klawisz_nastepna_rezerwacja
        '
        Me.Klawisz_nastepna_rezerwacja.Location = New System.Drawing.Point(115, 9)
        Me.Klawisz_nastepna_rezerwacja.Name = "Klawisz_nastepna_rezerwacja"
        Me.Klawisz_nastepna_rezerwacja.Size = New System.Drawing.Size(140, 30)
        Me.Klawisz_nastepna_rezerwacja.TabIndex = 301
        Me.Klawisz_nastepna_rezerwacja.Text = "Następna rezerwacja"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(4, 205)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(105, 31)
        Me.Button3.TabIndex = 291
        Me.Button3.Text = "Sprawdź PIN"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Ramka_gosc
        '
        Me.Ramka_gosc.Controls.Add(Me.Label1)
        Me.Ramka_gosc.Controls.Add(Me.TextBox1)
        Me.Ramka_gosc.Controls.Add(Me.R_kod)
        Me.Ramka_gosc.Controls.Add(Me.Label4)
        Me.Ramka_gosc.Controls.Add(Me.R_gs)
        Me.Ramka_gosc.Controls.Add(Me.R_linia)
        Me.Ramka_gosc.Controls.Add(Me.R_adres_LO)
        Me.Ramka_gosc.Controls.Add(Me.R_dni)
        Me.Ramka_gosc.Controls.Add(Me.R_adres_HI)
        Me.Ramka_gosc.Controls.Add(Me.Label3)
        Me.Ramka_gosc.Controls.Add(Me.R_adres_HHI)
        Me.Ramka_gosc.Controls.Add(Me.Label9)
        Me.Ramka_gosc.Controls.Add(Me.R_data)
        Me.Ramka_gosc.Controls.Add(Me.R_lp_gosc)
        Me.Ramka_gosc.Controls.Add(Me.Label2)
        Me.Ramka_gosc.Controls.Add(Me.R_dokument)
        Me.Ramka_gosc.Controls.Add(Me.Label13)
        Me.Ramka_gosc.Controls.Add(Me.Label12)
        Me.Ramka_gosc.Controls.Add(Me.Napis_od_dnia)
        Me.Ramka_gosc.Controls.Add(Me.R_pokoj)
        Me.Ramka_gosc.Controls.Add(Me.R_numer)
        Me.Ramka_gosc.Controls.Add(Me.Label10)
        Me.Ramka_gosc.Controls.Add(Me.R_telefon)
        Me.Ramka_gosc.Controls.Add(Me.R_nip)
        Me.Ramka_gosc.Controls.Add(Me.Label8)
        Me.Ramka_gosc.Controls.Add(Me.R_firma)
        Me.Ramka_gosc.Controls.Add(Me.Label5)
        Me.Ramka_gosc.Controls.Add(Me.R_adres)
        Me.Ramka_gosc.Controls.Add(Me.R_miasto)
        Me.Ramka_gosc.Controls.Add(Me.Label6)
        Me.Ramka_gosc.Controls.Add(Me.R_nazwisko)
        Me.Ramka_gosc.Location = New System.Drawing.Point(6, 391)
        Me.Ramka_gosc.Name = "Ramka_gosc"
        Me.Ramka_gosc.Size = New System.Drawing.Size(601, 195)
        Me.Ramka_gosc.TabIndex = 273
        Me.Ramka_gosc.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(252, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 290
        Me.Label13.Text = "skrytka"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 15)
        Me.Label12.TabIndex = 289
        Me.Label12.Text = "PIN"
        '
        'Napis_od_dnia
        '
        Me.Napis_od_dnia.AutoSize = True
        Me.Napis_od_dnia.Location = New System.Drawing.Point(4, 14)
        Me.Napis_od_dnia.Name = "Napis_od_dnia"
        Me.Napis_od_dnia.Size = New System.Drawing.Size(42, 13)
        Me.Napis_od_dnia.TabIndex = 266
        Me.Napis_od_dnia.Text = "od dnia"
        '
        'R_pokoj
        '
        Me.R_pokoj.Location = New System.Drawing.Point(295, 10)
        Me.R_pokoj.Name = "R_pokoj"
        Me.R_pokoj.ReadOnly = True
        Me.R_pokoj.Size = New System.Drawing.Size(64, 20)
        Me.R_pokoj.TabIndex = 288
        Me.R_pokoj.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_numer
        '
        Me.R_numer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.R_numer.Location = New System.Drawing.Point(64, 31)
        Me.R_numer.Name = "R_numer"
        Me.R_numer.ReadOnly = True
        Me.R_numer.Size = New System.Drawing.Size(105, 21)
        Me.R_numer.TabIndex = 285
        Me.R_numer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 165)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 284
        Me.Label10.Text = "telefon"
        '
        'R_telefon
        '
        Me.R_telefon.Location = New System.Drawing.Point(64, 161)
        Me.R_telefon.Name = "R_telefon"
        Me.R_telefon.Size = New System.Drawing.Size(94, 20)
        Me.R_telefon.TabIndex = 282
        Me.R_telefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_nip
        '
        Me.R_nip.Location = New System.Drawing.Point(327, 98)
        Me.R_nip.Name = "R_nip"
        Me.R_nip.Size = New System.Drawing.Size(84, 20)
        Me.R_nip.TabIndex = 281
        Me.R_nip.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 280
        Me.Label8.Text = "firma"
        '
        'R_firma
        '
        Me.R_firma.Location = New System.Drawing.Point(64, 98)
        Me.R_firma.Name = "R_firma"
        Me.R_firma.Size = New System.Drawing.Size(234, 20)
        Me.R_firma.TabIndex = 279
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 278
        Me.Label5.Text = "adres"
        '
        'R_adres
        '
        Me.R_adres.Location = New System.Drawing.Point(64, 140)
        Me.R_adres.Name = "R_adres"
        Me.R_adres.Size = New System.Drawing.Size(347, 20)
        Me.R_adres.TabIndex = 276
        '
        'R_miasto
        '
        Me.R_miasto.Location = New System.Drawing.Point(163, 119)
        Me.R_miasto.Name = "R_miasto"
        Me.R_miasto.Size = New System.Drawing.Size(248, 20)
        Me.R_miasto.TabIndex = 275
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 272
        Me.Label6.Text = "nazwisko"
        '
        'R_nazwisko
        '
        Me.R_nazwisko.Location = New System.Drawing.Point(64, 54)
        Me.R_nazwisko.Name = "R_nazwisko"
        Me.R_nazwisko.Size = New System.Drawing.Size(347, 20)
        Me.R_nazwisko.TabIndex = 14
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(277, 9)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(140, 30)
        Me.Klawisz_Koniec.TabIndex = 313
        Me.Klawisz_Koniec.Text = "Koniec"
        '
        'Klawisz_rezerwacje_usun
        '
        Me.Klawisz_rezerwacje_usun.Location = New System.Drawing.Point(4, 111)
        Me.Klawisz_rezerwacje_usun.Name = "Klawisz_rezerwacje_usun"
        Me.Klawisz_rezerwacje_usun.Size = New System.Drawing.Size(105, 31)
        Me.Klawisz_rezerwacje_usun.TabIndex = 309
        Me.Klawisz_rezerwacje_usun.Text = "Usuń rezerwację"
        Me.Klawisz_rezerwacje_usun.UseVisualStyleBackColor = True
        '
        'Klawisz_wpisz_PIN
        '
        Me.Klawisz_wpisz_PIN.Location = New System.Drawing.Point(7, 9)
        Me.Klawisz_wpisz_PIN.Name = "Klawisz_wpisz_PIN"
        Me.Klawisz_wpisz_PIN.Size = New System.Drawing.Size(113, 30)
        Me.Klawisz_wpisz_PIN.TabIndex = 292
        Me.Klawisz_wpisz_PIN.Text = "Nowy PIN"
        '
        'Rezerwacja_od_dnia
        '
        Me.Rezerwacja_od_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Rezerwacja_od_dnia.Location = New System.Drawing.Point(8, 10)
        Me.Rezerwacja_od_dnia.Name = "Rezerwacja_od_dnia"
        Me.Rezerwacja_od_dnia.Size = New System.Drawing.Size(101, 20)
        Me.Rezerwacja_od_dnia.TabIndex = 270
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(4, 171)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(105, 31)
        Me.Button2.TabIndex = 292
        Me.Button2.Text = "Wpisz PIN"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Klawisz_sprawdz_IP
        '
        Me.Klawisz_sprawdz_IP.Location = New System.Drawing.Point(345, 80)
        Me.Klawisz_sprawdz_IP.Name = "Klawisz_sprawdz_IP"
        Me.Klawisz_sprawdz_IP.Size = New System.Drawing.Size(90, 30)
        Me.Klawisz_sprawdz_IP.TabIndex = 310
        Me.Klawisz_sprawdz_IP.Text = "Sprawdź IP"
        Me.Klawisz_sprawdz_IP.UseVisualStyleBackColor = True
        '
        'Klawisz_rezerwacje_zapisz
        '
        Me.Klawisz_rezerwacje_zapisz.Location = New System.Drawing.Point(4, 77)
        Me.Klawisz_rezerwacje_zapisz.Name = "Klawisz_rezerwacje_zapisz"
        Me.Klawisz_rezerwacje_zapisz.Size = New System.Drawing.Size(105, 31)
        Me.Klawisz_rezerwacje_zapisz.TabIndex = 68
        Me.Klawisz_rezerwacje_zapisz.Text = "Zapisz rezerwację"
        Me.Klawisz_rezerwacje_zapisz.UseVisualStyleBackColor = True
        '
        'IPport
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.IPport.DefaultCellStyle = DataGridViewCellStyle1
        Me.IPport.HeaderText = "IPport"
        Me.IPport.Name = "IPport"
        Me.IPport.ReadOnly = True
        Me.IPport.Width = 150
        '
        'Ukryta_Ramka
        '
        Me.Ukryta_Ramka.Controls.Add(Me.Klawisz_sprawdz_IP)
        Me.Ukryta_Ramka.Controls.Add(Me.Tabela_Depozytory)
        Me.Ukryta_Ramka.Location = New System.Drawing.Point(1, 610)
        Me.Ukryta_Ramka.Name = "Ukryta_Ramka"
        Me.Ukryta_Ramka.Size = New System.Drawing.Size(617, 118)
        Me.Ukryta_Ramka.TabIndex = 340
        Me.Ukryta_Ramka.TabStop = False
        Me.Ukryta_Ramka.Text = "U K R Y T A   R A M K A "
        Me.Ukryta_Ramka.Visible = False
        '
        'Tabela_Depozytory
        '
        Me.Tabela_Depozytory.AllowUserToAddRows = False
        Me.Tabela_Depozytory.AllowUserToDeleteRows = False
        Me.Tabela_Depozytory.AllowUserToResizeColumns = False
        Me.Tabela_Depozytory.AllowUserToResizeRows = False
        Me.Tabela_Depozytory.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Depozytory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Depozytory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.Tabela_Depozytory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Depozytory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nazwa, Me.Linia, Me.IPadres, Me.IPport})
        Me.Tabela_Depozytory.Location = New System.Drawing.Point(7, 17)
        Me.Tabela_Depozytory.MultiSelect = False
        Me.Tabela_Depozytory.Name = "Tabela_Depozytory"
        Me.Tabela_Depozytory.ReadOnly = True
        Me.Tabela_Depozytory.RowHeadersVisible = False
        Me.Tabela_Depozytory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Depozytory.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.Tabela_Depozytory.RowTemplate.Height = 18
        Me.Tabela_Depozytory.RowTemplate.ReadOnly = True
        Me.Tabela_Depozytory.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Depozytory.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Depozytory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Depozytory.ShowCellToolTips = False
        Me.Tabela_Depozytory.Size = New System.Drawing.Size(606, 57)
        Me.Tabela_Depozytory.TabIndex = 309
        '
        'Nazwa
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle39
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Width = 150
        '
        'Linia
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Linia.DefaultCellStyle = DataGridViewCellStyle40
        Me.Linia.HeaderText = "Linia"
        Me.Linia.Name = "Linia"
        Me.Linia.ReadOnly = True
        Me.Linia.Width = 150
        '
        'IPadres
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.IPadres.DefaultCellStyle = DataGridViewCellStyle3
        Me.IPadres.HeaderText = "IPadres"
        Me.IPadres.Name = "IPadres"
        Me.IPadres.ReadOnly = True
        Me.IPadres.Width = 150
        '
        'Klawisz_usun_PIN
        '
        Me.Klawisz_usun_PIN.Location = New System.Drawing.Point(7, 75)
        Me.Klawisz_usun_PIN.Name = "Klawisz_usun_PIN"
        Me.Klawisz_usun_PIN.Size = New System.Drawing.Size(113, 30)
        Me.Klawisz_usun_PIN.TabIndex = 296
        Me.Klawisz_usun_PIN.Text = "Usuń PIN"
        Me.Klawisz_usun_PIN.UseVisualStyleBackColor = True
        '
        'ramka_piny
        '
        Me.ramka_piny.Controls.Add(Me.Klawisz_wpisz_PIN)
        Me.ramka_piny.Controls.Add(Me.Klawisz_usun_PIN_wszystkie)
        Me.ramka_piny.Controls.Add(Me.Klawisz_usun_PIN)
        Me.ramka_piny.Controls.Add(Me.Klawisz_sprawdz_PIN)
        Me.ramka_piny.Location = New System.Drawing.Point(1084, 163)
        Me.ramka_piny.Name = "ramka_piny"
        Me.ramka_piny.Size = New System.Drawing.Size(126, 145)
        Me.ramka_piny.TabIndex = 339
        Me.ramka_piny.TabStop = False
        Me.ramka_piny.Visible = False
        '
        'Klawisz_usun_PIN_wszystkie
        '
        Me.Klawisz_usun_PIN_wszystkie.Location = New System.Drawing.Point(7, 108)
        Me.Klawisz_usun_PIN_wszystkie.Name = "Klawisz_usun_PIN_wszystkie"
        Me.Klawisz_usun_PIN_wszystkie.Size = New System.Drawing.Size(113, 30)
        Me.Klawisz_usun_PIN_wszystkie.TabIndex = 297
        Me.Klawisz_usun_PIN_wszystkie.Text = "Usuń wszystkie"
        Me.Klawisz_usun_PIN_wszystkie.UseVisualStyleBackColor = True
        '
        'Klawisz_sprawdz_PIN
        '
        Me.Klawisz_sprawdz_PIN.Location = New System.Drawing.Point(7, 42)
        Me.Klawisz_sprawdz_PIN.Name = "Klawisz_sprawdz_PIN"
        Me.Klawisz_sprawdz_PIN.Size = New System.Drawing.Size(113, 30)
        Me.Klawisz_sprawdz_PIN.TabIndex = 291
        Me.Klawisz_sprawdz_PIN.Text = "Sprawdź PIN"
        '
        'Tabela_Piny
        '
        Me.Tabela_Piny.AllowUserToAddRows = False
        Me.Tabela_Piny.AllowUserToDeleteRows = False
        Me.Tabela_Piny.AllowUserToResizeColumns = False
        Me.Tabela_Piny.AllowUserToResizeRows = False
        Me.Tabela_Piny.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Piny.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Piny.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.Tabela_Piny.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Piny.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Pin_lp, Me.Pin_data, Me.Pin_skrytka, Me.Pin_pin, Me.Pin_ktora, Me.Pin_AdresBR, Me.Pin_PortBR})
        Me.Tabela_Piny.Location = New System.Drawing.Point(1084, 314)
        Me.Tabela_Piny.MultiSelect = False
        Me.Tabela_Piny.Name = "Tabela_Piny"
        Me.Tabela_Piny.ReadOnly = True
        Me.Tabela_Piny.RowHeadersVisible = False
        Me.Tabela_Piny.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Piny.RowsDefaultCellStyle = DataGridViewCellStyle21
        Me.Tabela_Piny.RowTemplate.Height = 18
        Me.Tabela_Piny.RowTemplate.ReadOnly = True
        Me.Tabela_Piny.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Piny.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Piny.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Piny.ShowCellToolTips = False
        Me.Tabela_Piny.Size = New System.Drawing.Size(539, 401)
        Me.Tabela_Piny.TabIndex = 337
        Me.Tabela_Piny.Visible = False
        '
        'Pin_lp
        '
        Me.Pin_lp.HeaderText = "Lp"
        Me.Pin_lp.Name = "Pin_lp"
        Me.Pin_lp.ReadOnly = True
        Me.Pin_lp.Visible = False
        Me.Pin_lp.Width = 20
        '
        'Pin_data
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Pin_data.DefaultCellStyle = DataGridViewCellStyle29
        Me.Pin_data.HeaderText = "Data"
        Me.Pin_data.Name = "Pin_data"
        Me.Pin_data.ReadOnly = True
        Me.Pin_data.Width = 85
        '
        'Pin_skrytka
        '
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Pin_skrytka.DefaultCellStyle = DataGridViewCellStyle43
        Me.Pin_skrytka.HeaderText = "Skrytka"
        Me.Pin_skrytka.Name = "Pin_skrytka"
        Me.Pin_skrytka.ReadOnly = True
        Me.Pin_skrytka.Width = 50
        '
        'Pin_pin
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Pin_pin.DefaultCellStyle = DataGridViewCellStyle30
        Me.Pin_pin.HeaderText = "Pin"
        Me.Pin_pin.Name = "Pin_pin"
        Me.Pin_pin.ReadOnly = True
        Me.Pin_pin.Width = 85
        '
        'Pin_ktora
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Pin_ktora.DefaultCellStyle = DataGridViewCellStyle31
        Me.Pin_ktora.HeaderText = "Ktora"
        Me.Pin_ktora.Name = "Pin_ktora"
        Me.Pin_ktora.ReadOnly = True
        '
        'Pin_AdresBR
        '
        Me.Pin_AdresBR.HeaderText = "AdresBR"
        Me.Pin_AdresBR.Name = "Pin_AdresBR"
        Me.Pin_AdresBR.ReadOnly = True
        '
        'Pin_PortBR
        '
        Me.Pin_PortBR.HeaderText = "PortBR"
        Me.Pin_PortBR.Name = "Pin_PortBR"
        Me.Pin_PortBR.ReadOnly = True
        '
        'ramka_karty
        '
        Me.ramka_karty.Controls.Add(Me.Klawisz_sprawdz_karte)
        Me.ramka_karty.Controls.Add(Me.Klawisz_wpisz_karte)
        Me.ramka_karty.Controls.Add(Me.Klawisz_usun_karte)
        Me.ramka_karty.Controls.Add(Me.Tabela_Karty)
        Me.ramka_karty.Location = New System.Drawing.Point(1084, 6)
        Me.ramka_karty.Name = "ramka_karty"
        Me.ramka_karty.Size = New System.Drawing.Size(194, 151)
        Me.ramka_karty.TabIndex = 338
        Me.ramka_karty.TabStop = False
        Me.ramka_karty.Visible = False
        '
        'Klawisz_sprawdz_karte
        '
        Me.Klawisz_sprawdz_karte.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_sprawdz_karte.Location = New System.Drawing.Point(66, 7)
        Me.Klawisz_sprawdz_karte.Name = "Klawisz_sprawdz_karte"
        Me.Klawisz_sprawdz_karte.Size = New System.Drawing.Size(60, 30)
        Me.Klawisz_sprawdz_karte.TabIndex = 299
        Me.Klawisz_sprawdz_karte.Text = "Sprawdź"
        Me.Klawisz_sprawdz_karte.UseVisualStyleBackColor = False
        '
        'Klawisz_wpisz_karte
        '
        Me.Klawisz_wpisz_karte.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_wpisz_karte.Location = New System.Drawing.Point(3, 7)
        Me.Klawisz_wpisz_karte.Name = "Klawisz_wpisz_karte"
        Me.Klawisz_wpisz_karte.Size = New System.Drawing.Size(60, 30)
        Me.Klawisz_wpisz_karte.TabIndex = 300
        Me.Klawisz_wpisz_karte.Text = "Wpisz"
        Me.Klawisz_wpisz_karte.UseVisualStyleBackColor = False
        '
        'Klawisz_usun_karte
        '
        Me.Klawisz_usun_karte.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_usun_karte.Location = New System.Drawing.Point(129, 7)
        Me.Klawisz_usun_karte.Name = "Klawisz_usun_karte"
        Me.Klawisz_usun_karte.Size = New System.Drawing.Size(60, 30)
        Me.Klawisz_usun_karte.TabIndex = 301
        Me.Klawisz_usun_karte.Text = "Usuń"
        Me.Klawisz_usun_karte.UseVisualStyleBackColor = False
        '
        'Tabela_Karty
        '
        Me.Tabela_Karty.AllowUserToAddRows = False
        Me.Tabela_Karty.AllowUserToDeleteRows = False
        Me.Tabela_Karty.AllowUserToResizeColumns = False
        Me.Tabela_Karty.AllowUserToResizeRows = False
        Me.Tabela_Karty.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Karty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Karty.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.Tabela_Karty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Karty.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.NumKarty, Me.Nazwisko, Me.Skrytka_numer, Me.Wolne})
        Me.Tabela_Karty.Location = New System.Drawing.Point(6, 43)
        Me.Tabela_Karty.MultiSelect = False
        Me.Tabela_Karty.Name = "Tabela_Karty"
        Me.Tabela_Karty.ReadOnly = True
        Me.Tabela_Karty.RowHeadersVisible = False
        Me.Tabela_Karty.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Karty.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.Tabela_Karty.RowTemplate.Height = 18
        Me.Tabela_Karty.RowTemplate.ReadOnly = True
        Me.Tabela_Karty.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Karty.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Karty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Karty.ShowCellToolTips = False
        Me.Tabela_Karty.Size = New System.Drawing.Size(183, 102)
        Me.Tabela_Karty.TabIndex = 320
        Me.Tabela_Karty.Visible = False
        '
        'Lp
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle7
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Visible = False
        Me.Lp.Width = 30
        '
        'NumKarty
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NumKarty.DefaultCellStyle = DataGridViewCellStyle8
        Me.NumKarty.HeaderText = "Numer"
        Me.NumKarty.Name = "NumKarty"
        Me.NumKarty.ReadOnly = True
        Me.NumKarty.Width = 60
        '
        'Nazwisko
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwisko.DefaultCellStyle = DataGridViewCellStyle9
        Me.Nazwisko.HeaderText = "Nazwa"
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Width = 120
        '
        'Skrytka_numer
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Skrytka_numer.DefaultCellStyle = DataGridViewCellStyle10
        Me.Skrytka_numer.HeaderText = "Skrytka"
        Me.Skrytka_numer.Name = "Skrytka_numer"
        Me.Skrytka_numer.ReadOnly = True
        Me.Skrytka_numer.Width = 50
        '
        'Wolne
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Wolne.DefaultCellStyle = DataGridViewCellStyle11
        Me.Wolne.HeaderText = ""
        Me.Wolne.Name = "Wolne"
        Me.Wolne.ReadOnly = True
        Me.Wolne.Width = 150
        '
        'ramka_rezerwacje
        '
        Me.ramka_rezerwacje.Controls.Add(Me.Tabela_rezerwacje)
        Me.ramka_rezerwacje.Controls.Add(Me.Button4)
        Me.ramka_rezerwacje.Controls.Add(Me.cboDaty_pobytu)
        Me.ramka_rezerwacje.Controls.Add(Me.Klawisz_nastepna_rezerwacja)
        Me.ramka_rezerwacje.Controls.Add(Me.Button2)
        Me.ramka_rezerwacje.Controls.Add(Me.Button3)
        Me.ramka_rezerwacje.Controls.Add(Me.Ramka_gosc)
        Me.ramka_rezerwacje.Controls.Add(Me.Klawisz_rezerwacje_usun)
        Me.ramka_rezerwacje.Controls.Add(Me.Rezerwacja_od_dnia)
        Me.ramka_rezerwacje.Controls.Add(Me.Klawisz_Koniec)
        Me.ramka_rezerwacje.Controls.Add(Me.Klawisz_rezerwacje_zapisz)
        Me.ramka_rezerwacje.Location = New System.Drawing.Point(1, 0)
        Me.ramka_rezerwacje.Name = "ramka_rezerwacje"
        Me.ramka_rezerwacje.Size = New System.Drawing.Size(613, 592)
        Me.ramka_rezerwacje.TabIndex = 341
        Me.ramka_rezerwacje.TabStop = False
        '
        'Tabela_rezerwacje
        '
        Me.Tabela_rezerwacje.AllowUserToAddRows = False
        Me.Tabela_rezerwacje.AllowUserToDeleteRows = False
        Me.Tabela_rezerwacje.AllowUserToResizeColumns = False
        Me.Tabela_rezerwacje.AllowUserToResizeRows = False
        Me.Tabela_rezerwacje.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_rezerwacje.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_rezerwacje.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.Tabela_rezerwacje.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_rezerwacje.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Data, Me.col_D_tyg, Me.col_Mieszkanie, Me.xx, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.Tabela_rezerwacje.Location = New System.Drawing.Point(116, 44)
        Me.Tabela_rezerwacje.MultiSelect = False
        Me.Tabela_rezerwacje.Name = "Tabela_rezerwacje"
        Me.Tabela_rezerwacje.ReadOnly = True
        Me.Tabela_rezerwacje.RowHeadersVisible = False
        Me.Tabela_rezerwacje.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_rezerwacje.RowsDefaultCellStyle = DataGridViewCellStyle32
        Me.Tabela_rezerwacje.RowTemplate.Height = 18
        Me.Tabela_rezerwacje.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_rezerwacje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_rezerwacje.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Tabela_rezerwacje.ShowCellToolTips = False
        Me.Tabela_rezerwacje.Size = New System.Drawing.Size(491, 346)
        Me.Tabela_rezerwacje.TabIndex = 314
        '
        'cboDoba
        '
        Me.cboDoba.Enabled = False
        Me.cboDoba.FormattingEnabled = True
        Me.cboDoba.Location = New System.Drawing.Point(1022, 62)
        Me.cboDoba.Name = "cboDoba"
        Me.cboDoba.Size = New System.Drawing.Size(54, 21)
        Me.cboDoba.TabIndex = 332
        Me.cboDoba.Visible = False
        '
        'txtKod
        '
        Me.txtKod.Enabled = False
        Me.txtKod.Location = New System.Drawing.Point(1022, 12)
        Me.txtKod.Name = "txtKod"
        Me.txtKod.ReadOnly = True
        Me.txtKod.Size = New System.Drawing.Size(54, 20)
        Me.txtKod.TabIndex = 331
        Me.txtKod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKod.Visible = False
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1020, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 335
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Czas_tasmy
        '
        Me.Czas_tasmy.Interval = 1000
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(-2, 765)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 334
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'txtNumKarty
        '
        Me.txtNumKarty.Enabled = False
        Me.txtNumKarty.Location = New System.Drawing.Point(1022, 37)
        Me.txtNumKarty.MaxLength = 14
        Me.txtNumKarty.Name = "txtNumKarty"
        Me.txtNumKarty.ReadOnly = True
        Me.txtNumKarty.Size = New System.Drawing.Size(54, 20)
        Me.txtNumKarty.TabIndex = 336
        Me.txtNumKarty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNumKarty.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1020, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 333
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'col_Data
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Data.DefaultCellStyle = DataGridViewCellStyle13
        Me.col_Data.HeaderText = "Data"
        Me.col_Data.Name = "col_Data"
        Me.col_Data.ReadOnly = True
        Me.col_Data.Width = 70
        '
        'col_D_tyg
        '
        Me.col_D_tyg.HeaderText = ""
        Me.col_D_tyg.Name = "col_D_tyg"
        Me.col_D_tyg.ReadOnly = True
        Me.col_D_tyg.Visible = False
        '
        'col_Mieszkanie
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Mieszkanie.DefaultCellStyle = DataGridViewCellStyle14
        Me.col_Mieszkanie.HeaderText = "1"
        Me.col_Mieszkanie.Name = "col_Mieszkanie"
        Me.col_Mieszkanie.ReadOnly = True
        Me.col_Mieszkanie.Width = 50
        '
        'xx
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.xx.DefaultCellStyle = DataGridViewCellStyle15
        Me.xx.HeaderText = "2"
        Me.xx.Name = "xx"
        Me.xx.ReadOnly = True
        Me.xx.Width = 50
        '
        'Column1
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle16
        Me.Column1.HeaderText = "3"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 50
        '
        'Column2
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle17
        Me.Column2.HeaderText = "4"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 50
        '
        'Column3
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle18
        Me.Column3.HeaderText = "5"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 50
        '
        'Column4
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle19
        Me.Column4.HeaderText = "6"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 50
        '
        'Column5
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle22
        Me.Column5.HeaderText = "7"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 50
        '
        'Column6
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle41
        Me.Column6.HeaderText = "8"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 50
        '
        'Column7
        '
        Me.Column7.HeaderText = ""
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'Pensjonat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1478, 905)
        Me.Controls.Add(Me.Ukryta_Ramka)
        Me.Controls.Add(Me.ramka_piny)
        Me.Controls.Add(Me.Tabela_Piny)
        Me.Controls.Add(Me.ramka_karty)
        Me.Controls.Add(Me.ramka_rezerwacje)
        Me.Controls.Add(Me.cboDoba)
        Me.Controls.Add(Me.txtKod)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtNumKarty)
        Me.Controls.Add(Me.Pionowa)
        Me.Name = "Pensjonat"
        Me.Text = "Pensjonat"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Ramka_gosc.ResumeLayout(False)
        Me.Ramka_gosc.PerformLayout()
        Me.Ukryta_Ramka.ResumeLayout(False)
        CType(Me.Tabela_Depozytory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ramka_piny.ResumeLayout(False)
        CType(Me.Tabela_Piny, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ramka_karty.ResumeLayout(False)
        CType(Me.Tabela_Karty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ramka_rezerwacje.ResumeLayout(False)
        CType(Me.Tabela_rezerwacje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
