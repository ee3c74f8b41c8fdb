Namespace Hotel
Partial Class Start
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Start))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Klawisz_Administracja = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Klawisz_Recepcja = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.RamkaPIN = New System.Windows.Forms.GroupBox
        Me.Klawisz_Czytaj_Pin = New System.Windows.Forms.Button
        Me.TextPin = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.NapisWersja = New System.Windows.Forms.Label
        Me.NiebieskaPlansza = New System.Windows.Forms.Label
        Me.RamkaSecure = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Klawisz_potwierdzenie = New System.Windows.Forms.Button
        Me.Text_info = New System.Windows.Forms.TextBox
        Me.Text_rozb = New System.Windows.Forms.TextBox
        Me.Text_blok = New System.Windows.Forms.TextBox
        Me.NapisRodzaj = New System.Windows.Forms.Label
        Me.TimerPinKod = New System.Windows.Forms.Timer(Me.components)
        Me.RamkaNowyPin = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextPowtorzPin = New System.Windows.Forms.TextBox
        Me.Klawisz_Zapisz_Pin = New System.Windows.Forms.Button
        Me.TextNowyPin = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.NapisSerwer = New System.Windows.Forms.Label
        Me.NapisZalogowany = New System.Windows.Forms.Label
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Ramka_Serwer = New System.Windows.Forms.GroupBox
        Me.txtNazwa_SQL = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Klawisz_zapisz_nazwe_serwera = New System.Windows.Forms.Button
        Me.txtNazwa_serwera = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Klawisz_test_recepcja_160 = New System.Windows.Forms.Button
        Me.Klawisz_test_recepcja_163 = New System.Windows.Forms.Button
        Me.Klawisz_test_recepcja_165 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.RamkaPIN.SuspendLayout()
        Me.RamkaSecure.SuspendLayout()
        Me.RamkaNowyPin.SuspendLayout()
        Me.Ramka_Serwer.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Klawisz_Administracja)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Pionowa1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Pionowa)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Koniec)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Recepcja)
        Me.GroupBox1.Location = New System.Drawing.Point(6, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1002, 67)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Klawisz_Administracja
        '
        Me.Klawisz_Administracja.Location = New System.Drawing.Point(475, 12)
        Me.Klawisz_Administracja.Name = "Klawisz_Administracja"
        Me.Klawisz_Administracja.Size = New System.Drawing.Size(328, 40)
        Me.Klawisz_Administracja.TabIndex = 155
        Me.Klawisz_Administracja.Text = "Administracja"
        Me.Klawisz_Administracja.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(904, 423)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 96)
        Me.Button2.TabIndex = 154
        Me.Button2.Text = "1022 ;710"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(-118, 478)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(1024, 41)
        Me.Button3.TabIndex = 153
        Me.Button3.Text = "0; 765"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1084, 699)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 151
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(62, 754)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 150
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1084, -11)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 149
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(839, 12)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(157, 40)
        Me.Klawisz_Koniec.TabIndex = 10
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Klawisz_Recepcja
        '
        Me.Klawisz_Recepcja.Location = New System.Drawing.Point(5, 12)
        Me.Klawisz_Recepcja.Name = "Klawisz_Recepcja"
        Me.Klawisz_Recepcja.Size = New System.Drawing.Size(422, 40)
        Me.Klawisz_Recepcja.TabIndex = 8
        Me.Klawisz_Recepcja.Text = "Recepcja"
        Me.Klawisz_Recepcja.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(1022, 710)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(58, 96)
        Me.Button5.TabIndex = 157
        Me.Button5.Text = "1022 ;710"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(0, 765)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(1024, 41)
        Me.Button6.TabIndex = 156
        Me.Button6.Text = "0; 765"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Button7
        '
        Me.Button7.Enabled = False
        Me.Button7.Location = New System.Drawing.Point(1022, 0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(58, 807)
        Me.Button7.TabIndex = 155
        Me.Button7.Text = "1022; 0"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'RamkaPIN
        '
        Me.RamkaPIN.BackColor = System.Drawing.SystemColors.Control
        Me.RamkaPIN.Controls.Add(Me.Klawisz_Czytaj_Pin)
        Me.RamkaPIN.Controls.Add(Me.TextPin)
        Me.RamkaPIN.Controls.Add(Me.Label1)
        Me.RamkaPIN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RamkaPIN.Location = New System.Drawing.Point(35, 162)
        Me.RamkaPIN.Name = "RamkaPIN"
        Me.RamkaPIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaPIN.Size = New System.Drawing.Size(882, 73)
        Me.RamkaPIN.TabIndex = 163
        Me.RamkaPIN.TabStop = False
        '
        'Klawisz_Czytaj_Pin
        '
        Me.Klawisz_Czytaj_Pin.BackColor = System.Drawing.SystemColors.Control
        Me.Klawisz_Czytaj_Pin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_Czytaj_Pin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_Czytaj_Pin.Location = New System.Drawing.Point(399, 19)
        Me.Klawisz_Czytaj_Pin.Name = "Klawisz_Czytaj_Pin"
        Me.Klawisz_Czytaj_Pin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_Czytaj_Pin.Size = New System.Drawing.Size(105, 41)
        Me.Klawisz_Czytaj_Pin.TabIndex = 20
        Me.Klawisz_Czytaj_Pin.Text = "Czytaj  F1"
        Me.Klawisz_Czytaj_Pin.UseVisualStyleBackColor = False
        '
        'TextPin
        '
        Me.TextPin.AcceptsReturn = True
        Me.TextPin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPin.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextPin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPin.Location = New System.Drawing.Point(97, 20)
        Me.TextPin.MaxLength = 10
        Me.TextPin.Name = "TextPin"
        Me.TextPin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPin.Size = New System.Drawing.Size(279, 39)
        Me.TextPin.TabIndex = 8
        Me.TextPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(64, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Pin kod"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NapisWersja
        '
        Me.NapisWersja.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisWersja.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisWersja.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisWersja.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisWersja.Location = New System.Drawing.Point(702, 676)
        Me.NapisWersja.Name = "NapisWersja"
        Me.NapisWersja.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisWersja.Size = New System.Drawing.Size(218, 25)
        Me.NapisWersja.TabIndex = 160
        Me.NapisWersja.Text = "wersja:"
        '
        'NiebieskaPlansza
        '
        Me.NiebieskaPlansza.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NiebieskaPlansza.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NiebieskaPlansza.Cursor = System.Windows.Forms.Cursors.Default
        Me.NiebieskaPlansza.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NiebieskaPlansza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NiebieskaPlansza.Location = New System.Drawing.Point(6, 78)
        Me.NiebieskaPlansza.Name = "NiebieskaPlansza"
        Me.NiebieskaPlansza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NiebieskaPlansza.Size = New System.Drawing.Size(1002, 632)
        Me.NiebieskaPlansza.TabIndex = 161
        '
        'RamkaSecure
        '
        Me.RamkaSecure.BackColor = System.Drawing.SystemColors.Control
        Me.RamkaSecure.Controls.Add(Me.Label4)
        Me.RamkaSecure.Controls.Add(Me.Label3)
        Me.RamkaSecure.Controls.Add(Me.Label2)
        Me.RamkaSecure.Controls.Add(Me.Klawisz_potwierdzenie)
        Me.RamkaSecure.Controls.Add(Me.Text_info)
        Me.RamkaSecure.Controls.Add(Me.Text_rozb)
        Me.RamkaSecure.Controls.Add(Me.Text_blok)
        Me.RamkaSecure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RamkaSecure.Location = New System.Drawing.Point(35, 83)
        Me.RamkaSecure.Name = "RamkaSecure"
        Me.RamkaSecure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaSecure.Size = New System.Drawing.Size(882, 73)
        Me.RamkaSecure.TabIndex = 164
        Me.RamkaSecure.TabStop = False
        Me.RamkaSecure.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(571, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(247, 14)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "proszę skontaktować się telefonicznie"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(571, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(204, 14)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "z firmą ""Zalvanix""  (00) 555-01-00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(571, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 14)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "ta kopia programu nie została zarejestrowana"
        '
        'Klawisz_potwierdzenie
        '
        Me.Klawisz_potwierdzenie.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_potwierdzenie.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_potwierdzenie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Klawisz_potwierdzenie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_potwierdzenie.Location = New System.Drawing.Point(399, 19)
        Me.Klawisz_potwierdzenie.Name = "Klawisz_potwierdzenie"
        Me.Klawisz_potwierdzenie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_potwierdzenie.Size = New System.Drawing.Size(105, 40)
        Me.Klawisz_potwierdzenie.TabIndex = 14
        Me.Klawisz_potwierdzenie.Text = "OK"
        Me.Klawisz_potwierdzenie.UseVisualStyleBackColor = False
        '
        'Text_info
        '
        Me.Text_info.AcceptsReturn = True
        Me.Text_info.BackColor = System.Drawing.SystemColors.Control
        Me.Text_info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_info.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_info.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_info.Location = New System.Drawing.Point(35, 96)
        Me.Text_info.MaxLength = 6
        Me.Text_info.Name = "Text_info"
        Me.Text_info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_info.Size = New System.Drawing.Size(545, 13)
        Me.Text_info.TabIndex = 13
        Me.Text_info.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_rozb
        '
        Me.Text_rozb.AcceptsReturn = True
        Me.Text_rozb.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_rozb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_rozb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text_rozb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_rozb.Location = New System.Drawing.Point(201, 25)
        Me.Text_rozb.MaxLength = 6
        Me.Text_rozb.Name = "Text_rozb"
        Me.Text_rozb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_rozb.Size = New System.Drawing.Size(157, 26)
        Me.Text_rozb.TabIndex = 12
        Me.Text_rozb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_blok
        '
        Me.Text_blok.AcceptsReturn = True
        Me.Text_blok.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_blok.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_blok.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text_blok.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_blok.Location = New System.Drawing.Point(12, 25)
        Me.Text_blok.MaxLength = 6
        Me.Text_blok.Name = "Text_blok"
        Me.Text_blok.ReadOnly = True
        Me.Text_blok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_blok.Size = New System.Drawing.Size(157, 26)
        Me.Text_blok.TabIndex = 11
        Me.Text_blok.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NapisRodzaj
        '
        Me.NapisRodzaj.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisRodzaj.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisRodzaj.Font = New System.Drawing.Font("Verdana", 36.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisRodzaj.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisRodzaj.Location = New System.Drawing.Point(528, 521)
        Me.NapisRodzaj.Name = "NapisRodzaj"
        Me.NapisRodzaj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisRodzaj.Size = New System.Drawing.Size(474, 82)
        Me.NapisRodzaj.TabIndex = 165
        Me.NapisRodzaj.Text = "Hotel"
        '
        'TimerPinKod
        '
        Me.TimerPinKod.Interval = 1000
        '
        'RamkaNowyPin
        '
        Me.RamkaNowyPin.BackColor = System.Drawing.SystemColors.Control
        Me.RamkaNowyPin.Controls.Add(Me.Label7)
        Me.RamkaNowyPin.Controls.Add(Me.Label6)
        Me.RamkaNowyPin.Controls.Add(Me.TextPowtorzPin)
        Me.RamkaNowyPin.Controls.Add(Me.Klawisz_Zapisz_Pin)
        Me.RamkaNowyPin.Controls.Add(Me.TextNowyPin)
        Me.RamkaNowyPin.Controls.Add(Me.Label5)
        Me.RamkaNowyPin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RamkaNowyPin.Location = New System.Drawing.Point(35, 241)
        Me.RamkaNowyPin.Name = "RamkaNowyPin"
        Me.RamkaNowyPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaNowyPin.Size = New System.Drawing.Size(882, 175)
        Me.RamkaNowyPin.TabIndex = 164
        Me.RamkaNowyPin.TabStop = False
        Me.RamkaNowyPin.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Enabled = False
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(85, 17)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Powtórz"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(342, 14)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "PIN może mieć maksymalnie 10 znaków (cyfry i litery)"
        '
        'TextPowtorzPin
        '
        Me.TextPowtorzPin.AcceptsReturn = True
        Me.TextPowtorzPin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPowtorzPin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPowtorzPin.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextPowtorzPin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPowtorzPin.Location = New System.Drawing.Point(97, 75)
        Me.TextPowtorzPin.MaxLength = 10
        Me.TextPowtorzPin.Name = "TextPowtorzPin"
        Me.TextPowtorzPin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPowtorzPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPowtorzPin.Size = New System.Drawing.Size(279, 39)
        Me.TextPowtorzPin.TabIndex = 21
        Me.TextPowtorzPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Zapisz_Pin
        '
        Me.Klawisz_Zapisz_Pin.BackColor = System.Drawing.SystemColors.Control
        Me.Klawisz_Zapisz_Pin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_Zapisz_Pin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_Zapisz_Pin.Location = New System.Drawing.Point(399, 20)
        Me.Klawisz_Zapisz_Pin.Name = "Klawisz_Zapisz_Pin"
        Me.Klawisz_Zapisz_Pin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_Zapisz_Pin.Size = New System.Drawing.Size(105, 41)
        Me.Klawisz_Zapisz_Pin.TabIndex = 20
        Me.Klawisz_Zapisz_Pin.Text = "Zapisz PIN"
        Me.Klawisz_Zapisz_Pin.UseVisualStyleBackColor = False
        '
        'TextNowyPin
        '
        Me.TextNowyPin.AcceptsReturn = True
        Me.TextNowyPin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextNowyPin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextNowyPin.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextNowyPin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextNowyPin.Location = New System.Drawing.Point(97, 20)
        Me.TextNowyPin.MaxLength = 10
        Me.TextNowyPin.Name = "TextNowyPin"
        Me.TextNowyPin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextNowyPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextNowyPin.Size = New System.Drawing.Size(279, 39)
        Me.TextNowyPin.TabIndex = 8
        Me.TextNowyPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(85, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Nowy PIN"
        '
        'NapisSerwer
        '
        Me.NapisSerwer.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisSerwer.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisSerwer.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisSerwer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisSerwer.Location = New System.Drawing.Point(12, 642)
        Me.NapisSerwer.Name = "NapisSerwer"
        Me.NapisSerwer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisSerwer.Size = New System.Drawing.Size(527, 25)
        Me.NapisSerwer.TabIndex = 168
        Me.NapisSerwer.Text = "serwer:"
        '
        'NapisZalogowany
        '
        Me.NapisZalogowany.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisZalogowany.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisZalogowany.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisZalogowany.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisZalogowany.Location = New System.Drawing.Point(12, 676)
        Me.NapisZalogowany.Name = "NapisZalogowany"
        Me.NapisZalogowany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisZalogowany.Size = New System.Drawing.Size(527, 25)
        Me.NapisZalogowany.TabIndex = 169
        Me.NapisZalogowany.Text = "zalogowany:"
        '
        'Ramka_Serwer
        '
        Me.Ramka_Serwer.BackColor = System.Drawing.SystemColors.Control
        Me.Ramka_Serwer.Controls.Add(Me.txtNazwa_SQL)
        Me.Ramka_Serwer.Controls.Add(Me.Label9)
        Me.Ramka_Serwer.Controls.Add(Me.Klawisz_zapisz_nazwe_serwera)
        Me.Ramka_Serwer.Controls.Add(Me.txtNazwa_serwera)
        Me.Ramka_Serwer.Controls.Add(Me.Label8)
        Me.Ramka_Serwer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ramka_Serwer.Location = New System.Drawing.Point(35, 422)
        Me.Ramka_Serwer.Name = "Ramka_Serwer"
        Me.Ramka_Serwer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ramka_Serwer.Size = New System.Drawing.Size(882, 109)
        Me.Ramka_Serwer.TabIndex = 186
        Me.Ramka_Serwer.TabStop = False
        Me.Ramka_Serwer.Visible = False
        '
        'txtNazwa_SQL
        '
        Me.txtNazwa_SQL.AcceptsReturn = True
        Me.txtNazwa_SQL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNazwa_SQL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNazwa_SQL.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa_SQL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNazwa_SQL.Location = New System.Drawing.Point(257, 57)
        Me.txtNazwa_SQL.MaxLength = 100
        Me.txtNazwa_SQL.Name = "txtNazwa_SQL"
        Me.txtNazwa_SQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa_SQL.Size = New System.Drawing.Size(350, 23)
        Me.txtNazwa_SQL.TabIndex = 22
        Me.txtNazwa_SQL.Text = "SQLEXPRESS"
        Me.txtNazwa_SQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(48, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(187, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "nazwa SQL"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Klawisz_zapisz_nazwe_serwera
        '
        Me.Klawisz_zapisz_nazwe_serwera.BackColor = System.Drawing.SystemColors.Control
        Me.Klawisz_zapisz_nazwe_serwera.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_zapisz_nazwe_serwera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_zapisz_nazwe_serwera.Location = New System.Drawing.Point(635, 34)
        Me.Klawisz_zapisz_nazwe_serwera.Name = "Klawisz_zapisz_nazwe_serwera"
        Me.Klawisz_zapisz_nazwe_serwera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_zapisz_nazwe_serwera.Size = New System.Drawing.Size(124, 30)
        Me.Klawisz_zapisz_nazwe_serwera.TabIndex = 20
        Me.Klawisz_zapisz_nazwe_serwera.Text = "Zapisz"
        Me.Klawisz_zapisz_nazwe_serwera.UseVisualStyleBackColor = False
        '
        'txtNazwa_serwera
        '
        Me.txtNazwa_serwera.AcceptsReturn = True
        Me.txtNazwa_serwera.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNazwa_serwera.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNazwa_serwera.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa_serwera.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNazwa_serwera.Location = New System.Drawing.Point(257, 20)
        Me.txtNazwa_serwera.MaxLength = 100
        Me.txtNazwa_serwera.Name = "txtNazwa_serwera"
        Me.txtNazwa_serwera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa_serwera.Size = New System.Drawing.Size(350, 23)
        Me.txtNazwa_serwera.TabIndex = 8
        Me.txtNazwa_serwera.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Enabled = False
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(48, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(187, 17)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "nazwa serwera baz SQL"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Klawisz_test_recepcja_160
        '
        Me.Klawisz_test_recepcja_160.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Klawisz_test_recepcja_160.Location = New System.Drawing.Point(11, 50)
        Me.Klawisz_test_recepcja_160.Name = "Klawisz_test_recepcja_160"
        Me.Klawisz_test_recepcja_160.Size = New System.Drawing.Size(260, 45)
        Me.Klawisz_test_recepcja_160.TabIndex = 188
        Me.Klawisz_test_recepcja_160.Text = "GS-160"
        Me.Klawisz_test_recepcja_160.UseVisualStyleBackColor = False
        Me.Klawisz_test_recepcja_160.Visible = False
        '
        'Klawisz_test_recepcja_163
        '
        Me.Klawisz_test_recepcja_163.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Klawisz_test_recepcja_163.Location = New System.Drawing.Point(279, 50)
        Me.Klawisz_test_recepcja_163.Name = "Klawisz_test_recepcja_163"
        Me.Klawisz_test_recepcja_163.Size = New System.Drawing.Size(260, 45)
        Me.Klawisz_test_recepcja_163.TabIndex = 189
        Me.Klawisz_test_recepcja_163.Text = "GS-163"
        Me.Klawisz_test_recepcja_163.UseVisualStyleBackColor = False
        Me.Klawisz_test_recepcja_163.Visible = False
        '
        'Klawisz_test_recepcja_165
        '
        Me.Klawisz_test_recepcja_165.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Klawisz_test_recepcja_165.Location = New System.Drawing.Point(547, 50)
        Me.Klawisz_test_recepcja_165.Name = "Klawisz_test_recepcja_165"
        Me.Klawisz_test_recepcja_165.Size = New System.Drawing.Size(260, 45)
        Me.Klawisz_test_recepcja_165.TabIndex = 190
        Me.Klawisz_test_recepcja_165.Text = "GS-165"
        Me.Klawisz_test_recepcja_165.UseVisualStyleBackColor = False
        Me.Klawisz_test_recepcja_165.Visible = False
        '
        'Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1512, 836)
        Me.Controls.Add(Me.Klawisz_test_recepcja_163)
        Me.Controls.Add(Me.Klawisz_test_recepcja_165)
        Me.Controls.Add(Me.Klawisz_test_recepcja_160)
        Me.Controls.Add(Me.Ramka_Serwer)
        Me.Controls.Add(Me.NapisZalogowany)
        Me.Controls.Add(Me.NapisSerwer)
        Me.Controls.Add(Me.RamkaNowyPin)
        Me.Controls.Add(Me.RamkaSecure)
        Me.Controls.Add(Me.NapisRodzaj)
        Me.Controls.Add(Me.RamkaPIN)
        Me.Controls.Add(Me.NapisWersja)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.NiebieskaPlansza)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Start"
        Me.Text = "Hotel"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.RamkaPIN.ResumeLayout(False)
        Me.RamkaPIN.PerformLayout()
        Me.RamkaSecure.ResumeLayout(False)
        Me.RamkaSecure.PerformLayout()
        Me.RamkaNowyPin.ResumeLayout(False)
        Me.RamkaNowyPin.PerformLayout()
        Me.Ramka_Serwer.ResumeLayout(False)
        Me.Ramka_Serwer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
