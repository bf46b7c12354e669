Partial Class Karty
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Karty))
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.Pom_0 = New System.Windows.Forms.CheckBox
        Me.Ramka_edycja = New System.Windows.Forms.GroupBox
        Me.edycjaDzial = New System.Windows.Forms.TextBox
        Me.edycjaImie = New System.Windows.Forms.TextBox
        Me.edycjaNazwisko = New System.Windows.Forms.TextBox
        Me.edycjaKarta = New System.Windows.Forms.TextBox
        Me.Imie = New System.Windows.Forms.Label
        Me.edycjaKod = New System.Windows.Forms.TextBox
        Me.edycjaPoprzednia = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.edycjaUwagi = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Klawisz_Zrezygnuj = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.TabelaZa = New System.Windows.Forms.DataGridView
        Me.Ramka_pomieszczenia = New System.Windows.Forms.GroupBox
        Me.Pom_3 = New System.Windows.Forms.CheckBox
        Me.Pom_2 = New System.Windows.Forms.CheckBox
        Me.Pom_1 = New System.Windows.Forms.CheckBox
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.PrintDocumentTabela = New System.Drawing.Printing.PrintDocument
        Me.Button1 = New System.Windows.Forms.Button
        Me.PrintDialogTabela = New System.Windows.Forms.PrintDialog
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox
        Me.Klawisz_Wpisz_karte = New System.Windows.Forms.Button
        Me.Klawisz_Edycja = New System.Windows.Forms.Button
        Me.Klawisz_Sprawdz_karte = New System.Windows.Forms.Button
        Me.Klawisz_Usun_karte = New System.Windows.Forms.Button
        Me.Klawisz_Nowa_pozycja = New System.Windows.Forms.Button
        Me.Parametr = New System.Windows.Forms.DataGridView
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Wjazd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dzial = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ważna = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NumKarty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Autonum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ramka_edycja.SuspendLayout()
        CType(Me.TabelaZa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Ramka_pomieszczenia.SuspendLayout()
        Me.Fr_klawisze.SuspendLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Enabled = False
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(2, 143)
        Me.Klawisz_Zapisz.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(110, 30)
        Me.Klawisz_Zapisz.TabIndex = 25
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(2, 41)
        Me.Tasma.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(470, 15)
        Me.Tasma.TabIndex = 179
        '
        'Pom_0
        '
        Me.Pom_0.AutoSize = True
        Me.Pom_0.Checked = True
        Me.Pom_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Pom_0.Location = New System.Drawing.Point(16, 11)
        Me.Pom_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Pom_0.Name = "Pom_0"
        Me.Pom_0.Size = New System.Drawing.Size(15, 14)
        Me.Pom_0.TabIndex = 15
        Me.Pom_0.UseVisualStyleBackColor = True
        '
        'Ramka_edycja
        '
        Me.Ramka_edycja.Controls.Add(Me.edycjaDzial)
        Me.Ramka_edycja.Controls.Add(Me.edycjaImie)
        Me.Ramka_edycja.Controls.Add(Me.edycjaNazwisko)
        Me.Ramka_edycja.Controls.Add(Me.edycjaKarta)
        Me.Ramka_edycja.Controls.Add(Me.Imie)
        Me.Ramka_edycja.Controls.Add(Me.edycjaKod)
        Me.Ramka_edycja.Controls.Add(Me.edycjaPoprzednia)
        Me.Ramka_edycja.Controls.Add(Me.Label2)
        Me.Ramka_edycja.Controls.Add(Me.Label1)
        Me.Ramka_edycja.Controls.Add(Me.edycjaUwagi)
        Me.Ramka_edycja.Controls.Add(Me.Label33)
        Me.Ramka_edycja.Controls.Add(Me.Klawisz_Zapisz)
        Me.Ramka_edycja.Controls.Add(Me.Klawisz_Zrezygnuj)
        Me.Ramka_edycja.Controls.Add(Me.Label18)
        Me.Ramka_edycja.Controls.Add(Me.Label17)
        Me.Ramka_edycja.Location = New System.Drawing.Point(478, 36)
        Me.Ramka_edycja.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Ramka_edycja.Name = "Ramka_edycja"
        Me.Ramka_edycja.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Ramka_edycja.Size = New System.Drawing.Size(317, 179)
        Me.Ramka_edycja.TabIndex = 180
        Me.Ramka_edycja.TabStop = False
        '
        'edycjaDzial
        '
        Me.edycjaDzial.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaDzial.Location = New System.Drawing.Point(2, 85)
        Me.edycjaDzial.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaDzial.MaxLength = 20
        Me.edycjaDzial.Name = "edycjaDzial"
        Me.edycjaDzial.ReadOnly = True
        Me.edycjaDzial.Size = New System.Drawing.Size(305, 20)
        Me.edycjaDzial.TabIndex = 158
        '
        'edycjaImie
        '
        Me.edycjaImie.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaImie.Location = New System.Drawing.Point(2, 52)
        Me.edycjaImie.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaImie.MaxLength = 20
        Me.edycjaImie.Name = "edycjaImie"
        Me.edycjaImie.ReadOnly = True
        Me.edycjaImie.Size = New System.Drawing.Size(132, 20)
        Me.edycjaImie.TabIndex = 15
        '
        'edycjaNazwisko
        '
        Me.edycjaNazwisko.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaNazwisko.Location = New System.Drawing.Point(2, 20)
        Me.edycjaNazwisko.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaNazwisko.MaxLength = 40
        Me.edycjaNazwisko.Name = "edycjaNazwisko"
        Me.edycjaNazwisko.ReadOnly = True
        Me.edycjaNazwisko.Size = New System.Drawing.Size(306, 20)
        Me.edycjaNazwisko.TabIndex = 14
        '
        'edycjaKarta
        '
        Me.edycjaKarta.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaKarta.Location = New System.Drawing.Point(138, 52)
        Me.edycjaKarta.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaKarta.MaxLength = 14
        Me.edycjaKarta.Name = "edycjaKarta"
        Me.edycjaKarta.ReadOnly = True
        Me.edycjaKarta.Size = New System.Drawing.Size(77, 20)
        Me.edycjaKarta.TabIndex = 38
        Me.edycjaKarta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Imie
        '
        Me.Imie.AutoSize = True
        Me.Imie.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Imie.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Imie.Location = New System.Drawing.Point(10, 40)
        Me.Imie.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Imie.Name = "Imie"
        Me.Imie.Size = New System.Drawing.Size(23, 12)
        Me.Imie.TabIndex = 157
        Me.Imie.Text = "Imię"
        '
        'edycjaKod
        '
        Me.edycjaKod.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaKod.Enabled = False
        Me.edycjaKod.Location = New System.Drawing.Point(116, 147)
        Me.edycjaKod.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaKod.MaxLength = 10
        Me.edycjaKod.Name = "edycjaKod"
        Me.edycjaKod.ReadOnly = True
        Me.edycjaKod.Size = New System.Drawing.Size(77, 20)
        Me.edycjaKod.TabIndex = 40
        Me.edycjaKod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'edycjaPoprzednia
        '
        Me.edycjaPoprzednia.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaPoprzednia.Location = New System.Drawing.Point(219, 52)
        Me.edycjaPoprzednia.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaPoprzednia.MaxLength = 14
        Me.edycjaPoprzednia.Name = "edycjaPoprzednia"
        Me.edycjaPoprzednia.ReadOnly = True
        Me.edycjaPoprzednia.Size = New System.Drawing.Size(89, 20)
        Me.edycjaPoprzednia.TabIndex = 153
        Me.edycjaPoprzednia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(223, 40)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 12)
        Me.Label2.TabIndex = 155
        Me.Label2.Text = "Poprzednia"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(138, 41)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 12)
        Me.Label1.TabIndex = 154
        Me.Label1.Text = "Karta"
        '
        'edycjaUwagi
        '
        Me.edycjaUwagi.BackColor = System.Drawing.SystemColors.Window
        Me.edycjaUwagi.Location = New System.Drawing.Point(2, 118)
        Me.edycjaUwagi.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.edycjaUwagi.MaxLength = 50
        Me.edycjaUwagi.Name = "edycjaUwagi"
        Me.edycjaUwagi.ReadOnly = True
        Me.edycjaUwagi.Size = New System.Drawing.Size(305, 20)
        Me.edycjaUwagi.TabIndex = 24
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label33.Location = New System.Drawing.Point(10, 106)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(30, 12)
        Me.Label33.TabIndex = 83
        Me.Label33.Text = "Uwagi"
        '
        'Klawisz_Zrezygnuj
        '
        Me.Klawisz_Zrezygnuj.Enabled = False
        Me.Klawisz_Zrezygnuj.Location = New System.Drawing.Point(197, 142)
        Me.Klawisz_Zrezygnuj.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Zrezygnuj.Name = "Klawisz_Zrezygnuj"
        Me.Klawisz_Zrezygnuj.Size = New System.Drawing.Size(110, 30)
        Me.Klawisz_Zrezygnuj.TabIndex = 67
        Me.Klawisz_Zrezygnuj.Text = "Zrezygnuj"
        Me.Klawisz_Zrezygnuj.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label18.Location = New System.Drawing.Point(10, 8)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 12)
        Me.Label18.TabIndex = 45
        Me.Label18.Text = "Nazwisko"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label17.Location = New System.Drawing.Point(10, 71)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(25, 12)
        Me.Label17.TabIndex = 44
        Me.Label17.Text = "Dział"
        '
        'TabelaZa
        '
        Me.TabelaZa.AllowUserToAddRows = False
        Me.TabelaZa.AllowUserToDeleteRows = False
        Me.TabelaZa.AllowUserToResizeColumns = False
        Me.TabelaZa.AllowUserToResizeRows = False
        Me.TabelaZa.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaZa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaZa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaZa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Nazwisko, Me.Dzial, Me.Ważna, Me.NumKarty, Me.Autonum})
        Me.TabelaZa.Location = New System.Drawing.Point(2, 61)
        Me.TabelaZa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabelaZa.MultiSelect = False
        Me.TabelaZa.Name = "TabelaZa"
        Me.TabelaZa.ReadOnly = True
        Me.TabelaZa.RowHeadersVisible = False
        Me.TabelaZa.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.TabelaZa.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.TabelaZa.RowTemplate.Height = 18
        Me.TabelaZa.RowTemplate.ReadOnly = True
        Me.TabelaZa.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaZa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaZa.ShowCellToolTips = False
        Me.TabelaZa.Size = New System.Drawing.Size(470, 533)
        Me.TabelaZa.TabIndex = 178
        '
        'Ramka_pomieszczenia
        '
        Me.Ramka_pomieszczenia.Controls.Add(Me.Pom_0)
        Me.Ramka_pomieszczenia.Controls.Add(Me.Pom_3)
        Me.Ramka_pomieszczenia.Controls.Add(Me.Pom_2)
        Me.Ramka_pomieszczenia.Controls.Add(Me.Pom_1)
        Me.Ramka_pomieszczenia.Location = New System.Drawing.Point(478, 216)
        Me.Ramka_pomieszczenia.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Ramka_pomieszczenia.Name = "Ramka_pomieszczenia"
        Me.Ramka_pomieszczenia.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Ramka_pomieszczenia.Size = New System.Drawing.Size(317, 79)
        Me.Ramka_pomieszczenia.TabIndex = 183
        Me.Ramka_pomieszczenia.TabStop = False
        Me.Ramka_pomieszczenia.Visible = False
        '
        'Pom_3
        '
        Me.Pom_3.AutoSize = True
        Me.Pom_3.Checked = True
        Me.Pom_3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Pom_3.Location = New System.Drawing.Point(16, 59)
        Me.Pom_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Pom_3.Name = "Pom_3"
        Me.Pom_3.Size = New System.Drawing.Size(15, 14)
        Me.Pom_3.TabIndex = 10
        Me.Pom_3.UseVisualStyleBackColor = True
        '
        'Pom_2
        '
        Me.Pom_2.AutoSize = True
        Me.Pom_2.Checked = True
        Me.Pom_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Pom_2.Location = New System.Drawing.Point(16, 43)
        Me.Pom_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Pom_2.Name = "Pom_2"
        Me.Pom_2.Size = New System.Drawing.Size(15, 14)
        Me.Pom_2.TabIndex = 9
        Me.Pom_2.UseVisualStyleBackColor = True
        '
        'Pom_1
        '
        Me.Pom_1.AutoSize = True
        Me.Pom_1.Checked = True
        Me.Pom_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Pom_1.Location = New System.Drawing.Point(16, 27)
        Me.Pom_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Pom_1.Name = "Pom_1"
        Me.Pom_1.Size = New System.Drawing.Size(15, 14)
        Me.Pom_1.TabIndex = 5
        Me.Pom_1.UseVisualStyleBackColor = True
        '
        'Timer_otwieranie_formy
        '
        '
        'SerialPort1
        '
        '
        'PrintDocumentTabela
        '
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(0, 765)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 188
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PrintDialogTabela
        '
        Me.PrintDialogTabela.UseEXDialog = True
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 709)
        Me.Pionowa1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 97)
        Me.Pionowa1.TabIndex = 189
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 805)
        Me.Pionowa.TabIndex = 187
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(669, 5)
        Me.Klawisz_Koniec.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(127, 30)
        Me.Klawisz_Koniec.TabIndex = 184
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Wpisz_karte)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Edycja)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Sprawdz_karte)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Usun_karte)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Nowa_pozycja)
        Me.Fr_klawisze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Fr_klawisze.Location = New System.Drawing.Point(2, -7)
        Me.Fr_klawisze.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Fr_klawisze.Size = New System.Drawing.Size(794, 47)
        Me.Fr_klawisze.TabIndex = 177
        Me.Fr_klawisze.TabStop = False
        '
        'Klawisz_Wpisz_karte
        '
        Me.Klawisz_Wpisz_karte.Location = New System.Drawing.Point(268, 12)
        Me.Klawisz_Wpisz_karte.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Wpisz_karte.Name = "Klawisz_Wpisz_karte"
        Me.Klawisz_Wpisz_karte.Size = New System.Drawing.Size(130, 30)
        Me.Klawisz_Wpisz_karte.TabIndex = 28
        Me.Klawisz_Wpisz_karte.Text = "Wpisz kartę"
        Me.Klawisz_Wpisz_karte.UseVisualStyleBackColor = True
        '
        'Klawisz_Edycja
        '
        Me.Klawisz_Edycja.Location = New System.Drawing.Point(135, 12)
        Me.Klawisz_Edycja.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Edycja.Name = "Klawisz_Edycja"
        Me.Klawisz_Edycja.Size = New System.Drawing.Size(130, 30)
        Me.Klawisz_Edycja.TabIndex = 26
        Me.Klawisz_Edycja.Text = "Edycja"
        Me.Klawisz_Edycja.UseVisualStyleBackColor = True
        '
        'Klawisz_Sprawdz_karte
        '
        Me.Klawisz_Sprawdz_karte.Location = New System.Drawing.Point(401, 12)
        Me.Klawisz_Sprawdz_karte.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Sprawdz_karte.Name = "Klawisz_Sprawdz_karte"
        Me.Klawisz_Sprawdz_karte.Size = New System.Drawing.Size(130, 30)
        Me.Klawisz_Sprawdz_karte.TabIndex = 20
        Me.Klawisz_Sprawdz_karte.Text = "Sprawdź kartę"
        Me.Klawisz_Sprawdz_karte.UseVisualStyleBackColor = True
        '
        'Klawisz_Usun_karte
        '
        Me.Klawisz_Usun_karte.Location = New System.Drawing.Point(534, 12)
        Me.Klawisz_Usun_karte.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Usun_karte.Name = "Klawisz_Usun_karte"
        Me.Klawisz_Usun_karte.Size = New System.Drawing.Size(130, 30)
        Me.Klawisz_Usun_karte.TabIndex = 19
        Me.Klawisz_Usun_karte.Text = "Usuń kartę"
        Me.Klawisz_Usun_karte.UseVisualStyleBackColor = True
        '
        'Klawisz_Nowa_pozycja
        '
        Me.Klawisz_Nowa_pozycja.Location = New System.Drawing.Point(2, 12)
        Me.Klawisz_Nowa_pozycja.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Klawisz_Nowa_pozycja.Name = "Klawisz_Nowa_pozycja"
        Me.Klawisz_Nowa_pozycja.Size = New System.Drawing.Size(130, 30)
        Me.Klawisz_Nowa_pozycja.TabIndex = 18
        Me.Klawisz_Nowa_pozycja.Text = "Nowa pozycja"
        Me.Klawisz_Nowa_pozycja.UseVisualStyleBackColor = True
        '
        'Parametr
        '
        Me.Parametr.AllowUserToAddRows = False
        Me.Parametr.AllowUserToDeleteRows = False
        Me.Parametr.AllowUserToResizeColumns = False
        Me.Parametr.AllowUserToResizeRows = False
        Me.Parametr.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Parametr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Parametr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Parametr.ColumnHeadersVisible = False
        Me.Parametr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Num, Me.Nazwa, Me.Status, Me.Wjazd})
        Me.Parametr.Location = New System.Drawing.Point(478, 297)
        Me.Parametr.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Parametr.MultiSelect = False
        Me.Parametr.Name = "Parametr"
        Me.Parametr.ReadOnly = True
        Me.Parametr.RowHeadersVisible = False
        Me.Parametr.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        Me.Parametr.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.Parametr.RowTemplate.Height = 18
        Me.Parametr.RowTemplate.ReadOnly = True
        Me.Parametr.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Parametr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Parametr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Parametr.Size = New System.Drawing.Size(317, 297)
        Me.Parametr.TabIndex = 182
        '
        'Num
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Num.DefaultCellStyle = DataGridViewCellStyle11
        Me.Num.HeaderText = "Num"
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        Me.Num.Width = 30
        '
        'Nazwa
        '
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Width = 260
        '
        'Status
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Status.DefaultCellStyle = DataGridViewCellStyle12
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        '
        'Wjazd
        '
        Me.Wjazd.HeaderText = "Wjazd"
        Me.Wjazd.Name = "Wjazd"
        Me.Wjazd.ReadOnly = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(800, 0)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 805)
        Me.Button2.TabIndex = 193
        Me.Button2.Text = "1022; 0"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(0, 600)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(1024, 41)
        Me.Button3.TabIndex = 225
        Me.Button3.Text = "0; 600"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Lp
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle2
        Me.Lp.HeaderText = "Lp"
        Me.Lp.MaxInputLength = 5
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Width = 40
        '
        'Nazwisko
        '
        Me.Nazwisko.HeaderText = "Nazwisko"
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Width = 250
        '
        'Dzial
        '
        Me.Dzial.HeaderText = "Dział"
        Me.Dzial.MaxInputLength = 20
        Me.Dzial.Name = "Dzial"
        Me.Dzial.ReadOnly = True
        Me.Dzial.Width = 160
        '
        'Ważna
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Ważna.DefaultCellStyle = DataGridViewCellStyle3
        Me.Ważna.HeaderText = "Ważna"
        Me.Ważna.MaxInputLength = 15
        Me.Ważna.Name = "Ważna"
        Me.Ważna.ReadOnly = True
        Me.Ważna.Width = 150
        '
        'NumKarty
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NumKarty.DefaultCellStyle = DataGridViewCellStyle7
        Me.NumKarty.HeaderText = "NumKarty"
        Me.NumKarty.MaxInputLength = 14
        Me.NumKarty.Name = "NumKarty"
        Me.NumKarty.ReadOnly = True
        Me.NumKarty.Width = 300
        '
        'Autonum
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Autonum.DefaultCellStyle = DataGridViewCellStyle8
        Me.Autonum.HeaderText = "Autonum"
        Me.Autonum.Name = "Autonum"
        Me.Autonum.ReadOnly = True
        '
        'Karty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1920, 1027)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Ramka_edycja)
        Me.Controls.Add(Me.TabelaZa)
        Me.Controls.Add(Me.Ramka_pomieszczenia)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.Parametr)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Name = "Karty"
        Me.Text = "Karty"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Ramka_edycja.ResumeLayout(False)
        Me.Ramka_edycja.PerformLayout()
        CType(Me.TabelaZa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Ramka_pomieszczenia.ResumeLayout(False)
        Me.Ramka_pomieszczenia.PerformLayout()
        Me.Fr_klawisze.ResumeLayout(False)
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
