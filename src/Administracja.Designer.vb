Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Administracja
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.Klawisz_Karty = New System.Windows.Forms.Button
        Me.Klawisz_Archiwum = New System.Windows.Forms.Button
        Me.Klawisz_Pin = New System.Windows.Forms.Button
        Me.Klawisz_Konfiguracja = New System.Windows.Forms.Button
        Me.Klawisz_kopia_bazy = New System.Windows.Forms.Button
        Me.Klawisz_odzyskiwanie_bazy = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.Ramka_kopiowanie = New System.Windows.Forms.GroupBox
        Me.Kopiowanie_info = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.Ramka_kopiowanie.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 154
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(0, 765)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 153
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 152
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(863, 16)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_Koniec.TabIndex = 156
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'SerialPort1
        '
        '
        'Timer_otwieranie_formy
        '
        '
        'Klawisz_Karty
        '
        Me.Klawisz_Karty.Location = New System.Drawing.Point(11, 16)
        Me.Klawisz_Karty.Name = "Klawisz_Karty"
        Me.Klawisz_Karty.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_Karty.TabIndex = 157
        Me.Klawisz_Karty.Text = "Karty"
        Me.Klawisz_Karty.UseVisualStyleBackColor = True
        '
        'Klawisz_Archiwum
        '
        Me.Klawisz_Archiwum.Location = New System.Drawing.Point(153, 16)
        Me.Klawisz_Archiwum.Name = "Klawisz_Archiwum"
        Me.Klawisz_Archiwum.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_Archiwum.TabIndex = 158
        Me.Klawisz_Archiwum.Text = "Archiwum"
        Me.Klawisz_Archiwum.UseVisualStyleBackColor = True
        '
        'Klawisz_Pin
        '
        Me.Klawisz_Pin.Location = New System.Drawing.Point(579, 16)
        Me.Klawisz_Pin.Name = "Klawisz_Pin"
        Me.Klawisz_Pin.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_Pin.TabIndex = 159
        Me.Klawisz_Pin.Text = "Pin"
        Me.Klawisz_Pin.UseVisualStyleBackColor = True
        '
        'Klawisz_Konfiguracja
        '
        Me.Klawisz_Konfiguracja.Location = New System.Drawing.Point(721, 16)
        Me.Klawisz_Konfiguracja.Name = "Klawisz_Konfiguracja"
        Me.Klawisz_Konfiguracja.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_Konfiguracja.TabIndex = 160
        Me.Klawisz_Konfiguracja.Text = "Konfiguracja"
        Me.Klawisz_Konfiguracja.UseVisualStyleBackColor = True
        '
        'Klawisz_kopia_bazy
        '
        Me.Klawisz_kopia_bazy.Location = New System.Drawing.Point(295, 16)
        Me.Klawisz_kopia_bazy.Name = "Klawisz_kopia_bazy"
        Me.Klawisz_kopia_bazy.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_kopia_bazy.TabIndex = 161
        Me.Klawisz_kopia_bazy.Text = "Kopia bazy danych"
        Me.Klawisz_kopia_bazy.UseVisualStyleBackColor = True
        '
        'Klawisz_odzyskiwanie_bazy
        '
        Me.Klawisz_odzyskiwanie_bazy.Location = New System.Drawing.Point(437, 16)
        Me.Klawisz_odzyskiwanie_bazy.Name = "Klawisz_odzyskiwanie_bazy"
        Me.Klawisz_odzyskiwanie_bazy.Size = New System.Drawing.Size(130, 40)
        Me.Klawisz_odzyskiwanie_bazy.TabIndex = 162
        Me.Klawisz_odzyskiwanie_bazy.Text = "Odzyskiwanie bazy"
        Me.Klawisz_odzyskiwanie_bazy.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Klawisz_Karty)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Koniec)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Konfiguracja)
        Me.GroupBox1.Controls.Add(Me.Klawisz_odzyskiwanie_bazy)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Pin)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Archiwum)
        Me.GroupBox1.Controls.Add(Me.Klawisz_kopia_bazy)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 67)
        Me.GroupBox1.TabIndex = 163
        Me.GroupBox1.TabStop = False
        '
        'Tasma
        '
        Me.Tasma.Location = New System.Drawing.Point(11, 29)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(982, 18)
        Me.Tasma.TabIndex = 163
        '
        'Ramka_kopiowanie
        '
        Me.Ramka_kopiowanie.Controls.Add(Me.Kopiowanie_info)
        Me.Ramka_kopiowanie.Controls.Add(Me.Tasma)
        Me.Ramka_kopiowanie.Location = New System.Drawing.Point(9, 76)
        Me.Ramka_kopiowanie.Name = "Ramka_kopiowanie"
        Me.Ramka_kopiowanie.Size = New System.Drawing.Size(1004, 85)
        Me.Ramka_kopiowanie.TabIndex = 164
        Me.Ramka_kopiowanie.TabStop = False
        Me.Ramka_kopiowanie.Visible = False
        '
        'Kopiowanie_info
        '
        Me.Kopiowanie_info.AutoSize = True
        Me.Kopiowanie_info.Location = New System.Drawing.Point(8, 59)
        Me.Kopiowanie_info.Name = "Kopiowanie_info"
        Me.Kopiowanie_info.Size = New System.Drawing.Size(62, 13)
        Me.Kopiowanie_info.TabIndex = 164
        Me.Kopiowanie_info.Text = "Kopiowanie"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Administracja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1373, 876)
        Me.Controls.Add(Me.Ramka_kopiowanie)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "Administracja"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.Ramka_kopiowanie.ResumeLayout(False)
        Me.Ramka_kopiowanie.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents Klawisz_Karty As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Archiwum As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Pin As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Konfiguracja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_kopia_bazy As System.Windows.Forms.Button
    Friend WithEvents Klawisz_odzyskiwanie_bazy As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents Ramka_kopiowanie As System.Windows.Forms.GroupBox
    Friend WithEvents Kopiowanie_info As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
End Namespace
