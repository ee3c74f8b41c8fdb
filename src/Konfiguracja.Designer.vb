Namespace Hotel
Partial Class Konfiguracja
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Konfiguracja))
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox()
        Me.Klawisz_Ustaw_czas = New System.Windows.Forms.Button()
        Me.Klawisz_usun_linie = New System.Windows.Forms.Button()
        Me.Klawisz_Dodaj_linie = New System.Windows.Forms.Button()
        Me.frmCzytniki = New System.Windows.Forms.GroupBox()
        Me.CzKart_USB = New System.Windows.Forms.RadioButton()
        Me.CzKart_BRAK = New System.Windows.Forms.RadioButton()
        Me.cboPortCz = New System.Windows.Forms.ComboBox()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Tasma = New System.Windows.Forms.ProgressBar()
        Me.FrmParametry = New System.Windows.Forms.GroupBox()
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button()
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Nazwa_urzadzenia = New System.Windows.Forms.TextBox()
        Me.FrameTR = New System.Windows.Forms.GroupBox()
        Me.KodPort = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Klawisz_usun_nazwe_serwera = New System.Windows.Forms.Button()
        Me.Klawisz_Zmien_IP = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.KodIP = New System.Windows.Forms.TextBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Informacja = New System.Windows.Forms.GroupBox()
        Me.boxInformacja = New System.Windows.Forms.TextBox()
        Me.Frame2400 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DS2400_kasowanie_kart = New System.Windows.Forms.Button()
        Me.DS2400Ln77 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln66 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln55 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln44 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln33 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln22 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln11 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln00 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.DS2400Ln7 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln6 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln5 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln4 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln3 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln2 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln1 = New System.Windows.Forms.TextBox()
        Me.DS2400Ln0 = New System.Windows.Forms.TextBox()
        Me.DS2400_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.DS2400_czas_zwarcia = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Timer_kasowanie_kart = New System.Windows.Forms.Timer(Me.components)
        Me.Kontrolery = New System.Windows.Forms.DataGridView()
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Godzina = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Urzadzenie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pusty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame2400H = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DS2400H_kasowanie_PIN = New System.Windows.Forms.Button()
        Me.DS2400H_L1 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem1 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_1 = New System.Windows.Forms.Label()
        Me.DS2400HLn1_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla1 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn1 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn11 = New System.Windows.Forms.TextBox()
        Me.DS2400H_kasowanie_kart = New System.Windows.Forms.Button()
        Me.DS2400H_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.DS2400H_L7 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem7 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_7 = New System.Windows.Forms.Label()
        Me.DS2400HLn7_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn7 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn77 = New System.Windows.Forms.TextBox()
        Me.DS2400H_L3 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem3 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_3 = New System.Windows.Forms.Label()
        Me.DS2400HLn3_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla3 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn3 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn33 = New System.Windows.Forms.TextBox()
        Me.DS2400H_L6 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem6 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_6 = New System.Windows.Forms.Label()
        Me.DS2400HLn6_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla6 = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn6 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn66 = New System.Windows.Forms.TextBox()
        Me.DS2400H_L0 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem0 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_0 = New System.Windows.Forms.Label()
        Me.DS2400HLn0_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HLn00 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn0 = New System.Windows.Forms.TextBox()
        Me.DS2400HAla0 = New System.Windows.Forms.CheckBox()
        Me.DS2400H_L5 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem5 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_5 = New System.Windows.Forms.Label()
        Me.DS2400HLn5_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla5 = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn5 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn55 = New System.Windows.Forms.TextBox()
        Me.DS2400H_L2 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem2 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_2 = New System.Windows.Forms.Label()
        Me.DS2400HLn2_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla2 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn2 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn22 = New System.Windows.Forms.TextBox()
        Me.DS2400H_L4 = New System.Windows.Forms.GroupBox()
        Me.DS2400HTem4 = New System.Windows.Forms.CheckBox()
        Me.napis_rodzaj_4 = New System.Windows.Forms.Label()
        Me.DS2400HLn4_rodzaj = New System.Windows.Forms.ComboBox()
        Me.DS2400HAla4 = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.DS2400HLn4 = New System.Windows.Forms.TextBox()
        Me.DS2400HLn44 = New System.Windows.Forms.TextBox()
        Me.napis_czas_zwarcia = New System.Windows.Forms.Label()
        Me.DS2400H_czas_zwarcia = New System.Windows.Forms.ComboBox()
        Me.Czas_tasmy = New System.Windows.Forms.Timer(Me.components)
        Me.Frame2400S = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.DS2400SLn1 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.DS2400SLn3 = New System.Windows.Forms.TextBox()
        Me.DS2400SLn2 = New System.Windows.Forms.TextBox()
        Me.DS2400SLn0 = New System.Windows.Forms.TextBox()
        Me.DS2400S_kasowanie_PIN = New System.Windows.Forms.Button()
        Me.DS2400S_kasowanie_kart = New System.Windows.Forms.Button()
        Me.DS2400S_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.DS2400S_czas_zwarcia = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.DS2430_czas_zwarcia = New System.Windows.Forms.ComboBox()
        Me.DS2430_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.DS2430Ln0 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln1 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln2 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln3 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln4 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln5 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln6 = New System.Windows.Forms.TextBox()
        Me.DS2430Ln7 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DS2430_kasowanie_kart = New System.Windows.Forms.Button()
        Me.Frame2430 = New System.Windows.Forms.GroupBox()
        Me.cboPort = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.temp_min = New System.Windows.Forms.ComboBox()
        Me.Fr_klawisze.SuspendLayout()
        Me.frmCzytniki.SuspendLayout()
        Me.FrmParametry.SuspendLayout()
        Me.FrameTR.SuspendLayout()
        Me.Informacja.SuspendLayout()
        Me.Frame2400.SuspendLayout()
        CType(Me.Kontrolery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2400H.SuspendLayout()
        Me.DS2400H_L1.SuspendLayout()
        Me.DS2400H_L7.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.DS2400H_L3.SuspendLayout()
        Me.DS2400H_L6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.DS2400H_L0.SuspendLayout()
        Me.DS2400H_L5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.DS2400H_L2.SuspendLayout()
        Me.DS2400H_L4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Frame2400S.SuspendLayout()
        Me.Frame2430.SuspendLayout()
        Me.SuspendLayout()
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Ustaw_czas)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_usun_linie)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Dodaj_linie)
        Me.Fr_klawisze.Controls.Add(Me.frmCzytniki)
        Me.Fr_klawisze.Location = New System.Drawing.Point(6, 0)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Size = New System.Drawing.Size(516, 64)
        Me.Fr_klawisze.TabIndex = 0
        Me.Fr_klawisze.TabStop = False
        '
        'Klawisz_Ustaw_czas
        '
        Me.Klawisz_Ustaw_czas.Location = New System.Drawing.Point(228, 17)
        Me.Klawisz_Ustaw_czas.Name = "Klawisz_Ustaw_czas"
        Me.Klawisz_Ustaw_czas.Size = New System.Drawing.Size(105, 35)
        Me.Klawisz_Ustaw_czas.TabIndex = 74
        Me.Klawisz_Ustaw_czas.Text = "Ustaw czas"
        Me.Klawisz_Ustaw_czas.UseVisualStyleBackColor = True
        '
        'Klawisz_usun_linie
        '
        Me.Klawisz_usun_linie.Location = New System.Drawing.Point(117, 17)
        Me.Klawisz_usun_linie.Name = "Klawisz_usun_linie"
        Me.Klawisz_usun_linie.Size = New System.Drawing.Size(105, 35)
        Me.Klawisz_usun_linie.TabIndex = 73
        Me.Klawisz_usun_linie.Text = "Usuń linię"
        Me.Klawisz_usun_linie.UseVisualStyleBackColor = True
        '
        'Klawisz_Dodaj_linie
        '
        Me.Klawisz_Dodaj_linie.Location = New System.Drawing.Point(6, 17)
        Me.Klawisz_Dodaj_linie.Name = "Klawisz_Dodaj_linie"
        Me.Klawisz_Dodaj_linie.Size = New System.Drawing.Size(105, 35)
        Me.Klawisz_Dodaj_linie.TabIndex = 72
        Me.Klawisz_Dodaj_linie.Text = "Dodaj linię"
        Me.Klawisz_Dodaj_linie.UseVisualStyleBackColor = True
        '
        'frmCzytniki
        '
        Me.frmCzytniki.Controls.Add(Me.CzKart_USB)
        Me.frmCzytniki.Controls.Add(Me.CzKart_BRAK)
        Me.frmCzytniki.Controls.Add(Me.cboPortCz)
        Me.frmCzytniki.Location = New System.Drawing.Point(339, 0)
        Me.frmCzytniki.Name = "frmCzytniki"
        Me.frmCzytniki.Size = New System.Drawing.Size(171, 64)
        Me.frmCzytniki.TabIndex = 67
        Me.frmCzytniki.TabStop = False
        '
        'CzKart_USB
        '
        Me.CzKart_USB.AutoSize = True
        Me.CzKart_USB.Location = New System.Drawing.Point(6, 16)
        Me.CzKart_USB.Name = "CzKart_USB"
        Me.CzKart_USB.Size = New System.Drawing.Size(83, 17)
        Me.CzKart_USB.TabIndex = 71
        Me.CzKart_USB.Text = "czytnik USB"
        Me.CzKart_USB.UseVisualStyleBackColor = True
        '
        'CzKart_BRAK
        '
        Me.CzKart_BRAK.AutoSize = True
        Me.CzKart_BRAK.Checked = True
        Me.CzKart_BRAK.Location = New System.Drawing.Point(6, 41)
        Me.CzKart_BRAK.Name = "CzKart_BRAK"
        Me.CzKart_BRAK.Size = New System.Drawing.Size(88, 17)
        Me.CzKart_BRAK.TabIndex = 68
        Me.CzKart_BRAK.TabStop = True
        Me.CzKart_BRAK.Text = "brak czytnika"
        Me.CzKart_BRAK.UseVisualStyleBackColor = True
        '
        'cboPortCz
        '
        Me.cboPortCz.FormattingEnabled = True
        Me.cboPortCz.Location = New System.Drawing.Point(90, 14)
        Me.cboPortCz.Name = "cboPortCz"
        Me.cboPortCz.Size = New System.Drawing.Size(78, 21)
        Me.cboPortCz.TabIndex = 67
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(832, 9)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(108, 55)
        Me.Klawisz_Koniec.TabIndex = 60
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(6, 68)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(516, 12)
        Me.Tasma.TabIndex = 1
        '
        'FrmParametry
        '
        Me.FrmParametry.Controls.Add(Me.Klawisz_Anuluj)
        Me.FrmParametry.Controls.Add(Me.Klawisz_Zapisz)
        Me.FrmParametry.Controls.Add(Me.Label1)
        Me.FrmParametry.Controls.Add(Me.Nazwa_urzadzenia)
        Me.FrmParametry.Location = New System.Drawing.Point(526, 0)
        Me.FrmParametry.Name = "FrmParametry"
        Me.FrmParametry.Size = New System.Drawing.Size(300, 116)
        Me.FrmParametry.TabIndex = 2
        Me.FrmParametry.TabStop = False
        '
        'Klawisz_Anuluj
        '
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(163, 20)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Anuluj.TabIndex = 100
        Me.Klawisz_Anuluj.Text = "Anuluj"
        Me.Klawisz_Anuluj.UseVisualStyleBackColor = True
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(29, 20)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Zapisz.TabIndex = 99
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "nazwa"
        '
        'Nazwa_urzadzenia
        '
        Me.Nazwa_urzadzenia.Location = New System.Drawing.Point(50, 73)
        Me.Nazwa_urzadzenia.MaxLength = 20
        Me.Nazwa_urzadzenia.Name = "Nazwa_urzadzenia"
        Me.Nazwa_urzadzenia.Size = New System.Drawing.Size(244, 20)
        Me.Nazwa_urzadzenia.TabIndex = 2
        '
        'FrameTR
        '
        Me.FrameTR.Controls.Add(Me.KodPort)
        Me.FrameTR.Controls.Add(Me.Label13)
        Me.FrameTR.Controls.Add(Me.Klawisz_usun_nazwe_serwera)
        Me.FrameTR.Controls.Add(Me.Klawisz_Zmien_IP)
        Me.FrameTR.Controls.Add(Me.Label3)
        Me.FrameTR.Controls.Add(Me.KodIP)
        Me.FrameTR.Location = New System.Drawing.Point(6, 78)
        Me.FrameTR.Name = "FrameTR"
        Me.FrameTR.Size = New System.Drawing.Size(516, 49)
        Me.FrameTR.TabIndex = 5
        Me.FrameTR.TabStop = False
        '
        'KodPort
        '
        Me.KodPort.Enabled = False
        Me.KodPort.Items.AddRange(New Object() {"1007", "1008", "1009"})
        Me.KodPort.Location = New System.Drawing.Point(444, 24)
        Me.KodPort.Name = "KodPort"
        Me.KodPort.Size = New System.Drawing.Size(56, 21)
        Me.KodPort.TabIndex = 79
        Me.KodPort.Text = "1007"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(447, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 13)
        Me.Label13.TabIndex = 78
        Me.Label13.Text = "port"
        '
        'Klawisz_usun_nazwe_serwera
        '
        Me.Klawisz_usun_nazwe_serwera.Location = New System.Drawing.Point(6, 17)
        Me.Klawisz_usun_nazwe_serwera.Name = "Klawisz_usun_nazwe_serwera"
        Me.Klawisz_usun_nazwe_serwera.Size = New System.Drawing.Size(114, 27)
        Me.Klawisz_usun_nazwe_serwera.TabIndex = 76
        Me.Klawisz_usun_nazwe_serwera.Text = "Usuń nazwę serwera"
        Me.Klawisz_usun_nazwe_serwera.UseVisualStyleBackColor = True
        '
        'Klawisz_Zmien_IP
        '
        Me.Klawisz_Zmien_IP.Location = New System.Drawing.Point(184, 17)
        Me.Klawisz_Zmien_IP.Name = "Klawisz_Zmien_IP"
        Me.Klawisz_Zmien_IP.Size = New System.Drawing.Size(98, 27)
        Me.Klawisz_Zmien_IP.TabIndex = 71
        Me.Klawisz_Zmien_IP.Text = "Zmień IP"
        Me.Klawisz_Zmien_IP.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(315, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "adres IP"
        '
        'KodIP
        '
        Me.KodIP.Location = New System.Drawing.Point(312, 24)
        Me.KodIP.MaxLength = 15
        Me.KodIP.Name = "KodIP"
        Me.KodIP.Size = New System.Drawing.Size(115, 20)
        Me.KodIP.TabIndex = 7
        Me.KodIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 150
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 152
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(0, 765)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(1024, 41)
        Me.Button2.TabIndex = 153
        Me.Button2.Text = "0; 765"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Informacja
        '
        Me.Informacja.Controls.Add(Me.boxInformacja)
        Me.Informacja.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Informacja.Location = New System.Drawing.Point(1082, 0)
        Me.Informacja.Name = "Informacja"
        Me.Informacja.Size = New System.Drawing.Size(304, 21)
        Me.Informacja.TabIndex = 157
        Me.Informacja.TabStop = False
        Me.Informacja.Text = "Info"
        Me.Informacja.Visible = False
        '
        'boxInformacja
        '
        Me.boxInformacja.BackColor = System.Drawing.SystemColors.Control
        Me.boxInformacja.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.boxInformacja.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.boxInformacja.Location = New System.Drawing.Point(6, 48)
        Me.boxInformacja.Multiline = True
        Me.boxInformacja.Name = "boxInformacja"
        Me.boxInformacja.Size = New System.Drawing.Size(292, 462)
        Me.boxInformacja.TabIndex = 0
        '
        'Frame2400
        '
        Me.Frame2400.Controls.Add(Me.Label2)
        Me.Frame2400.Controls.Add(Me.DS2400_kasowanie_kart)
        Me.Frame2400.Controls.Add(Me.DS2400Ln77)
        Me.Frame2400.Controls.Add(Me.DS2400Ln66)
        Me.Frame2400.Controls.Add(Me.DS2400Ln55)
        Me.Frame2400.Controls.Add(Me.DS2400Ln44)
        Me.Frame2400.Controls.Add(Me.DS2400Ln33)
        Me.Frame2400.Controls.Add(Me.DS2400Ln22)
        Me.Frame2400.Controls.Add(Me.DS2400Ln11)
        Me.Frame2400.Controls.Add(Me.DS2400Ln00)
        Me.Frame2400.Controls.Add(Me.Label23)
        Me.Frame2400.Controls.Add(Me.Label22)
        Me.Frame2400.Controls.Add(Me.Label21)
        Me.Frame2400.Controls.Add(Me.Label20)
        Me.Frame2400.Controls.Add(Me.Label19)
        Me.Frame2400.Controls.Add(Me.Label18)
        Me.Frame2400.Controls.Add(Me.Label17)
        Me.Frame2400.Controls.Add(Me.Label16)
        Me.Frame2400.Controls.Add(Me.DS2400Ln7)
        Me.Frame2400.Controls.Add(Me.DS2400Ln6)
        Me.Frame2400.Controls.Add(Me.DS2400Ln5)
        Me.Frame2400.Controls.Add(Me.DS2400Ln4)
        Me.Frame2400.Controls.Add(Me.DS2400Ln3)
        Me.Frame2400.Controls.Add(Me.DS2400Ln2)
        Me.Frame2400.Controls.Add(Me.DS2400Ln1)
        Me.Frame2400.Controls.Add(Me.DS2400Ln0)
        Me.Frame2400.Controls.Add(Me.DS2400_kasowanie_zdarzen)
        Me.Frame2400.Controls.Add(Me.DS2400_czas_zwarcia)
        Me.Frame2400.Controls.Add(Me.Label9)
        Me.Frame2400.Location = New System.Drawing.Point(1084, 200)
        Me.Frame2400.Name = "Frame2400"
        Me.Frame2400.Size = New System.Drawing.Size(300, 304)
        Me.Frame2400.TabIndex = 186
        Me.Frame2400.TabStop = False
        Me.Frame2400.Text = "DS-2400"
        Me.Frame2400.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(67, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 290
        Me.Label2.Text = "numer pokoju"
        '
        'DS2400_kasowanie_kart
        '
        Me.DS2400_kasowanie_kart.Location = New System.Drawing.Point(173, 265)
        Me.DS2400_kasowanie_kart.Name = "DS2400_kasowanie_kart"
        Me.DS2400_kasowanie_kart.Size = New System.Drawing.Size(120, 25)
        Me.DS2400_kasowanie_kart.TabIndex = 201
        Me.DS2400_kasowanie_kart.Text = "Kasuj karty"
        Me.DS2400_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'DS2400Ln77
        '
        Me.DS2400Ln77.Location = New System.Drawing.Point(173, 227)
        Me.DS2400Ln77.MaxLength = 20
        Me.DS2400Ln77.Name = "DS2400Ln77"
        Me.DS2400Ln77.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln77.TabIndex = 195
        '
        'DS2400Ln66
        '
        Me.DS2400Ln66.Location = New System.Drawing.Point(173, 202)
        Me.DS2400Ln66.MaxLength = 20
        Me.DS2400Ln66.Name = "DS2400Ln66"
        Me.DS2400Ln66.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln66.TabIndex = 194
        '
        'DS2400Ln55
        '
        Me.DS2400Ln55.Location = New System.Drawing.Point(173, 177)
        Me.DS2400Ln55.MaxLength = 20
        Me.DS2400Ln55.Name = "DS2400Ln55"
        Me.DS2400Ln55.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln55.TabIndex = 193
        '
        'DS2400Ln44
        '
        Me.DS2400Ln44.Location = New System.Drawing.Point(173, 152)
        Me.DS2400Ln44.MaxLength = 20
        Me.DS2400Ln44.Name = "DS2400Ln44"
        Me.DS2400Ln44.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln44.TabIndex = 192
        '
        'DS2400Ln33
        '
        Me.DS2400Ln33.Location = New System.Drawing.Point(173, 127)
        Me.DS2400Ln33.MaxLength = 20
        Me.DS2400Ln33.Name = "DS2400Ln33"
        Me.DS2400Ln33.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln33.TabIndex = 191
        '
        'DS2400Ln22
        '
        Me.DS2400Ln22.Location = New System.Drawing.Point(173, 102)
        Me.DS2400Ln22.MaxLength = 20
        Me.DS2400Ln22.Name = "DS2400Ln22"
        Me.DS2400Ln22.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln22.TabIndex = 190
        '
        'DS2400Ln11
        '
        Me.DS2400Ln11.Location = New System.Drawing.Point(173, 77)
        Me.DS2400Ln11.MaxLength = 20
        Me.DS2400Ln11.Name = "DS2400Ln11"
        Me.DS2400Ln11.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln11.TabIndex = 189
        '
        'DS2400Ln00
        '
        Me.DS2400Ln00.Location = New System.Drawing.Point(173, 52)
        Me.DS2400Ln00.MaxLength = 20
        Me.DS2400Ln00.Name = "DS2400Ln00"
        Me.DS2400Ln00.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln00.TabIndex = 188
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 230)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(19, 13)
        Me.Label23.TabIndex = 186
        Me.Label23.Text = "L7"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 205)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(19, 13)
        Me.Label22.TabIndex = 185
        Me.Label22.Text = "L6"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 180)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(19, 13)
        Me.Label21.TabIndex = 184
        Me.Label21.Text = "L5"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 155)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(19, 13)
        Me.Label20.TabIndex = 183
        Me.Label20.Text = "L4"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 130)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(19, 13)
        Me.Label19.TabIndex = 182
        Me.Label19.Text = "L3"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 105)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(19, 13)
        Me.Label18.TabIndex = 181
        Me.Label18.Text = "L2"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 80)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 13)
        Me.Label17.TabIndex = 180
        Me.Label17.Text = "L1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 13)
        Me.Label16.TabIndex = 179
        Me.Label16.Text = "L0"
        '
        'DS2400Ln7
        '
        Me.DS2400Ln7.Location = New System.Drawing.Point(48, 227)
        Me.DS2400Ln7.MaxLength = 20
        Me.DS2400Ln7.Name = "DS2400Ln7"
        Me.DS2400Ln7.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln7.TabIndex = 178
        Me.DS2400Ln7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln6
        '
        Me.DS2400Ln6.Location = New System.Drawing.Point(48, 202)
        Me.DS2400Ln6.MaxLength = 20
        Me.DS2400Ln6.Name = "DS2400Ln6"
        Me.DS2400Ln6.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln6.TabIndex = 177
        Me.DS2400Ln6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln5
        '
        Me.DS2400Ln5.Location = New System.Drawing.Point(48, 177)
        Me.DS2400Ln5.MaxLength = 20
        Me.DS2400Ln5.Name = "DS2400Ln5"
        Me.DS2400Ln5.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln5.TabIndex = 176
        Me.DS2400Ln5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln4
        '
        Me.DS2400Ln4.Location = New System.Drawing.Point(48, 152)
        Me.DS2400Ln4.MaxLength = 20
        Me.DS2400Ln4.Name = "DS2400Ln4"
        Me.DS2400Ln4.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln4.TabIndex = 175
        Me.DS2400Ln4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln3
        '
        Me.DS2400Ln3.Location = New System.Drawing.Point(48, 127)
        Me.DS2400Ln3.MaxLength = 20
        Me.DS2400Ln3.Name = "DS2400Ln3"
        Me.DS2400Ln3.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln3.TabIndex = 174
        Me.DS2400Ln3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln2
        '
        Me.DS2400Ln2.Location = New System.Drawing.Point(48, 102)
        Me.DS2400Ln2.MaxLength = 20
        Me.DS2400Ln2.Name = "DS2400Ln2"
        Me.DS2400Ln2.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln2.TabIndex = 173
        Me.DS2400Ln2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln1
        '
        Me.DS2400Ln1.Location = New System.Drawing.Point(48, 77)
        Me.DS2400Ln1.MaxLength = 20
        Me.DS2400Ln1.Name = "DS2400Ln1"
        Me.DS2400Ln1.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln1.TabIndex = 172
        Me.DS2400Ln1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400Ln0
        '
        Me.DS2400Ln0.Location = New System.Drawing.Point(48, 52)
        Me.DS2400Ln0.MaxLength = 20
        Me.DS2400Ln0.Name = "DS2400Ln0"
        Me.DS2400Ln0.Size = New System.Drawing.Size(120, 20)
        Me.DS2400Ln0.TabIndex = 171
        Me.DS2400Ln0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400_kasowanie_zdarzen
        '
        Me.DS2400_kasowanie_zdarzen.Location = New System.Drawing.Point(48, 265)
        Me.DS2400_kasowanie_zdarzen.Name = "DS2400_kasowanie_zdarzen"
        Me.DS2400_kasowanie_zdarzen.Size = New System.Drawing.Size(120, 25)
        Me.DS2400_kasowanie_zdarzen.TabIndex = 0
        Me.DS2400_kasowanie_zdarzen.Text = "Kasuj zdarzenia"
        Me.DS2400_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'DS2400_czas_zwarcia
        '
        Me.DS2400_czas_zwarcia.FormattingEnabled = True
        Me.DS2400_czas_zwarcia.Location = New System.Drawing.Point(252, 20)
        Me.DS2400_czas_zwarcia.Name = "DS2400_czas_zwarcia"
        Me.DS2400_czas_zwarcia.Size = New System.Drawing.Size(38, 21)
        Me.DS2400_czas_zwarcia.TabIndex = 72
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(174, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 70
        Me.Label9.Text = "czas otwarcia"
        '
        'Timer_kasowanie_kart
        '
        Me.Timer_kasowanie_kart.Interval = 1000
        '
        'Kontrolery
        '
        Me.Kontrolery.AllowUserToAddRows = False
        Me.Kontrolery.AllowUserToDeleteRows = False
        Me.Kontrolery.AllowUserToResizeColumns = False
        Me.Kontrolery.AllowUserToResizeRows = False
        Me.Kontrolery.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Kontrolery.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Kontrolery.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Kontrolery.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Kontrolery.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Linia, Me.Nazwa, Me.Status, Me.Data, Me.Godzina, Me.Urzadzenie, Me.Pusty})
        Me.Kontrolery.Location = New System.Drawing.Point(6, 129)
        Me.Kontrolery.MultiSelect = False
        Me.Kontrolery.Name = "Kontrolery"
        Me.Kontrolery.ReadOnly = True
        Me.Kontrolery.RowHeadersVisible = False
        Me.Kontrolery.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.Kontrolery.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.Kontrolery.RowTemplate.Height = 18
        Me.Kontrolery.RowTemplate.ReadOnly = True
        Me.Kontrolery.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Kontrolery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Kontrolery.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Kontrolery.ShowCellToolTips = False
        Me.Kontrolery.Size = New System.Drawing.Size(516, 630)
        Me.Kontrolery.TabIndex = 195
        '
        'Linia
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Linia.DefaultCellStyle = DataGridViewCellStyle2
        Me.Linia.HeaderText = "Linia"
        Me.Linia.MaxInputLength = 3
        Me.Linia.Name = "Linia"
        Me.Linia.ReadOnly = True
        Me.Linia.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Linia.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Linia.Width = 35
        '
        'Nazwa
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle3
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwa.Width = 220
        '
        'Status
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status.DefaultCellStyle = DataGridViewCellStyle4
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Status.Width = 40
        '
        'Data
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle5
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 70
        '
        'Godzina
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godzina.DefaultCellStyle = DataGridViewCellStyle6
        Me.Godzina.HeaderText = "Godzina"
        Me.Godzina.Name = "Godzina"
        Me.Godzina.ReadOnly = True
        Me.Godzina.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Godzina.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Godzina.Width = 60
        '
        'Urzadzenie
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Urzadzenie.DefaultCellStyle = DataGridViewCellStyle7
        Me.Urzadzenie.HeaderText = "Urządzenie"
        Me.Urzadzenie.Name = "Urzadzenie"
        Me.Urzadzenie.ReadOnly = True
        Me.Urzadzenie.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Urzadzenie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Urzadzenie.Width = 70
        '
        'Pusty
        '
        Me.Pusty.HeaderText = ""
        Me.Pusty.Name = "Pusty"
        Me.Pusty.ReadOnly = True
        '
        'Frame2400H
        '
        Me.Frame2400H.Controls.Add(Me.Label6)
        Me.Frame2400H.Controls.Add(Me.temp_min)
        Me.Frame2400H.Controls.Add(Me.Label5)
        Me.Frame2400H.Controls.Add(Me.DS2400H_kasowanie_PIN)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L1)
        Me.Frame2400H.Controls.Add(Me.DS2400H_kasowanie_kart)
        Me.Frame2400H.Controls.Add(Me.DS2400H_kasowanie_zdarzen)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L7)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L3)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L6)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L0)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L5)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L2)
        Me.Frame2400H.Controls.Add(Me.DS2400H_L4)
        Me.Frame2400H.Controls.Add(Me.napis_czas_zwarcia)
        Me.Frame2400H.Controls.Add(Me.DS2400H_czas_zwarcia)
        Me.Frame2400H.Location = New System.Drawing.Point(526, 117)
        Me.Frame2400H.Name = "Frame2400H"
        Me.Frame2400H.Size = New System.Drawing.Size(414, 642)
        Me.Frame2400H.TabIndex = 221
        Me.Frame2400H.TabStop = False
        Me.Frame2400H.Text = "DS-2400H"
        Me.Frame2400H.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(45, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 291
        Me.Label5.Text = "numer pokoju"
        '
        'DS2400H_kasowanie_PIN
        '
        Me.DS2400H_kasowanie_PIN.Location = New System.Drawing.Point(278, 427)
        Me.DS2400H_kasowanie_PIN.Name = "DS2400H_kasowanie_PIN"
        Me.DS2400H_kasowanie_PIN.Size = New System.Drawing.Size(130, 25)
        Me.DS2400H_kasowanie_PIN.TabIndex = 274
        Me.DS2400H_kasowanie_PIN.Text = "Kasuj PIN"
        Me.DS2400H_kasowanie_PIN.UseVisualStyleBackColor = True
        '
        'DS2400H_L1
        '
        Me.DS2400H_L1.Controls.Add(Me.DS2400HTem1)
        Me.DS2400H_L1.Controls.Add(Me.napis_rodzaj_1)
        Me.DS2400H_L1.Controls.Add(Me.DS2400HLn1_rodzaj)
        Me.DS2400H_L1.Controls.Add(Me.DS2400HAla1)
        Me.DS2400H_L1.Controls.Add(Me.DS2400HLn1)
        Me.DS2400H_L1.Controls.Add(Me.DS2400HLn11)
        Me.DS2400H_L1.Location = New System.Drawing.Point(4, 98)
        Me.DS2400H_L1.Name = "DS2400H_L1"
        Me.DS2400H_L1.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L1.TabIndex = 266
        Me.DS2400H_L1.TabStop = False
        Me.DS2400H_L1.Text = "L1"
        '
        'DS2400HTem1
        '
        Me.DS2400HTem1.AutoSize = True
        Me.DS2400HTem1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem1.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem1.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem1.Name = "DS2400HTem1"
        Me.DS2400HTem1.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem1.TabIndex = 274
        Me.DS2400HTem1.Text = "temperatura"
        Me.DS2400HTem1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem1.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_1
        '
        Me.napis_rodzaj_1.AutoSize = True
        Me.napis_rodzaj_1.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_1.Name = "napis_rodzaj_1"
        Me.napis_rodzaj_1.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_1.TabIndex = 272
        Me.napis_rodzaj_1.Text = "rodzaj"
        '
        'DS2400HLn1_rodzaj
        '
        Me.DS2400HLn1_rodzaj.FormattingEnabled = True
        Me.DS2400HLn1_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn1_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn1_rodzaj.Name = "DS2400HLn1_rodzaj"
        Me.DS2400HLn1_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn1_rodzaj.TabIndex = 271
        Me.DS2400HLn1_rodzaj.Text = "X"
        '
        'DS2400HAla1
        '
        Me.DS2400HAla1.AutoSize = True
        Me.DS2400HAla1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla1.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla1.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla1.Name = "DS2400HAla1"
        Me.DS2400HAla1.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla1.TabIndex = 255
        Me.DS2400HAla1.Text = "alarm"
        Me.DS2400HAla1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla1.UseVisualStyleBackColor = True
        '
        'DS2400HLn1
        '
        Me.DS2400HLn1.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn1.MaxLength = 20
        Me.DS2400HLn1.Name = "DS2400HLn1"
        Me.DS2400HLn1.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn1.TabIndex = 188
        Me.DS2400HLn1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn11
        '
        Me.DS2400HLn11.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn11.MaxLength = 20
        Me.DS2400HLn11.Name = "DS2400HLn11"
        Me.DS2400HLn11.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn11.TabIndex = 204
        '
        'DS2400H_kasowanie_kart
        '
        Me.DS2400H_kasowanie_kart.Location = New System.Drawing.Point(141, 427)
        Me.DS2400H_kasowanie_kart.Name = "DS2400H_kasowanie_kart"
        Me.DS2400H_kasowanie_kart.Size = New System.Drawing.Size(130, 25)
        Me.DS2400H_kasowanie_kart.TabIndex = 261
        Me.DS2400H_kasowanie_kart.Text = "Kasuj karty"
        Me.DS2400H_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'DS2400H_kasowanie_zdarzen
        '
        Me.DS2400H_kasowanie_zdarzen.Location = New System.Drawing.Point(4, 427)
        Me.DS2400H_kasowanie_zdarzen.Name = "DS2400H_kasowanie_zdarzen"
        Me.DS2400H_kasowanie_zdarzen.Size = New System.Drawing.Size(130, 25)
        Me.DS2400H_kasowanie_zdarzen.TabIndex = 260
        Me.DS2400H_kasowanie_zdarzen.Text = "Kasuj zdarzenia"
        Me.DS2400H_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'DS2400H_L7
        '
        Me.DS2400H_L7.Controls.Add(Me.DS2400HTem7)
        Me.DS2400H_L7.Controls.Add(Me.napis_rodzaj_7)
        Me.DS2400H_L7.Controls.Add(Me.DS2400HLn7_rodzaj)
        Me.DS2400H_L7.Controls.Add(Me.DS2400HAla7)
        Me.DS2400H_L7.Controls.Add(Me.GroupBox11)
        Me.DS2400H_L7.Controls.Add(Me.DS2400HLn7)
        Me.DS2400H_L7.Controls.Add(Me.DS2400HLn77)
        Me.DS2400H_L7.Location = New System.Drawing.Point(4, 361)
        Me.DS2400H_L7.Name = "DS2400H_L7"
        Me.DS2400H_L7.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L7.TabIndex = 263
        Me.DS2400H_L7.TabStop = False
        Me.DS2400H_L7.Text = "L7"
        '
        'DS2400HTem7
        '
        Me.DS2400HTem7.AutoSize = True
        Me.DS2400HTem7.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem7.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem7.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem7.Name = "DS2400HTem7"
        Me.DS2400HTem7.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem7.TabIndex = 280
        Me.DS2400HTem7.Text = "temperatura"
        Me.DS2400HTem7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem7.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_7
        '
        Me.napis_rodzaj_7.AutoSize = True
        Me.napis_rodzaj_7.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_7.Name = "napis_rodzaj_7"
        Me.napis_rodzaj_7.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_7.TabIndex = 278
        Me.napis_rodzaj_7.Text = "rodzaj"
        '
        'DS2400HLn7_rodzaj
        '
        Me.DS2400HLn7_rodzaj.FormattingEnabled = True
        Me.DS2400HLn7_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn7_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn7_rodzaj.Name = "DS2400HLn7_rodzaj"
        Me.DS2400HLn7_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn7_rodzaj.TabIndex = 272
        Me.DS2400HLn7_rodzaj.Text = "X"
        '
        'DS2400HAla7
        '
        Me.DS2400HAla7.AutoSize = True
        Me.DS2400HAla7.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla7.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla7.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla7.Name = "DS2400HAla7"
        Me.DS2400HAla7.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla7.TabIndex = 261
        Me.DS2400HAla7.Text = "alarm"
        Me.DS2400HAla7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla7.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.TextBox11)
        Me.GroupBox11.Controls.Add(Me.TextBox12)
        Me.GroupBox11.Controls.Add(Me.TextBox13)
        Me.GroupBox11.Controls.Add(Me.ComboBox7)
        Me.GroupBox11.Controls.Add(Me.ComboBox8)
        Me.GroupBox11.Controls.Add(Me.CheckBox4)
        Me.GroupBox11.Location = New System.Drawing.Point(0, 64)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(300, 65)
        Me.GroupBox11.TabIndex = 260
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "L3"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(6, 15)
        Me.TextBox11.MaxLength = 20
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 20)
        Me.TextBox11.TabIndex = 190
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(132, 14)
        Me.TextBox12.MaxLength = 20
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 20)
        Me.TextBox12.TabIndex = 206
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(252, 14)
        Me.TextBox13.MaxLength = 20
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(44, 20)
        Me.TextBox13.TabIndex = 253
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(6, 38)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox7.TabIndex = 237
        '
        'ComboBox8
        '
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(132, 38)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(38, 21)
        Me.ComboBox8.TabIndex = 245
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox4.Location = New System.Drawing.Point(263, 42)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(33, 17)
        Me.CheckBox4.TabIndex = 227
        Me.CheckBox4.Text = "A"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'DS2400HLn7
        '
        Me.DS2400HLn7.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn7.MaxLength = 20
        Me.DS2400HLn7.Name = "DS2400HLn7"
        Me.DS2400HLn7.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn7.TabIndex = 194
        Me.DS2400HLn7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn77
        '
        Me.DS2400HLn77.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn77.MaxLength = 20
        Me.DS2400HLn77.Name = "DS2400HLn77"
        Me.DS2400HLn77.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn77.TabIndex = 210
        '
        'DS2400H_L3
        '
        Me.DS2400H_L3.Controls.Add(Me.DS2400HTem3)
        Me.DS2400H_L3.Controls.Add(Me.napis_rodzaj_3)
        Me.DS2400H_L3.Controls.Add(Me.DS2400HLn3_rodzaj)
        Me.DS2400H_L3.Controls.Add(Me.DS2400HAla3)
        Me.DS2400H_L3.Controls.Add(Me.DS2400HLn3)
        Me.DS2400H_L3.Controls.Add(Me.DS2400HLn33)
        Me.DS2400H_L3.Location = New System.Drawing.Point(4, 186)
        Me.DS2400H_L3.Name = "DS2400H_L3"
        Me.DS2400H_L3.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L3.TabIndex = 260
        Me.DS2400H_L3.TabStop = False
        Me.DS2400H_L3.Text = "L3"
        '
        'DS2400HTem3
        '
        Me.DS2400HTem3.AutoSize = True
        Me.DS2400HTem3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem3.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem3.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem3.Name = "DS2400HTem3"
        Me.DS2400HTem3.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem3.TabIndex = 276
        Me.DS2400HTem3.Text = "temperatura"
        Me.DS2400HTem3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem3.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_3
        '
        Me.napis_rodzaj_3.AutoSize = True
        Me.napis_rodzaj_3.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_3.Name = "napis_rodzaj_3"
        Me.napis_rodzaj_3.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_3.TabIndex = 274
        Me.napis_rodzaj_3.Text = "rodzaj"
        '
        'DS2400HLn3_rodzaj
        '
        Me.DS2400HLn3_rodzaj.FormattingEnabled = True
        Me.DS2400HLn3_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn3_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn3_rodzaj.Name = "DS2400HLn3_rodzaj"
        Me.DS2400HLn3_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn3_rodzaj.TabIndex = 273
        Me.DS2400HLn3_rodzaj.Text = "X"
        '
        'DS2400HAla3
        '
        Me.DS2400HAla3.AutoSize = True
        Me.DS2400HAla3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla3.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla3.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla3.Name = "DS2400HAla3"
        Me.DS2400HAla3.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla3.TabIndex = 256
        Me.DS2400HAla3.Text = "alarm"
        Me.DS2400HAla3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla3.UseVisualStyleBackColor = True
        '
        'DS2400HLn3
        '
        Me.DS2400HLn3.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn3.MaxLength = 20
        Me.DS2400HLn3.Name = "DS2400HLn3"
        Me.DS2400HLn3.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn3.TabIndex = 190
        Me.DS2400HLn3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn33
        '
        Me.DS2400HLn33.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn33.MaxLength = 20
        Me.DS2400HLn33.Name = "DS2400HLn33"
        Me.DS2400HLn33.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn33.TabIndex = 206
        '
        'DS2400H_L6
        '
        Me.DS2400H_L6.Controls.Add(Me.DS2400HTem6)
        Me.DS2400H_L6.Controls.Add(Me.napis_rodzaj_6)
        Me.DS2400H_L6.Controls.Add(Me.DS2400HLn6_rodzaj)
        Me.DS2400H_L6.Controls.Add(Me.DS2400HAla6)
        Me.DS2400H_L6.Controls.Add(Me.GroupBox9)
        Me.DS2400H_L6.Controls.Add(Me.DS2400HLn6)
        Me.DS2400H_L6.Controls.Add(Me.DS2400HLn66)
        Me.DS2400H_L6.Location = New System.Drawing.Point(4, 317)
        Me.DS2400H_L6.Name = "DS2400H_L6"
        Me.DS2400H_L6.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L6.TabIndex = 263
        Me.DS2400H_L6.TabStop = False
        Me.DS2400H_L6.Text = "L6"
        '
        'DS2400HTem6
        '
        Me.DS2400HTem6.AutoSize = True
        Me.DS2400HTem6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem6.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem6.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem6.Name = "DS2400HTem6"
        Me.DS2400HTem6.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem6.TabIndex = 279
        Me.DS2400HTem6.Text = "temperatura"
        Me.DS2400HTem6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem6.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_6
        '
        Me.napis_rodzaj_6.AutoSize = True
        Me.napis_rodzaj_6.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_6.Name = "napis_rodzaj_6"
        Me.napis_rodzaj_6.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_6.TabIndex = 277
        Me.napis_rodzaj_6.Text = "rodzaj"
        '
        'DS2400HLn6_rodzaj
        '
        Me.DS2400HLn6_rodzaj.FormattingEnabled = True
        Me.DS2400HLn6_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn6_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn6_rodzaj.Name = "DS2400HLn6_rodzaj"
        Me.DS2400HLn6_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn6_rodzaj.TabIndex = 271
        Me.DS2400HLn6_rodzaj.Text = "X"
        '
        'DS2400HAla6
        '
        Me.DS2400HAla6.AutoSize = True
        Me.DS2400HAla6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla6.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla6.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla6.Name = "DS2400HAla6"
        Me.DS2400HAla6.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla6.TabIndex = 261
        Me.DS2400HAla6.Text = "alarm"
        Me.DS2400HAla6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla6.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.TextBox8)
        Me.GroupBox9.Controls.Add(Me.TextBox9)
        Me.GroupBox9.Controls.Add(Me.TextBox10)
        Me.GroupBox9.Controls.Add(Me.ComboBox5)
        Me.GroupBox9.Controls.Add(Me.ComboBox6)
        Me.GroupBox9.Controls.Add(Me.CheckBox3)
        Me.GroupBox9.Location = New System.Drawing.Point(0, 64)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(300, 65)
        Me.GroupBox9.TabIndex = 260
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "L3"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(6, 15)
        Me.TextBox8.MaxLength = 20
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 20)
        Me.TextBox8.TabIndex = 190
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(132, 14)
        Me.TextBox9.MaxLength = 20
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 20)
        Me.TextBox9.TabIndex = 206
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(252, 14)
        Me.TextBox10.MaxLength = 20
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(44, 20)
        Me.TextBox10.TabIndex = 253
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(6, 38)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox5.TabIndex = 237
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(132, 38)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(38, 21)
        Me.ComboBox6.TabIndex = 245
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox3.Location = New System.Drawing.Point(263, 42)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(33, 17)
        Me.CheckBox3.TabIndex = 227
        Me.CheckBox3.Text = "A"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'DS2400HLn6
        '
        Me.DS2400HLn6.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn6.MaxLength = 20
        Me.DS2400HLn6.Name = "DS2400HLn6"
        Me.DS2400HLn6.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn6.TabIndex = 193
        Me.DS2400HLn6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn66
        '
        Me.DS2400HLn66.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn66.MaxLength = 20
        Me.DS2400HLn66.Name = "DS2400HLn66"
        Me.DS2400HLn66.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn66.TabIndex = 209
        '
        'DS2400H_L0
        '
        Me.DS2400H_L0.Controls.Add(Me.DS2400HTem0)
        Me.DS2400H_L0.Controls.Add(Me.napis_rodzaj_0)
        Me.DS2400H_L0.Controls.Add(Me.DS2400HLn0_rodzaj)
        Me.DS2400H_L0.Controls.Add(Me.DS2400HLn00)
        Me.DS2400H_L0.Controls.Add(Me.DS2400HLn0)
        Me.DS2400H_L0.Controls.Add(Me.DS2400HAla0)
        Me.DS2400H_L0.Location = New System.Drawing.Point(4, 52)
        Me.DS2400H_L0.Name = "DS2400H_L0"
        Me.DS2400H_L0.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L0.TabIndex = 224
        Me.DS2400H_L0.TabStop = False
        Me.DS2400H_L0.Text = "L0"
        '
        'DS2400HTem0
        '
        Me.DS2400HTem0.AutoSize = True
        Me.DS2400HTem0.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem0.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem0.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem0.Name = "DS2400HTem0"
        Me.DS2400HTem0.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem0.TabIndex = 272
        Me.DS2400HTem0.Text = "temperatura"
        Me.DS2400HTem0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem0.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_0
        '
        Me.napis_rodzaj_0.AutoSize = True
        Me.napis_rodzaj_0.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_0.Name = "napis_rodzaj_0"
        Me.napis_rodzaj_0.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_0.TabIndex = 265
        Me.napis_rodzaj_0.Text = "rodzaj"
        '
        'DS2400HLn0_rodzaj
        '
        Me.DS2400HLn0_rodzaj.FormattingEnabled = True
        Me.DS2400HLn0_rodzaj.Items.AddRange(New Object() {"X", "P", "W", "1", "2", "3", "4", "5"})
        Me.DS2400HLn0_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn0_rodzaj.Name = "DS2400HLn0_rodzaj"
        Me.DS2400HLn0_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn0_rodzaj.TabIndex = 270
        Me.DS2400HLn0_rodzaj.Text = "X"
        '
        'DS2400HLn00
        '
        Me.DS2400HLn00.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn00.MaxLength = 20
        Me.DS2400HLn00.Name = "DS2400HLn00"
        Me.DS2400HLn00.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn00.TabIndex = 203
        '
        'DS2400HLn0
        '
        Me.DS2400HLn0.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn0.MaxLength = 20
        Me.DS2400HLn0.Name = "DS2400HLn0"
        Me.DS2400HLn0.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn0.TabIndex = 187
        Me.DS2400HLn0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HAla0
        '
        Me.DS2400HAla0.AutoSize = True
        Me.DS2400HAla0.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla0.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla0.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla0.Name = "DS2400HAla0"
        Me.DS2400HAla0.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla0.TabIndex = 0
        Me.DS2400HAla0.Text = "alarm"
        Me.DS2400HAla0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla0.UseVisualStyleBackColor = True
        '
        'DS2400H_L5
        '
        Me.DS2400H_L5.Controls.Add(Me.DS2400HTem5)
        Me.DS2400H_L5.Controls.Add(Me.napis_rodzaj_5)
        Me.DS2400H_L5.Controls.Add(Me.DS2400HLn5_rodzaj)
        Me.DS2400H_L5.Controls.Add(Me.DS2400HAla5)
        Me.DS2400H_L5.Controls.Add(Me.GroupBox7)
        Me.DS2400H_L5.Controls.Add(Me.DS2400HLn5)
        Me.DS2400H_L5.Controls.Add(Me.DS2400HLn55)
        Me.DS2400H_L5.Location = New System.Drawing.Point(4, 273)
        Me.DS2400H_L5.Name = "DS2400H_L5"
        Me.DS2400H_L5.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L5.TabIndex = 262
        Me.DS2400H_L5.TabStop = False
        Me.DS2400H_L5.Text = "L5"
        '
        'DS2400HTem5
        '
        Me.DS2400HTem5.AutoSize = True
        Me.DS2400HTem5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem5.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem5.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem5.Name = "DS2400HTem5"
        Me.DS2400HTem5.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem5.TabIndex = 278
        Me.DS2400HTem5.Text = "temperatura"
        Me.DS2400HTem5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem5.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_5
        '
        Me.napis_rodzaj_5.AutoSize = True
        Me.napis_rodzaj_5.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_5.Name = "napis_rodzaj_5"
        Me.napis_rodzaj_5.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_5.TabIndex = 276
        Me.napis_rodzaj_5.Text = "rodzaj"
        '
        'DS2400HLn5_rodzaj
        '
        Me.DS2400HLn5_rodzaj.FormattingEnabled = True
        Me.DS2400HLn5_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn5_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn5_rodzaj.Name = "DS2400HLn5_rodzaj"
        Me.DS2400HLn5_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn5_rodzaj.TabIndex = 272
        Me.DS2400HLn5_rodzaj.Text = "X"
        '
        'DS2400HAla5
        '
        Me.DS2400HAla5.AutoSize = True
        Me.DS2400HAla5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla5.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla5.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla5.Name = "DS2400HAla5"
        Me.DS2400HAla5.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla5.TabIndex = 261
        Me.DS2400HAla5.Text = "alarm"
        Me.DS2400HAla5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla5.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TextBox5)
        Me.GroupBox7.Controls.Add(Me.TextBox6)
        Me.GroupBox7.Controls.Add(Me.TextBox7)
        Me.GroupBox7.Controls.Add(Me.ComboBox3)
        Me.GroupBox7.Controls.Add(Me.ComboBox4)
        Me.GroupBox7.Controls.Add(Me.CheckBox2)
        Me.GroupBox7.Location = New System.Drawing.Point(0, 64)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(300, 65)
        Me.GroupBox7.TabIndex = 260
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "L3"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(6, 15)
        Me.TextBox5.MaxLength = 20
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 20)
        Me.TextBox5.TabIndex = 190
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(132, 14)
        Me.TextBox6.MaxLength = 20
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 20)
        Me.TextBox6.TabIndex = 206
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(252, 14)
        Me.TextBox7.MaxLength = 20
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(44, 20)
        Me.TextBox7.TabIndex = 253
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(6, 38)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox3.TabIndex = 237
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(132, 38)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(38, 21)
        Me.ComboBox4.TabIndex = 245
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.Location = New System.Drawing.Point(263, 42)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(33, 17)
        Me.CheckBox2.TabIndex = 227
        Me.CheckBox2.Text = "A"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'DS2400HLn5
        '
        Me.DS2400HLn5.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn5.MaxLength = 20
        Me.DS2400HLn5.Name = "DS2400HLn5"
        Me.DS2400HLn5.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn5.TabIndex = 192
        Me.DS2400HLn5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn55
        '
        Me.DS2400HLn55.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn55.MaxLength = 20
        Me.DS2400HLn55.Name = "DS2400HLn55"
        Me.DS2400HLn55.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn55.TabIndex = 208
        '
        'DS2400H_L2
        '
        Me.DS2400H_L2.Controls.Add(Me.DS2400HTem2)
        Me.DS2400H_L2.Controls.Add(Me.napis_rodzaj_2)
        Me.DS2400H_L2.Controls.Add(Me.DS2400HLn2_rodzaj)
        Me.DS2400H_L2.Controls.Add(Me.DS2400HAla2)
        Me.DS2400H_L2.Controls.Add(Me.DS2400HLn2)
        Me.DS2400H_L2.Controls.Add(Me.DS2400HLn22)
        Me.DS2400H_L2.Location = New System.Drawing.Point(4, 142)
        Me.DS2400H_L2.Name = "DS2400H_L2"
        Me.DS2400H_L2.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L2.TabIndex = 260
        Me.DS2400H_L2.TabStop = False
        Me.DS2400H_L2.Text = "L2"
        '
        'DS2400HTem2
        '
        Me.DS2400HTem2.AutoSize = True
        Me.DS2400HTem2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem2.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem2.Name = "DS2400HTem2"
        Me.DS2400HTem2.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem2.TabIndex = 275
        Me.DS2400HTem2.Text = "temperatura"
        Me.DS2400HTem2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem2.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_2
        '
        Me.napis_rodzaj_2.AutoSize = True
        Me.napis_rodzaj_2.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_2.Name = "napis_rodzaj_2"
        Me.napis_rodzaj_2.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_2.TabIndex = 273
        Me.napis_rodzaj_2.Text = "rodzaj"
        '
        'DS2400HLn2_rodzaj
        '
        Me.DS2400HLn2_rodzaj.FormattingEnabled = True
        Me.DS2400HLn2_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn2_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn2_rodzaj.Name = "DS2400HLn2_rodzaj"
        Me.DS2400HLn2_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn2_rodzaj.TabIndex = 272
        Me.DS2400HLn2_rodzaj.Text = "X"
        '
        'DS2400HAla2
        '
        Me.DS2400HAla2.AutoSize = True
        Me.DS2400HAla2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla2.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla2.Name = "DS2400HAla2"
        Me.DS2400HAla2.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla2.TabIndex = 256
        Me.DS2400HAla2.Text = "alarm"
        Me.DS2400HAla2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla2.UseVisualStyleBackColor = True
        '
        'DS2400HLn2
        '
        Me.DS2400HLn2.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn2.MaxLength = 20
        Me.DS2400HLn2.Name = "DS2400HLn2"
        Me.DS2400HLn2.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn2.TabIndex = 189
        Me.DS2400HLn2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn22
        '
        Me.DS2400HLn22.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn22.MaxLength = 20
        Me.DS2400HLn22.Name = "DS2400HLn22"
        Me.DS2400HLn22.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn22.TabIndex = 205
        '
        'DS2400H_L4
        '
        Me.DS2400H_L4.Controls.Add(Me.DS2400HTem4)
        Me.DS2400H_L4.Controls.Add(Me.napis_rodzaj_4)
        Me.DS2400H_L4.Controls.Add(Me.DS2400HLn4_rodzaj)
        Me.DS2400H_L4.Controls.Add(Me.DS2400HAla4)
        Me.DS2400H_L4.Controls.Add(Me.GroupBox5)
        Me.DS2400H_L4.Controls.Add(Me.DS2400HLn4)
        Me.DS2400H_L4.Controls.Add(Me.DS2400HLn44)
        Me.DS2400H_L4.Location = New System.Drawing.Point(4, 229)
        Me.DS2400H_L4.Name = "DS2400H_L4"
        Me.DS2400H_L4.Size = New System.Drawing.Size(406, 45)
        Me.DS2400H_L4.TabIndex = 261
        Me.DS2400H_L4.TabStop = False
        Me.DS2400H_L4.Text = "L4"
        '
        'DS2400HTem4
        '
        Me.DS2400HTem4.AutoSize = True
        Me.DS2400HTem4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem4.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HTem4.Location = New System.Drawing.Point(338, 10)
        Me.DS2400HTem4.Name = "DS2400HTem4"
        Me.DS2400HTem4.Size = New System.Drawing.Size(67, 31)
        Me.DS2400HTem4.TabIndex = 277
        Me.DS2400HTem4.Text = "temperatura"
        Me.DS2400HTem4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HTem4.UseVisualStyleBackColor = True
        '
        'napis_rodzaj_4
        '
        Me.napis_rodzaj_4.AutoSize = True
        Me.napis_rodzaj_4.Location = New System.Drawing.Point(265, 22)
        Me.napis_rodzaj_4.Name = "napis_rodzaj_4"
        Me.napis_rodzaj_4.Size = New System.Drawing.Size(35, 13)
        Me.napis_rodzaj_4.TabIndex = 275
        Me.napis_rodzaj_4.Text = "rodzaj"
        '
        'DS2400HLn4_rodzaj
        '
        Me.DS2400HLn4_rodzaj.FormattingEnabled = True
        Me.DS2400HLn4_rodzaj.Items.AddRange(New Object() {"X", "P", "1", "2", "3", "4", "5"})
        Me.DS2400HLn4_rodzaj.Location = New System.Drawing.Point(230, 18)
        Me.DS2400HLn4_rodzaj.Name = "DS2400HLn4_rodzaj"
        Me.DS2400HLn4_rodzaj.Size = New System.Drawing.Size(35, 21)
        Me.DS2400HLn4_rodzaj.TabIndex = 271
        Me.DS2400HLn4_rodzaj.Text = "X"
        '
        'DS2400HAla4
        '
        Me.DS2400HAla4.AutoSize = True
        Me.DS2400HAla4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla4.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DS2400HAla4.Location = New System.Drawing.Point(300, 10)
        Me.DS2400HAla4.Name = "DS2400HAla4"
        Me.DS2400HAla4.Size = New System.Drawing.Size(36, 31)
        Me.DS2400HAla4.TabIndex = 261
        Me.DS2400HAla4.Text = "alarm"
        Me.DS2400HAla4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DS2400HAla4.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox1)
        Me.GroupBox5.Controls.Add(Me.TextBox2)
        Me.GroupBox5.Controls.Add(Me.TextBox3)
        Me.GroupBox5.Controls.Add(Me.ComboBox1)
        Me.GroupBox5.Controls.Add(Me.ComboBox2)
        Me.GroupBox5.Controls.Add(Me.CheckBox1)
        Me.GroupBox5.Location = New System.Drawing.Point(0, 64)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(300, 65)
        Me.GroupBox5.TabIndex = 260
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "L3"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(6, 15)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 190
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(132, 14)
        Me.TextBox2.MaxLength = 20
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 20)
        Me.TextBox2.TabIndex = 206
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(252, 14)
        Me.TextBox3.MaxLength = 20
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(44, 20)
        Me.TextBox3.TabIndex = 253
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 38)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox1.TabIndex = 237
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(132, 38)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(38, 21)
        Me.ComboBox2.TabIndex = 245
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.Location = New System.Drawing.Point(263, 42)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(33, 17)
        Me.CheckBox1.TabIndex = 227
        Me.CheckBox1.Text = "A"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'DS2400HLn4
        '
        Me.DS2400HLn4.Location = New System.Drawing.Point(3, 18)
        Me.DS2400HLn4.MaxLength = 20
        Me.DS2400HLn4.Name = "DS2400HLn4"
        Me.DS2400HLn4.Size = New System.Drawing.Size(125, 20)
        Me.DS2400HLn4.TabIndex = 191
        Me.DS2400HLn4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400HLn44
        '
        Me.DS2400HLn44.Location = New System.Drawing.Point(130, 18)
        Me.DS2400HLn44.MaxLength = 20
        Me.DS2400HLn44.Name = "DS2400HLn44"
        Me.DS2400HLn44.Size = New System.Drawing.Size(98, 20)
        Me.DS2400HLn44.TabIndex = 207
        '
        'napis_czas_zwarcia
        '
        Me.napis_czas_zwarcia.AutoSize = True
        Me.napis_czas_zwarcia.Location = New System.Drawing.Point(107, 18)
        Me.napis_czas_zwarcia.Name = "napis_czas_zwarcia"
        Me.napis_czas_zwarcia.Size = New System.Drawing.Size(72, 13)
        Me.napis_czas_zwarcia.TabIndex = 70
        Me.napis_czas_zwarcia.Text = "czas otwarcia"
        '
        'DS2400H_czas_zwarcia
        '
        Me.DS2400H_czas_zwarcia.FormattingEnabled = True
        Me.DS2400H_czas_zwarcia.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.DS2400H_czas_zwarcia.Location = New System.Drawing.Point(185, 14)
        Me.DS2400H_czas_zwarcia.Name = "DS2400H_czas_zwarcia"
        Me.DS2400H_czas_zwarcia.Size = New System.Drawing.Size(38, 21)
        Me.DS2400H_czas_zwarcia.TabIndex = 72
        '
        'Czas_tasmy
        '
        Me.Czas_tasmy.Interval = 1000
        '
        'Frame2400S
        '
        Me.Frame2400S.Controls.Add(Me.Label4)
        Me.Frame2400S.Controls.Add(Me.Label41)
        Me.Frame2400S.Controls.Add(Me.DS2400SLn1)
        Me.Frame2400S.Controls.Add(Me.Label42)
        Me.Frame2400S.Controls.Add(Me.Label43)
        Me.Frame2400S.Controls.Add(Me.Label45)
        Me.Frame2400S.Controls.Add(Me.DS2400SLn3)
        Me.Frame2400S.Controls.Add(Me.DS2400SLn2)
        Me.Frame2400S.Controls.Add(Me.DS2400SLn0)
        Me.Frame2400S.Controls.Add(Me.DS2400S_kasowanie_PIN)
        Me.Frame2400S.Controls.Add(Me.DS2400S_kasowanie_kart)
        Me.Frame2400S.Controls.Add(Me.DS2400S_kasowanie_zdarzen)
        Me.Frame2400S.Controls.Add(Me.DS2400S_czas_zwarcia)
        Me.Frame2400S.Location = New System.Drawing.Point(1084, 24)
        Me.Frame2400S.Name = "Frame2400S"
        Me.Frame2400S.Size = New System.Drawing.Size(300, 161)
        Me.Frame2400S.TabIndex = 276
        Me.Frame2400S.TabStop = False
        Me.Frame2400S.Text = "DS-2400S"
        Me.Frame2400S.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(171, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 277
        Me.Label4.Text = "czas otwarcia"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(15, 87)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(19, 13)
        Me.Label41.TabIndex = 292
        Me.Label41.Text = "L2"
        '
        'DS2400SLn1
        '
        Me.DS2400SLn1.Location = New System.Drawing.Point(83, 61)
        Me.DS2400SLn1.MaxLength = 20
        Me.DS2400SLn1.Name = "DS2400SLn1"
        Me.DS2400SLn1.Size = New System.Drawing.Size(208, 20)
        Me.DS2400SLn1.TabIndex = 291
        Me.DS2400SLn1.Text = "depozytor"
        Me.DS2400SLn1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(16, 109)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(19, 13)
        Me.Label42.TabIndex = 290
        Me.Label42.Text = "L3"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(16, 63)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(53, 13)
        Me.Label43.TabIndex = 289
        Me.Label43.Text = "depozytor"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(16, 42)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(19, 13)
        Me.Label45.TabIndex = 288
        Me.Label45.Text = "L0"
        '
        'DS2400SLn3
        '
        Me.DS2400SLn3.Location = New System.Drawing.Point(83, 105)
        Me.DS2400SLn3.MaxLength = 20
        Me.DS2400SLn3.Name = "DS2400SLn3"
        Me.DS2400SLn3.Size = New System.Drawing.Size(208, 20)
        Me.DS2400SLn3.TabIndex = 287
        Me.DS2400SLn3.Text = "wejście 3"
        Me.DS2400SLn3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400SLn2
        '
        Me.DS2400SLn2.Location = New System.Drawing.Point(83, 83)
        Me.DS2400SLn2.MaxLength = 20
        Me.DS2400SLn2.Name = "DS2400SLn2"
        Me.DS2400SLn2.Size = New System.Drawing.Size(208, 20)
        Me.DS2400SLn2.TabIndex = 286
        Me.DS2400SLn2.Text = "wejście 2"
        Me.DS2400SLn2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400SLn0
        '
        Me.DS2400SLn0.Location = New System.Drawing.Point(83, 39)
        Me.DS2400SLn0.MaxLength = 20
        Me.DS2400SLn0.Name = "DS2400SLn0"
        Me.DS2400SLn0.Size = New System.Drawing.Size(208, 20)
        Me.DS2400SLn0.TabIndex = 285
        Me.DS2400SLn0.Text = "wejście 1"
        Me.DS2400SLn0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2400S_kasowanie_PIN
        '
        Me.DS2400S_kasowanie_PIN.Location = New System.Drawing.Point(201, 130)
        Me.DS2400S_kasowanie_PIN.Name = "DS2400S_kasowanie_PIN"
        Me.DS2400S_kasowanie_PIN.Size = New System.Drawing.Size(94, 25)
        Me.DS2400S_kasowanie_PIN.TabIndex = 274
        Me.DS2400S_kasowanie_PIN.Text = "Kasuj PIN"
        Me.DS2400S_kasowanie_PIN.UseVisualStyleBackColor = True
        '
        'DS2400S_kasowanie_kart
        '
        Me.DS2400S_kasowanie_kart.Location = New System.Drawing.Point(102, 130)
        Me.DS2400S_kasowanie_kart.Name = "DS2400S_kasowanie_kart"
        Me.DS2400S_kasowanie_kart.Size = New System.Drawing.Size(96, 25)
        Me.DS2400S_kasowanie_kart.TabIndex = 261
        Me.DS2400S_kasowanie_kart.Text = "Kasuj karty"
        Me.DS2400S_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'DS2400S_kasowanie_zdarzen
        '
        Me.DS2400S_kasowanie_zdarzen.Location = New System.Drawing.Point(8, 130)
        Me.DS2400S_kasowanie_zdarzen.Name = "DS2400S_kasowanie_zdarzen"
        Me.DS2400S_kasowanie_zdarzen.Size = New System.Drawing.Size(92, 25)
        Me.DS2400S_kasowanie_zdarzen.TabIndex = 260
        Me.DS2400S_kasowanie_zdarzen.Text = "Kasuj zdarzenia"
        Me.DS2400S_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'DS2400S_czas_zwarcia
        '
        Me.DS2400S_czas_zwarcia.FormattingEnabled = True
        Me.DS2400S_czas_zwarcia.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.DS2400S_czas_zwarcia.Location = New System.Drawing.Point(252, 11)
        Me.DS2400S_czas_zwarcia.Name = "DS2400S_czas_zwarcia"
        Me.DS2400S_czas_zwarcia.Size = New System.Drawing.Size(38, 21)
        Me.DS2400S_czas_zwarcia.TabIndex = 72
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(183, 38)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(104, 13)
        Me.Label34.TabIndex = 70
        Me.Label34.Text = "czas zwarcia styków"
        '
        'DS2430_czas_zwarcia
        '
        Me.DS2430_czas_zwarcia.FormattingEnabled = True
        Me.DS2430_czas_zwarcia.Location = New System.Drawing.Point(246, 13)
        Me.DS2430_czas_zwarcia.Name = "DS2430_czas_zwarcia"
        Me.DS2430_czas_zwarcia.Size = New System.Drawing.Size(38, 21)
        Me.DS2430_czas_zwarcia.TabIndex = 72
        '
        'DS2430_kasowanie_zdarzen
        '
        Me.DS2430_kasowanie_zdarzen.Location = New System.Drawing.Point(163, 176)
        Me.DS2430_kasowanie_zdarzen.Name = "DS2430_kasowanie_zdarzen"
        Me.DS2430_kasowanie_zdarzen.Size = New System.Drawing.Size(122, 25)
        Me.DS2430_kasowanie_zdarzen.TabIndex = 0
        Me.DS2430_kasowanie_zdarzen.Text = "Kasuj zdarzenia"
        Me.DS2430_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'DS2430Ln0
        '
        Me.DS2430Ln0.Location = New System.Drawing.Point(48, 39)
        Me.DS2430Ln0.MaxLength = 20
        Me.DS2430Ln0.Name = "DS2430Ln0"
        Me.DS2430Ln0.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln0.TabIndex = 171
        Me.DS2430Ln0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln1
        '
        Me.DS2430Ln1.Location = New System.Drawing.Point(48, 64)
        Me.DS2430Ln1.MaxLength = 20
        Me.DS2430Ln1.Name = "DS2430Ln1"
        Me.DS2430Ln1.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln1.TabIndex = 172
        Me.DS2430Ln1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln2
        '
        Me.DS2430Ln2.Location = New System.Drawing.Point(48, 89)
        Me.DS2430Ln2.MaxLength = 20
        Me.DS2430Ln2.Name = "DS2430Ln2"
        Me.DS2430Ln2.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln2.TabIndex = 173
        Me.DS2430Ln2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln3
        '
        Me.DS2430Ln3.Location = New System.Drawing.Point(48, 114)
        Me.DS2430Ln3.MaxLength = 20
        Me.DS2430Ln3.Name = "DS2430Ln3"
        Me.DS2430Ln3.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln3.TabIndex = 174
        Me.DS2430Ln3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln4
        '
        Me.DS2430Ln4.Location = New System.Drawing.Point(48, 139)
        Me.DS2430Ln4.MaxLength = 20
        Me.DS2430Ln4.Name = "DS2430Ln4"
        Me.DS2430Ln4.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln4.TabIndex = 175
        Me.DS2430Ln4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln5
        '
        Me.DS2430Ln5.Location = New System.Drawing.Point(48, 164)
        Me.DS2430Ln5.MaxLength = 20
        Me.DS2430Ln5.Name = "DS2430Ln5"
        Me.DS2430Ln5.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln5.TabIndex = 176
        Me.DS2430Ln5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln6
        '
        Me.DS2430Ln6.Location = New System.Drawing.Point(48, 189)
        Me.DS2430Ln6.MaxLength = 20
        Me.DS2430Ln6.Name = "DS2430Ln6"
        Me.DS2430Ln6.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln6.TabIndex = 177
        Me.DS2430Ln6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2430Ln7
        '
        Me.DS2430Ln7.Location = New System.Drawing.Point(48, 214)
        Me.DS2430Ln7.MaxLength = 20
        Me.DS2430Ln7.Name = "DS2430Ln7"
        Me.DS2430Ln7.Size = New System.Drawing.Size(78, 20)
        Me.DS2430Ln7.TabIndex = 178
        Me.DS2430Ln7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 42)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(19, 13)
        Me.Label33.TabIndex = 179
        Me.Label33.Text = "L0"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 67)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(19, 13)
        Me.Label32.TabIndex = 180
        Me.Label32.Text = "L1"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 92)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(19, 13)
        Me.Label31.TabIndex = 181
        Me.Label31.Text = "L2"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 117)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(19, 13)
        Me.Label30.TabIndex = 182
        Me.Label30.Text = "L3"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 142)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(19, 13)
        Me.Label29.TabIndex = 183
        Me.Label29.Text = "L4"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 13)
        Me.Label12.TabIndex = 184
        Me.Label12.Text = "L5"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 13)
        Me.Label11.TabIndex = 185
        Me.Label11.Text = "L6"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 217)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 13)
        Me.Label10.TabIndex = 186
        Me.Label10.Text = "L7"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(67, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 196
        Me.Label7.Text = "piętro"
        '
        'DS2430_kasowanie_kart
        '
        Me.DS2430_kasowanie_kart.Location = New System.Drawing.Point(163, 208)
        Me.DS2430_kasowanie_kart.Name = "DS2430_kasowanie_kart"
        Me.DS2430_kasowanie_kart.Size = New System.Drawing.Size(122, 25)
        Me.DS2430_kasowanie_kart.TabIndex = 201
        Me.DS2430_kasowanie_kart.Text = "Kasuj karty"
        Me.DS2430_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'Frame2430
        '
        Me.Frame2430.Controls.Add(Me.DS2430_kasowanie_kart)
        Me.Frame2430.Controls.Add(Me.Label7)
        Me.Frame2430.Controls.Add(Me.Label10)
        Me.Frame2430.Controls.Add(Me.Label11)
        Me.Frame2430.Controls.Add(Me.Label12)
        Me.Frame2430.Controls.Add(Me.Label29)
        Me.Frame2430.Controls.Add(Me.Label30)
        Me.Frame2430.Controls.Add(Me.Label31)
        Me.Frame2430.Controls.Add(Me.Label32)
        Me.Frame2430.Controls.Add(Me.Label33)
        Me.Frame2430.Controls.Add(Me.DS2430Ln7)
        Me.Frame2430.Controls.Add(Me.DS2430Ln6)
        Me.Frame2430.Controls.Add(Me.DS2430Ln5)
        Me.Frame2430.Controls.Add(Me.DS2430Ln4)
        Me.Frame2430.Controls.Add(Me.DS2430Ln3)
        Me.Frame2430.Controls.Add(Me.DS2430Ln2)
        Me.Frame2430.Controls.Add(Me.DS2430Ln1)
        Me.Frame2430.Controls.Add(Me.DS2430Ln0)
        Me.Frame2430.Controls.Add(Me.DS2430_kasowanie_zdarzen)
        Me.Frame2430.Controls.Add(Me.DS2430_czas_zwarcia)
        Me.Frame2430.Controls.Add(Me.Label34)
        Me.Frame2430.Location = New System.Drawing.Point(1084, 517)
        Me.Frame2430.Name = "Frame2430"
        Me.Frame2430.Size = New System.Drawing.Size(300, 243)
        Me.Frame2430.TabIndex = 277
        Me.Frame2430.TabStop = False
        Me.Frame2430.Text = "DS-2430"
        Me.Frame2430.Visible = False
        '
        'cboPort
        '
        Me.cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPort.FormattingEnabled = True
        Me.cboPort.Location = New System.Drawing.Point(1026, 6)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.Size = New System.Drawing.Size(50, 21)
        Me.cboPort.TabIndex = 216
        Me.cboPort.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(269, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 292
        Me.Label6.Text = "temp. minimalna "
        '
        'temp_min
        '
        Me.temp_min.FormattingEnabled = True
        Me.temp_min.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9"})
        Me.temp_min.Location = New System.Drawing.Point(360, 14)
        Me.temp_min.Name = "temp_min"
        Me.temp_min.Size = New System.Drawing.Size(38, 21)
        Me.temp_min.TabIndex = 293
        '
        'Konfiguracja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1932, 902)
        Me.Controls.Add(Me.Frame2430)
        Me.Controls.Add(Me.Frame2400S)
        Me.Controls.Add(Me.Frame2400)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Frame2400H)
        Me.Controls.Add(Me.cboPort)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Informacja)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.FrameTR)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.FrmParametry)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.Kontrolery)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Konfiguracja"
        Me.Text = "X"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Fr_klawisze.ResumeLayout(False)
        Me.frmCzytniki.ResumeLayout(False)
        Me.frmCzytniki.PerformLayout()
        Me.FrmParametry.ResumeLayout(False)
        Me.FrmParametry.PerformLayout()
        Me.FrameTR.ResumeLayout(False)
        Me.FrameTR.PerformLayout()
        Me.Informacja.ResumeLayout(False)
        Me.Informacja.PerformLayout()
        Me.Frame2400.ResumeLayout(False)
        Me.Frame2400.PerformLayout()
        CType(Me.Kontrolery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2400H.ResumeLayout(False)
        Me.Frame2400H.PerformLayout()
        Me.DS2400H_L1.ResumeLayout(False)
        Me.DS2400H_L1.PerformLayout()
        Me.DS2400H_L7.ResumeLayout(False)
        Me.DS2400H_L7.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.DS2400H_L3.ResumeLayout(False)
        Me.DS2400H_L3.PerformLayout()
        Me.DS2400H_L6.ResumeLayout(False)
        Me.DS2400H_L6.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.DS2400H_L0.ResumeLayout(False)
        Me.DS2400H_L0.PerformLayout()
        Me.DS2400H_L5.ResumeLayout(False)
        Me.DS2400H_L5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.DS2400H_L2.ResumeLayout(False)
        Me.DS2400H_L2.PerformLayout()
        Me.DS2400H_L4.ResumeLayout(False)
        Me.DS2400H_L4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Frame2400S.ResumeLayout(False)
        Me.Frame2400S.PerformLayout()
        Me.Frame2430.ResumeLayout(False)
        Me.Frame2430.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
