Partial Class Konfiguracja
    Inherits System.Windows.Forms.Form

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to modyfikować, używając Projektanta formularzy systemu Windows. 
    '(Wyklucz modyfikowanie za pomocą edytora kodu).
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Konfiguracja))
        Me.Parametr = New System.Windows.Forms.DataGridView()
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Godzina = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Urzadzenie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pusty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button()
        Me.Tasma = New System.Windows.Forms.ProgressBar()
        Me.Nazwa_urzadzenia = New System.Windows.Forms.TextBox()
        Me.Klawisz_Zmien_IP = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Klawisz_Ustaw_czas = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Do_dnia = New System.Windows.Forms.DateTimePicker()
        Me.Klawisz_Usun_raporty = New System.Windows.Forms.Button()
        Me.Klawisz_usun_linie = New System.Windows.Forms.Button()
        Me.Klawisz_Dodaj_linie = New System.Windows.Forms.Button()
        Me.FrameTR = New System.Windows.Forms.GroupBox()
        Me.KodIP = New System.Windows.Forms.TextBox()
        Me.FrmParametry = New System.Windows.Forms.GroupBox()
        Me.Timer_kasowanie_kart = New System.Windows.Forms.Timer(Me.components)
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.cboPort = New System.Windows.Forms.ComboBox()
        Me.FrameKD4 = New System.Windows.Forms.GroupBox()
        Me.ramka_LD4_przejscia = New System.Windows.Forms.GroupBox()
        Me.KD4_przek4 = New System.Windows.Forms.ComboBox()
        Me.KD4_przek3 = New System.Windows.Forms.ComboBox()
        Me.KD4_przek2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.KD4_przek1 = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.KD4Ln3 = New System.Windows.Forms.TextBox()
        Me.KD4Ln2 = New System.Windows.Forms.TextBox()
        Me.KD4Ln1 = New System.Windows.Forms.TextBox()
        Me.KD4Ln0 = New System.Windows.Forms.TextBox()
        Me.KD4_kasowanie_kart = New System.Windows.Forms.Button()
        Me.KD4_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Fr_klawisze.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FrameTR.SuspendLayout()
        Me.FrmParametry.SuspendLayout()
        Me.FrameKD4.SuspendLayout()
        Me.ramka_LD4_przejscia.SuspendLayout()
        Me.SuspendLayout()
        '
        'Parametr
        '
        Me.Parametr.AllowUserToAddRows = False
        Me.Parametr.AllowUserToDeleteRows = False
        Me.Parametr.AllowUserToResizeColumns = False
        Me.Parametr.AllowUserToResizeRows = False
        Me.Parametr.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Parametr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Parametr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.Parametr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Parametr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Linia, Me.Nazwa, Me.Status, Me.Data, Me.Godzina, Me.Urzadzenie, Me.Pusty})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Parametr.DefaultCellStyle = DataGridViewCellStyle1
        Me.Parametr.Location = New System.Drawing.Point(6, 134)
        Me.Parametr.MultiSelect = False
        Me.Parametr.Name = "Parametr"
        Me.Parametr.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Parametr.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.Parametr.RowHeadersVisible = False
        Me.Parametr.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.Parametr.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.Parametr.RowTemplate.Height = 18
        Me.Parametr.RowTemplate.ReadOnly = True
        Me.Parametr.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Parametr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Parametr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Parametr.ShowCellToolTips = False
        Me.Parametr.Size = New System.Drawing.Size(494, 463)
        Me.Parametr.TabIndex = 210
        '
        'Linia
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Linia.DefaultCellStyle = DataGridViewCellStyle3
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle4
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwa.Width = 200
        '
        'Status
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status.DefaultCellStyle = DataGridViewCellStyle5
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Status.Width = 40
        '
        'Data
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle7
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 70
        '
        'Godzina
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godzina.DefaultCellStyle = DataGridViewCellStyle8
        Me.Godzina.HeaderText = "Godzina"
        Me.Godzina.Name = "Godzina"
        Me.Godzina.ReadOnly = True
        Me.Godzina.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Godzina.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Godzina.Width = 60
        '
        'Urzadzenie
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Urzadzenie.DefaultCellStyle = DataGridViewCellStyle9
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
        'Klawisz_Anuluj
        '
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(149, 14)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(140, 40)
        Me.Klawisz_Anuluj.TabIndex = 100
        Me.Klawisz_Anuluj.Text = "Anuluj"
        Me.Klawisz_Anuluj.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Nazwa"
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(4, 14)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(140, 40)
        Me.Klawisz_Zapisz.TabIndex = 99
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(6, 66)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(495, 15)
        Me.Tasma.TabIndex = 201
        '
        'Nazwa_urzadzenia
        '
        Me.Nazwa_urzadzenia.Location = New System.Drawing.Point(54, 64)
        Me.Nazwa_urzadzenia.MaxLength = 20
        Me.Nazwa_urzadzenia.Name = "Nazwa_urzadzenia"
        Me.Nazwa_urzadzenia.Size = New System.Drawing.Size(235, 20)
        Me.Nazwa_urzadzenia.TabIndex = 2
        Me.Nazwa_urzadzenia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Zmien_IP
        '
        Me.Klawisz_Zmien_IP.Location = New System.Drawing.Point(377, 13)
        Me.Klawisz_Zmien_IP.Name = "Klawisz_Zmien_IP"
        Me.Klawisz_Zmien_IP.Size = New System.Drawing.Size(108, 30)
        Me.Klawisz_Zmien_IP.TabIndex = 71
        Me.Klawisz_Zmien_IP.Text = "Zmień IP"
        Me.Klawisz_Zmien_IP.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(325, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "adres IP"
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(670, 12)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(111, 40)
        Me.Klawisz_Koniec.TabIndex = 60
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Klawisz_Ustaw_czas
        '
        Me.Klawisz_Ustaw_czas.Location = New System.Drawing.Point(212, 13)
        Me.Klawisz_Ustaw_czas.Name = "Klawisz_Ustaw_czas"
        Me.Klawisz_Ustaw_czas.Size = New System.Drawing.Size(100, 40)
        Me.Klawisz_Ustaw_czas.TabIndex = 74
        Me.Klawisz_Ustaw_czas.Text = "Ustaw czas"
        Me.Klawisz_Ustaw_czas.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(0, 765)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(1024, 41)
        Me.Button2.TabIndex = 206
        Me.Button2.Text = "0; 765"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 205
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Ustaw_czas)
        Me.Fr_klawisze.Controls.Add(Me.GroupBox1)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_usun_linie)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Dodaj_linie)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Koniec)
        Me.Fr_klawisze.Location = New System.Drawing.Point(6, 0)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Size = New System.Drawing.Size(788, 64)
        Me.Fr_klawisze.TabIndex = 200
        Me.Fr_klawisze.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Do_dnia)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Usun_raporty)
        Me.GroupBox1.Location = New System.Drawing.Point(322, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(176, 48)
        Me.GroupBox1.TabIndex = 216
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Usuń raporty starsze niż"
        '
        'Do_dnia
        '
        Me.Do_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Do_dnia.Location = New System.Drawing.Point(5, 21)
        Me.Do_dnia.Name = "Do_dnia"
        Me.Do_dnia.Size = New System.Drawing.Size(102, 20)
        Me.Do_dnia.TabIndex = 173
        '
        'Klawisz_Usun_raporty
        '
        Me.Klawisz_Usun_raporty.Location = New System.Drawing.Point(112, 14)
        Me.Klawisz_Usun_raporty.Name = "Klawisz_Usun_raporty"
        Me.Klawisz_Usun_raporty.Size = New System.Drawing.Size(60, 30)
        Me.Klawisz_Usun_raporty.TabIndex = 74
        Me.Klawisz_Usun_raporty.Text = "Usuń"
        Me.Klawisz_Usun_raporty.UseVisualStyleBackColor = True
        '
        'Klawisz_usun_linie
        '
        Me.Klawisz_usun_linie.Location = New System.Drawing.Point(109, 13)
        Me.Klawisz_usun_linie.Name = "Klawisz_usun_linie"
        Me.Klawisz_usun_linie.Size = New System.Drawing.Size(100, 40)
        Me.Klawisz_usun_linie.TabIndex = 73
        Me.Klawisz_usun_linie.Text = "Usuń kontroler"
        Me.Klawisz_usun_linie.UseVisualStyleBackColor = True
        '
        'Klawisz_Dodaj_linie
        '
        Me.Klawisz_Dodaj_linie.Location = New System.Drawing.Point(6, 13)
        Me.Klawisz_Dodaj_linie.Name = "Klawisz_Dodaj_linie"
        Me.Klawisz_Dodaj_linie.Size = New System.Drawing.Size(100, 40)
        Me.Klawisz_Dodaj_linie.TabIndex = 72
        Me.Klawisz_Dodaj_linie.Text = "Dodaj kontroler"
        Me.Klawisz_Dodaj_linie.UseVisualStyleBackColor = True
        '
        'FrameTR
        '
        Me.FrameTR.Controls.Add(Me.Klawisz_Zmien_IP)
        Me.FrameTR.Controls.Add(Me.Label3)
        Me.FrameTR.Controls.Add(Me.KodIP)
        Me.FrameTR.Location = New System.Drawing.Point(6, 78)
        Me.FrameTR.Name = "FrameTR"
        Me.FrameTR.Size = New System.Drawing.Size(494, 49)
        Me.FrameTR.TabIndex = 203
        Me.FrameTR.TabStop = False
        '
        'KodIP
        '
        Me.KodIP.Location = New System.Drawing.Point(191, 17)
        Me.KodIP.MaxLength = 15
        Me.KodIP.Name = "KodIP"
        Me.KodIP.Size = New System.Drawing.Size(118, 20)
        Me.KodIP.TabIndex = 7
        Me.KodIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FrmParametry
        '
        Me.FrmParametry.Controls.Add(Me.Klawisz_Anuluj)
        Me.FrmParametry.Controls.Add(Me.Klawisz_Zapisz)
        Me.FrmParametry.Controls.Add(Me.Label1)
        Me.FrmParametry.Controls.Add(Me.Nazwa_urzadzenia)
        Me.FrmParametry.Location = New System.Drawing.Point(505, 64)
        Me.FrmParametry.Name = "FrmParametry"
        Me.FrmParametry.Size = New System.Drawing.Size(292, 107)
        Me.FrmParametry.TabIndex = 202
        Me.FrmParametry.TabStop = False
        '
        'Timer_kasowanie_kart
        '
        Me.Timer_kasowanie_kart.Interval = 1000
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 204
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'cboPort
        '
        Me.cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPort.FormattingEnabled = True
        Me.cboPort.Location = New System.Drawing.Point(1028, 8)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.Size = New System.Drawing.Size(47, 21)
        Me.cboPort.TabIndex = 215
        Me.cboPort.Visible = False
        '
        'FrameKD4
        '
        Me.FrameKD4.Controls.Add(Me.ramka_LD4_przejscia)
        Me.FrameKD4.Controls.Add(Me.KD4_kasowanie_kart)
        Me.FrameKD4.Controls.Add(Me.KD4_kasowanie_zdarzen)
        Me.FrameKD4.Location = New System.Drawing.Point(505, 175)
        Me.FrameKD4.Name = "FrameKD4"
        Me.FrameKD4.Size = New System.Drawing.Size(292, 422)
        Me.FrameKD4.TabIndex = 221
        Me.FrameKD4.TabStop = False
        Me.FrameKD4.Text = "KD-4"
        Me.FrameKD4.Visible = False
        '
        'ramka_LD4_przejscia
        '
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4_przek4)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4_przek3)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4_przek2)
        Me.ramka_LD4_przejscia.Controls.Add(Me.Label2)
        Me.ramka_LD4_przejscia.Controls.Add(Me.Label45)
        Me.ramka_LD4_przejscia.Controls.Add(Me.Label36)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4_przek1)
        Me.ramka_LD4_przejscia.Controls.Add(Me.Label37)
        Me.ramka_LD4_przejscia.Controls.Add(Me.Label38)
        Me.ramka_LD4_przejscia.Controls.Add(Me.Label39)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4Ln3)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4Ln2)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4Ln1)
        Me.ramka_LD4_przejscia.Controls.Add(Me.KD4Ln0)
        Me.ramka_LD4_przejscia.Location = New System.Drawing.Point(7, 24)
        Me.ramka_LD4_przejscia.Name = "ramka_LD4_przejscia"
        Me.ramka_LD4_przejscia.Size = New System.Drawing.Size(275, 161)
        Me.ramka_LD4_przejscia.TabIndex = 204
        Me.ramka_LD4_przejscia.TabStop = False
        '
        'KD4_przek4
        '
        Me.KD4_przek4.FormattingEnabled = True
        Me.KD4_przek4.Location = New System.Drawing.Point(230, 129)
        Me.KD4_przek4.Name = "KD4_przek4"
        Me.KD4_przek4.Size = New System.Drawing.Size(38, 21)
        Me.KD4_przek4.TabIndex = 202
        '
        'KD4_przek3
        '
        Me.KD4_przek3.FormattingEnabled = True
        Me.KD4_przek3.Location = New System.Drawing.Point(230, 96)
        Me.KD4_przek3.Name = "KD4_przek3"
        Me.KD4_przek3.Size = New System.Drawing.Size(38, 21)
        Me.KD4_przek3.TabIndex = 201
        '
        'KD4_przek2
        '
        Me.KD4_przek2.FormattingEnabled = True
        Me.KD4_przek2.Location = New System.Drawing.Point(230, 63)
        Me.KD4_przek2.Name = "KD4_przek2"
        Me.KD4_przek2.Size = New System.Drawing.Size(38, 21)
        Me.KD4_przek2.TabIndex = 200
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(70, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 199
        Me.Label2.Text = "nazwa"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(199, 12)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 13)
        Me.Label45.TabIndex = 70
        Me.Label45.Text = "czas otwarcia"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 134)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(19, 13)
        Me.Label36.TabIndex = 198
        Me.Label36.Text = "L4"
        '
        'KD4_przek1
        '
        Me.KD4_przek1.FormattingEnabled = True
        Me.KD4_przek1.Location = New System.Drawing.Point(230, 30)
        Me.KD4_przek1.Name = "KD4_przek1"
        Me.KD4_przek1.Size = New System.Drawing.Size(38, 21)
        Me.KD4_przek1.TabIndex = 72
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 101)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(19, 13)
        Me.Label37.TabIndex = 197
        Me.Label37.Text = "L3"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(3, 68)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(19, 13)
        Me.Label38.TabIndex = 196
        Me.Label38.Text = "L2"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 35)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(19, 13)
        Me.Label39.TabIndex = 195
        Me.Label39.Text = "L1"
        '
        'KD4Ln3
        '
        Me.KD4Ln3.Location = New System.Drawing.Point(25, 129)
        Me.KD4Ln3.MaxLength = 20
        Me.KD4Ln3.Name = "KD4Ln3"
        Me.KD4Ln3.Size = New System.Drawing.Size(193, 20)
        Me.KD4Ln3.TabIndex = 190
        '
        'KD4Ln2
        '
        Me.KD4Ln2.Location = New System.Drawing.Point(25, 96)
        Me.KD4Ln2.MaxLength = 20
        Me.KD4Ln2.Name = "KD4Ln2"
        Me.KD4Ln2.Size = New System.Drawing.Size(193, 20)
        Me.KD4Ln2.TabIndex = 189
        '
        'KD4Ln1
        '
        Me.KD4Ln1.Location = New System.Drawing.Point(25, 63)
        Me.KD4Ln1.MaxLength = 20
        Me.KD4Ln1.Name = "KD4Ln1"
        Me.KD4Ln1.Size = New System.Drawing.Size(193, 20)
        Me.KD4Ln1.TabIndex = 188
        '
        'KD4Ln0
        '
        Me.KD4Ln0.Location = New System.Drawing.Point(25, 30)
        Me.KD4Ln0.MaxLength = 20
        Me.KD4Ln0.Name = "KD4Ln0"
        Me.KD4Ln0.Size = New System.Drawing.Size(193, 20)
        Me.KD4Ln0.TabIndex = 187
        '
        'KD4_kasowanie_kart
        '
        Me.KD4_kasowanie_kart.Location = New System.Drawing.Point(169, 193)
        Me.KD4_kasowanie_kart.Name = "KD4_kasowanie_kart"
        Me.KD4_kasowanie_kart.Size = New System.Drawing.Size(112, 23)
        Me.KD4_kasowanie_kart.TabIndex = 187
        Me.KD4_kasowanie_kart.Text = "Kasowanie kart"
        Me.KD4_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'KD4_kasowanie_zdarzen
        '
        Me.KD4_kasowanie_zdarzen.Location = New System.Drawing.Point(7, 192)
        Me.KD4_kasowanie_zdarzen.Name = "KD4_kasowanie_zdarzen"
        Me.KD4_kasowanie_zdarzen.Size = New System.Drawing.Size(113, 23)
        Me.KD4_kasowanie_zdarzen.TabIndex = 0
        Me.KD4_kasowanie_zdarzen.Text = "Kasowanie zdarzeń"
        Me.KD4_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(800, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 807)
        Me.Button1.TabIndex = 222
        Me.Button1.Text = "1022; 0"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(0, 600)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(1024, 41)
        Me.Button3.TabIndex = 223
        Me.Button3.Text = "0; 600"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Konfiguracja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1756, 902)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.FrameKD4)
        Me.Controls.Add(Me.cboPort)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.FrameTR)
        Me.Controls.Add(Me.FrmParametry)
        Me.Controls.Add(Me.Parametr)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Konfiguracja"
        Me.Text = "x"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Fr_klawisze.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.FrameTR.ResumeLayout(False)
        Me.FrameTR.PerformLayout()
        Me.FrmParametry.ResumeLayout(False)
        Me.FrmParametry.PerformLayout()
        Me.FrameKD4.ResumeLayout(False)
        Me.ramka_LD4_przejscia.ResumeLayout(False)
        Me.ramka_LD4_przejscia.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
