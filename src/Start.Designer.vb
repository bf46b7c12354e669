<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Start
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Start))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Klawisz_Konfiguracja = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Klawisz_Archiwum = New System.Windows.Forms.Button
        Me.Klawisz_Zdarzenia = New System.Windows.Forms.Button
        Me.Klawisz_Karty = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.RamkaSecure = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Klawisz_potwierdzenie = New System.Windows.Forms.Button
        Me.Text_info = New System.Windows.Forms.TextBox
        Me.Text_rozb = New System.Windows.Forms.TextBox
        Me.Text_blok = New System.Windows.Forms.TextBox
        Me.NiebieskaPlansza = New System.Windows.Forms.Label
        Me.NapisRodzaj = New System.Windows.Forms.Label
        Me.SerialPortCzytnik = New System.IO.Ports.SerialPort(Me.components)
        Me.TimerPinKod = New System.Windows.Forms.Timer(Me.components)
        Me.NapisWersja = New System.Windows.Forms.Label
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Otworz_plik = New System.Windows.Forms.OpenFileDialog
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.RamkaSecure.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Pionowa1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Pionowa)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Konfiguracja)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Koniec)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Archiwum)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Zdarzenia)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Karty)
        Me.GroupBox1.Location = New System.Drawing.Point(6, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(789, 67)
        Me.GroupBox1.TabIndex = 170
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(903, 425)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 96)
        Me.Button2.TabIndex = 154
        Me.Button2.Text = "1022 ;710"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(-119, 480)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(1024, 41)
        Me.Button3.TabIndex = 153
        Me.Button3.Text = "0; 765"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1083, 701)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 151
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(61, 756)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 150
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1083, -9)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 149
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        '
        'Klawisz_Konfiguracja
        '
        Me.Klawisz_Konfiguracja.Location = New System.Drawing.Point(477, 14)
        Me.Klawisz_Konfiguracja.Name = "Klawisz_Konfiguracja"
        Me.Klawisz_Konfiguracja.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Konfiguracja.TabIndex = 11
        Me.Klawisz_Konfiguracja.Text = "Konfiguracja"
        Me.Klawisz_Konfiguracja.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(634, 14)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Koniec.TabIndex = 10
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Klawisz_Archiwum
        '
        Me.Klawisz_Archiwum.Location = New System.Drawing.Point(320, 14)
        Me.Klawisz_Archiwum.Name = "Klawisz_Archiwum"
        Me.Klawisz_Archiwum.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Archiwum.TabIndex = 8
        Me.Klawisz_Archiwum.Text = "Archiwum"
        Me.Klawisz_Archiwum.UseVisualStyleBackColor = True
        '
        'Klawisz_Zdarzenia
        '
        Me.Klawisz_Zdarzenia.Location = New System.Drawing.Point(163, 14)
        Me.Klawisz_Zdarzenia.Name = "Klawisz_Zdarzenia"
        Me.Klawisz_Zdarzenia.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Zdarzenia.TabIndex = 8
        Me.Klawisz_Zdarzenia.Text = "Zdarzenia"
        Me.Klawisz_Zdarzenia.UseVisualStyleBackColor = True
        '
        'Klawisz_Karty
        '
        Me.Klawisz_Karty.Location = New System.Drawing.Point(6, 14)
        Me.Klawisz_Karty.Name = "Klawisz_Karty"
        Me.Klawisz_Karty.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Karty.TabIndex = 8
        Me.Klawisz_Karty.Text = "Karty"
        Me.Klawisz_Karty.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(320, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(247, 14)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "proszę skontaktować się telefonicznie"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(320, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(204, 14)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "z firmą ""Zalvanix""  (00) 000-00-00"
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
        Me.RamkaSecure.Location = New System.Drawing.Point(8, 83)
        Me.RamkaSecure.Name = "RamkaSecure"
        Me.RamkaSecure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaSecure.Size = New System.Drawing.Size(637, 73)
        Me.RamkaSecure.TabIndex = 177
        Me.RamkaSecure.TabStop = False
        Me.RamkaSecure.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(320, 16)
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
        Me.Klawisz_potwierdzenie.Location = New System.Drawing.Point(258, 19)
        Me.Klawisz_potwierdzenie.Name = "Klawisz_potwierdzenie"
        Me.Klawisz_potwierdzenie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_potwierdzenie.Size = New System.Drawing.Size(58, 40)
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
        Me.Text_info.Location = New System.Drawing.Point(34, 98)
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
        Me.Text_rozb.Location = New System.Drawing.Point(131, 27)
        Me.Text_rozb.MaxLength = 6
        Me.Text_rozb.Name = "Text_rozb"
        Me.Text_rozb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_rozb.Size = New System.Drawing.Size(124, 26)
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
        Me.Text_blok.Location = New System.Drawing.Point(4, 27)
        Me.Text_blok.MaxLength = 6
        Me.Text_blok.Name = "Text_blok"
        Me.Text_blok.ReadOnly = True
        Me.Text_blok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_blok.Size = New System.Drawing.Size(124, 26)
        Me.Text_blok.TabIndex = 11
        Me.Text_blok.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.NiebieskaPlansza.Size = New System.Drawing.Size(790, 519)
        Me.NiebieskaPlansza.TabIndex = 175
        '
        'NapisRodzaj
        '
        Me.NapisRodzaj.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisRodzaj.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisRodzaj.Font = New System.Drawing.Font("Verdana", 48.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisRodzaj.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisRodzaj.Location = New System.Drawing.Point(496, 483)
        Me.NapisRodzaj.Name = "NapisRodzaj"
        Me.NapisRodzaj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisRodzaj.Size = New System.Drawing.Size(269, 90)
        Me.NapisRodzaj.TabIndex = 179
        Me.NapisRodzaj.Text = "KD-30"
        '
        'TimerPinKod
        '
        Me.TimerPinKod.Interval = 1000
        '
        'NapisWersja
        '
        Me.NapisWersja.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisWersja.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisWersja.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisWersja.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisWersja.Location = New System.Drawing.Point(12, 561)
        Me.NapisWersja.Name = "NapisWersja"
        Me.NapisWersja.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisWersja.Size = New System.Drawing.Size(304, 25)
        Me.NapisWersja.TabIndex = 174
        Me.NapisWersja.Text = "wersja:"
        '
        'Timer_otwieranie_formy
        '
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(1022, 710)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(58, 96)
        Me.Button5.TabIndex = 173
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
        Me.Button6.TabIndex = 172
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
        Me.Button7.TabIndex = 171
        Me.Button7.Text = "1022; 0"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(800, 0)
        Me.Button4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(58, 805)
        Me.Button4.TabIndex = 194
        Me.Button4.Text = "1022; 0"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button8
        '
        Me.Button8.Enabled = False
        Me.Button8.Location = New System.Drawing.Point(0, 600)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(1024, 41)
        Me.Button8.TabIndex = 225
        Me.Button8.Text = "0; 600"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1838, 1092)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.RamkaSecure)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.NapisRodzaj)
        Me.Controls.Add(Me.NapisWersja)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.NiebieskaPlansza)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Start"
        Me.Text = "KD-30"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.RamkaSecure.ResumeLayout(False)
        Me.RamkaSecure.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Konfiguracja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Archiwum As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zdarzenia As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Karty As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents RamkaSecure As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Klawisz_potwierdzenie As System.Windows.Forms.Button
    Public WithEvents Text_info As System.Windows.Forms.TextBox
    Public WithEvents Text_rozb As System.Windows.Forms.TextBox
    Public WithEvents Text_blok As System.Windows.Forms.TextBox
    Public WithEvents NiebieskaPlansza As System.Windows.Forms.Label
    Public WithEvents NapisRodzaj As System.Windows.Forms.Label
    Friend WithEvents SerialPortCzytnik As System.IO.Ports.SerialPort
    Friend WithEvents TimerPinKod As System.Windows.Forms.Timer
    Public WithEvents NapisWersja As System.Windows.Forms.Label
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Otworz_plik As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
End Class
