<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Archiwum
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Archiwum))
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Od_dnia = New System.Windows.Forms.DateTimePicker
        Me.Frame_OdDnia = New System.Windows.Forms.GroupBox
        Me.Frame_DoDnia = New System.Windows.Forms.GroupBox
        Me.Do_dnia = New System.Windows.Forms.DateTimePicker
        Me.Rez2R = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rez1R = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MlodR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.N100R = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.N50R = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NNR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NUR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OpR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ChR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ZnR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ZpoR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UbR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UwychR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UmR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UwR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dyżur = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nadliczb = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nocne = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dodatk = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Niedz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FaktGodz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FaktDni = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NormGodz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NormDni = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Mies = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaZa = New System.Windows.Forms.DataGridView
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.PrintDialogWjazdy = New System.Windows.Forms.PrintDialog
        Me.PrintDocumentWjazdy = New System.Drawing.Printing.PrintDocument
        Me.PrintDocumentZmiany = New System.Drawing.Printing.PrintDocument
        Me.PrintDialogZmiany = New System.Windows.Forms.PrintDialog
        Me.Klawisz_Szukaj = New System.Windows.Forms.Button
        Me.Klawisz_Wyczysc = New System.Windows.Forms.Button
        Me.Klawisz_RCP = New System.Windows.Forms.Button
        Me.TabelaBR = New System.Windows.Forms.DataGridView
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln0 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ln7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaGS = New System.Windows.Forms.DataGridView
        Me.Nr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Przejscie = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaRaport = New System.Windows.Forms.DataGridView
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Karta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Godz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NrLinii = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NrGS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_Export = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.txtNumerKarty = New System.Windows.Forms.TextBox
        Me.txtNazwisko = New System.Windows.Forms.TextBox
        Me.L_p = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwisko_Imie = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nic = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NumKarty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Frame_OdDnia.SuspendLayout()
        Me.Frame_DoDnia.SuspendLayout()
        CType(Me.TabelaZa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaBR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaGS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaRaport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 157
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
        Me.Button1.TabIndex = 156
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
        Me.Pionowa.TabIndex = 155
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(691, 5)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(105, 30)
        Me.Klawisz_Koniec.TabIndex = 166
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Od_dnia
        '
        Me.Od_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Od_dnia.Location = New System.Drawing.Point(4, 15)
        Me.Od_dnia.Name = "Od_dnia"
        Me.Od_dnia.Size = New System.Drawing.Size(96, 20)
        Me.Od_dnia.TabIndex = 172
        '
        'Frame_OdDnia
        '
        Me.Frame_OdDnia.Controls.Add(Me.Od_dnia)
        Me.Frame_OdDnia.Location = New System.Drawing.Point(13, 0)
        Me.Frame_OdDnia.Name = "Frame_OdDnia"
        Me.Frame_OdDnia.Size = New System.Drawing.Size(106, 38)
        Me.Frame_OdDnia.TabIndex = 177
        Me.Frame_OdDnia.TabStop = False
        Me.Frame_OdDnia.Text = "Od dnia"
        '
        'Frame_DoDnia
        '
        Me.Frame_DoDnia.Controls.Add(Me.Do_dnia)
        Me.Frame_DoDnia.Location = New System.Drawing.Point(144, 0)
        Me.Frame_DoDnia.Name = "Frame_DoDnia"
        Me.Frame_DoDnia.Size = New System.Drawing.Size(105, 38)
        Me.Frame_DoDnia.TabIndex = 179
        Me.Frame_DoDnia.TabStop = False
        Me.Frame_DoDnia.Text = "Do dnia"
        '
        'Do_dnia
        '
        Me.Do_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Do_dnia.Location = New System.Drawing.Point(4, 15)
        Me.Do_dnia.Name = "Do_dnia"
        Me.Do_dnia.Size = New System.Drawing.Size(95, 20)
        Me.Do_dnia.TabIndex = 172
        '
        'Rez2R
        '
        Me.Rez2R.HeaderText = "**)"
        Me.Rez2R.Name = "Rez2R"
        Me.Rez2R.ReadOnly = True
        Me.Rez2R.Width = 40
        '
        'Rez1R
        '
        Me.Rez1R.HeaderText = "**)"
        Me.Rez1R.Name = "Rez1R"
        Me.Rez1R.ReadOnly = True
        Me.Rez1R.Width = 40
        '
        'MlodR
        '
        Me.MlodR.HeaderText = "Mlod"
        Me.MlodR.Name = "MlodR"
        Me.MlodR.ReadOnly = True
        Me.MlodR.Width = 40
        '
        'N100R
        '
        Me.N100R.HeaderText = "100%"
        Me.N100R.Name = "N100R"
        Me.N100R.ReadOnly = True
        Me.N100R.Width = 40
        '
        'N50R
        '
        Me.N50R.HeaderText = "50%"
        Me.N50R.Name = "N50R"
        Me.N50R.ReadOnly = True
        Me.N50R.Width = 40
        '
        'DR
        '
        Me.DR.HeaderText = "D"
        Me.DR.Name = "DR"
        Me.DR.ReadOnly = True
        Me.DR.Width = 40
        '
        'NNR
        '
        Me.NNR.HeaderText = "NN"
        Me.NNR.Name = "NNR"
        Me.NNR.ReadOnly = True
        Me.NNR.Width = 40
        '
        'NUR
        '
        Me.NUR.HeaderText = "NU"
        Me.NUR.Name = "NUR"
        Me.NUR.ReadOnly = True
        Me.NUR.Width = 40
        '
        'OpR
        '
        Me.OpR.HeaderText = "Op"
        Me.OpR.Name = "OpR"
        Me.OpR.ReadOnly = True
        Me.OpR.Width = 40
        '
        'ChR
        '
        Me.ChR.HeaderText = "Ch"
        Me.ChR.Name = "ChR"
        Me.ChR.ReadOnly = True
        Me.ChR.Width = 40
        '
        'ZnR
        '
        Me.ZnR.HeaderText = "Zn"
        Me.ZnR.Name = "ZnR"
        Me.ZnR.ReadOnly = True
        Me.ZnR.Width = 40
        '
        'ZpoR
        '
        Me.ZpoR.HeaderText = "Zpo"
        Me.ZpoR.Name = "ZpoR"
        Me.ZpoR.ReadOnly = True
        Me.ZpoR.Width = 40
        '
        'UbR
        '
        Me.UbR.HeaderText = "Ub"
        Me.UbR.Name = "UbR"
        Me.UbR.ReadOnly = True
        Me.UbR.Width = 40
        '
        'UwychR
        '
        Me.UwychR.HeaderText = "Uwych"
        Me.UwychR.Name = "UwychR"
        Me.UwychR.ReadOnly = True
        Me.UwychR.Width = 40
        '
        'UmR
        '
        Me.UmR.HeaderText = "Um"
        Me.UmR.Name = "UmR"
        Me.UmR.ReadOnly = True
        Me.UmR.Width = 40
        '
        'UwR
        '
        Me.UwR.HeaderText = "Uw"
        Me.UwR.Name = "UwR"
        Me.UwR.ReadOnly = True
        Me.UwR.Width = 40
        '
        'Dyżur
        '
        Me.Dyżur.HeaderText = "Dyżur"
        Me.Dyżur.Name = "Dyżur"
        Me.Dyżur.ReadOnly = True
        Me.Dyżur.Width = 30
        '
        'Nadliczb
        '
        Me.Nadliczb.HeaderText = "Nadliczb"
        Me.Nadliczb.Name = "Nadliczb"
        Me.Nadliczb.ReadOnly = True
        Me.Nadliczb.Width = 30
        '
        'Nocne
        '
        Me.Nocne.HeaderText = "Nocne"
        Me.Nocne.Name = "Nocne"
        Me.Nocne.ReadOnly = True
        Me.Nocne.Width = 30
        '
        'Dodatk
        '
        Me.Dodatk.HeaderText = "Dodatk"
        Me.Dodatk.Name = "Dodatk"
        Me.Dodatk.ReadOnly = True
        Me.Dodatk.Width = 30
        '
        'Niedz
        '
        Me.Niedz.HeaderText = "Niedz"
        Me.Niedz.Name = "Niedz"
        Me.Niedz.ReadOnly = True
        Me.Niedz.Width = 30
        '
        'FaktGodz
        '
        Me.FaktGodz.HeaderText = "Fakt G"
        Me.FaktGodz.Name = "FaktGodz"
        Me.FaktGodz.ReadOnly = True
        Me.FaktGodz.Width = 30
        '
        'FaktDni
        '
        Me.FaktDni.HeaderText = "Fakt D"
        Me.FaktDni.Name = "FaktDni"
        Me.FaktDni.ReadOnly = True
        Me.FaktDni.Width = 30
        '
        'NormGodz
        '
        Me.NormGodz.HeaderText = "Norm G"
        Me.NormGodz.Name = "NormGodz"
        Me.NormGodz.ReadOnly = True
        Me.NormGodz.Width = 30
        '
        'NormDni
        '
        Me.NormDni.HeaderText = "Norm D"
        Me.NormDni.Name = "NormDni"
        Me.NormDni.ReadOnly = True
        Me.NormDni.Width = 30
        '
        'Mies
        '
        Me.Mies.HeaderText = "Mies"
        Me.Mies.Name = "Mies"
        Me.Mies.ReadOnly = True
        Me.Mies.Width = 30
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
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaZa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaZa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaZa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.L_p, Me.Nazwisko_Imie, Me.Nic, Me.NumKarty})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZa.DefaultCellStyle = DataGridViewCellStyle4
        Me.TabelaZa.Location = New System.Drawing.Point(4, 42)
        Me.TabelaZa.MultiSelect = False
        Me.TabelaZa.Name = "TabelaZa"
        Me.TabelaZa.ReadOnly = True
        Me.TabelaZa.RowHeadersVisible = False
        Me.TabelaZa.RowTemplate.Height = 16
        Me.TabelaZa.RowTemplate.ReadOnly = True
        Me.TabelaZa.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaZa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaZa.ShowCellErrors = False
        Me.TabelaZa.ShowCellToolTips = False
        Me.TabelaZa.ShowEditingIcon = False
        Me.TabelaZa.ShowRowErrors = False
        Me.TabelaZa.Size = New System.Drawing.Size(360, 559)
        Me.TabelaZa.TabIndex = 184
        '
        'PrintDialogWjazdy
        '
        Me.PrintDialogWjazdy.UseEXDialog = True
        '
        'PrintDialogZmiany
        '
        Me.PrintDialogZmiany.UseEXDialog = True
        '
        'Klawisz_Szukaj
        '
        Me.Klawisz_Szukaj.Location = New System.Drawing.Point(259, 5)
        Me.Klawisz_Szukaj.Name = "Klawisz_Szukaj"
        Me.Klawisz_Szukaj.Size = New System.Drawing.Size(105, 30)
        Me.Klawisz_Szukaj.TabIndex = 189
        Me.Klawisz_Szukaj.Text = "Szukaj"
        Me.Klawisz_Szukaj.UseVisualStyleBackColor = True
        '
        'Klawisz_Wyczysc
        '
        Me.Klawisz_Wyczysc.Location = New System.Drawing.Point(367, 5)
        Me.Klawisz_Wyczysc.Name = "Klawisz_Wyczysc"
        Me.Klawisz_Wyczysc.Size = New System.Drawing.Size(105, 30)
        Me.Klawisz_Wyczysc.TabIndex = 190
        Me.Klawisz_Wyczysc.Text = "Wyczyść"
        Me.Klawisz_Wyczysc.UseVisualStyleBackColor = True
        '
        'Klawisz_RCP
        '
        Me.Klawisz_RCP.Location = New System.Drawing.Point(583, 5)
        Me.Klawisz_RCP.Name = "Klawisz_RCP"
        Me.Klawisz_RCP.Size = New System.Drawing.Size(105, 30)
        Me.Klawisz_RCP.TabIndex = 191
        Me.Klawisz_RCP.Text = "RCP"
        Me.Klawisz_RCP.UseVisualStyleBackColor = True
        '
        'TabelaBR
        '
        Me.TabelaBR.AllowUserToAddRows = False
        Me.TabelaBR.AllowUserToDeleteRows = False
        Me.TabelaBR.AllowUserToResizeColumns = False
        Me.TabelaBR.AllowUserToResizeRows = False
        Me.TabelaBR.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaBR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaBR.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.TabelaBR.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaBR.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Num, Me.Nazwa, Me.Typ, Me.Ln0, Me.Ln1, Me.Ln2, Me.Ln3, Me.Ln4, Me.Ln5, Me.Ln6, Me.Ln7})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaBR.DefaultCellStyle = DataGridViewCellStyle10
        Me.TabelaBR.Location = New System.Drawing.Point(367, 41)
        Me.TabelaBR.MultiSelect = False
        Me.TabelaBR.Name = "TabelaBR"
        Me.TabelaBR.ReadOnly = True
        Me.TabelaBR.RowHeadersVisible = False
        Me.TabelaBR.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        Me.TabelaBR.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.TabelaBR.RowTemplate.Height = 18
        Me.TabelaBR.RowTemplate.ReadOnly = True
        Me.TabelaBR.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaBR.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaBR.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaBR.Size = New System.Drawing.Size(227, 98)
        Me.TabelaBR.TabIndex = 193
        '
        'Num
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Num.DefaultCellStyle = DataGridViewCellStyle8
        Me.Num.HeaderText = "KD"
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        Me.Num.Width = 30
        '
        'Nazwa
        '
        Me.Nazwa.HeaderText = "Kontroler"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Width = 200
        '
        'Typ
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Typ.DefaultCellStyle = DataGridViewCellStyle9
        Me.Typ.HeaderText = "Typ"
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        '
        'Ln0
        '
        Me.Ln0.HeaderText = "Ln0"
        Me.Ln0.Name = "Ln0"
        Me.Ln0.ReadOnly = True
        '
        'Ln1
        '
        Me.Ln1.HeaderText = "Ln1"
        Me.Ln1.Name = "Ln1"
        Me.Ln1.ReadOnly = True
        '
        'Ln2
        '
        Me.Ln2.HeaderText = "Ln2"
        Me.Ln2.Name = "Ln2"
        Me.Ln2.ReadOnly = True
        '
        'Ln3
        '
        Me.Ln3.HeaderText = "Ln3"
        Me.Ln3.Name = "Ln3"
        Me.Ln3.ReadOnly = True
        '
        'Ln4
        '
        Me.Ln4.HeaderText = "Ln4"
        Me.Ln4.Name = "Ln4"
        Me.Ln4.ReadOnly = True
        '
        'Ln5
        '
        Me.Ln5.HeaderText = "Ln5"
        Me.Ln5.Name = "Ln5"
        Me.Ln5.ReadOnly = True
        '
        'Ln6
        '
        Me.Ln6.HeaderText = "Ln6"
        Me.Ln6.Name = "Ln6"
        Me.Ln6.ReadOnly = True
        '
        'Ln7
        '
        Me.Ln7.HeaderText = "Ln7"
        Me.Ln7.Name = "Ln7"
        Me.Ln7.ReadOnly = True
        '
        'TabelaGS
        '
        Me.TabelaGS.AllowUserToAddRows = False
        Me.TabelaGS.AllowUserToDeleteRows = False
        Me.TabelaGS.AllowUserToResizeColumns = False
        Me.TabelaGS.AllowUserToResizeRows = False
        Me.TabelaGS.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaGS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaGS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.TabelaGS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaGS.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nr, Me.Przejscie})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaGS.DefaultCellStyle = DataGridViewCellStyle5
        Me.TabelaGS.Location = New System.Drawing.Point(601, 41)
        Me.TabelaGS.MultiSelect = False
        Me.TabelaGS.Name = "TabelaGS"
        Me.TabelaGS.ReadOnly = True
        Me.TabelaGS.RowHeadersVisible = False
        Me.TabelaGS.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.TabelaGS.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.TabelaGS.RowTemplate.Height = 18
        Me.TabelaGS.RowTemplate.ReadOnly = True
        Me.TabelaGS.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaGS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaGS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaGS.Size = New System.Drawing.Size(195, 98)
        Me.TabelaGS.TabIndex = 194
        Me.TabelaGS.Visible = False
        '
        'Nr
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nr.DefaultCellStyle = DataGridViewCellStyle3
        Me.Nr.HeaderText = "S4"
        Me.Nr.Name = "Nr"
        Me.Nr.ReadOnly = True
        Me.Nr.Width = 30
        '
        'Przejscie
        '
        Me.Przejscie.HeaderText = "Przejście"
        Me.Przejscie.Name = "Przejscie"
        Me.Przejscie.ReadOnly = True
        Me.Przejscie.Width = 200
        '
        'TabelaRaport
        '
        Me.TabelaRaport.AllowUserToAddRows = False
        Me.TabelaRaport.AllowUserToDeleteRows = False
        Me.TabelaRaport.AllowUserToResizeColumns = False
        Me.TabelaRaport.AllowUserToResizeRows = False
        Me.TabelaRaport.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaRaport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaRaport.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.TabelaRaport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaRaport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Karta, Me.Data, Me.Godz, Me.NrLinii, Me.NrGS, Me.Zdarz})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaRaport.DefaultCellStyle = DataGridViewCellStyle18
        Me.TabelaRaport.Location = New System.Drawing.Point(367, 154)
        Me.TabelaRaport.MultiSelect = False
        Me.TabelaRaport.Name = "TabelaRaport"
        Me.TabelaRaport.ReadOnly = True
        Me.TabelaRaport.RowHeadersVisible = False
        Me.TabelaRaport.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.Black
        Me.TabelaRaport.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.TabelaRaport.RowTemplate.Height = 18
        Me.TabelaRaport.RowTemplate.ReadOnly = True
        Me.TabelaRaport.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaRaport.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaRaport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaRaport.Size = New System.Drawing.Size(431, 447)
        Me.TabelaRaport.TabIndex = 195
        '
        'Lp
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle12
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Width = 35
        '
        'Karta
        '
        Me.Karta.HeaderText = "Nazwisko i Imię"
        Me.Karta.Name = "Karta"
        Me.Karta.ReadOnly = True
        Me.Karta.Width = 190
        '
        'Data
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle13
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.Width = 70
        '
        'Godz
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godz.DefaultCellStyle = DataGridViewCellStyle15
        Me.Godz.HeaderText = "Godz"
        Me.Godz.Name = "Godz"
        Me.Godz.ReadOnly = True
        Me.Godz.Width = 50
        '
        'NrLinii
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NrLinii.DefaultCellStyle = DataGridViewCellStyle16
        Me.NrLinii.HeaderText = "KD"
        Me.NrLinii.Name = "NrLinii"
        Me.NrLinii.ReadOnly = True
        Me.NrLinii.Width = 30
        '
        'NrGS
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NrGS.DefaultCellStyle = DataGridViewCellStyle17
        Me.NrGS.HeaderText = "S4"
        Me.NrGS.Name = "NrGS"
        Me.NrGS.ReadOnly = True
        Me.NrGS.Width = 40
        '
        'Zdarz
        '
        Me.Zdarz.HeaderText = ""
        Me.Zdarz.Name = "Zdarz"
        Me.Zdarz.ReadOnly = True
        '
        'Klawisz_Export
        '
        Me.Klawisz_Export.Location = New System.Drawing.Point(475, 5)
        Me.Klawisz_Export.Name = "Klawisz_Export"
        Me.Klawisz_Export.Size = New System.Drawing.Size(105, 30)
        Me.Klawisz_Export.TabIndex = 197
        Me.Klawisz_Export.Text = "Export jako XLS"
        Me.Klawisz_Export.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(800, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 807)
        Me.Button2.TabIndex = 201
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
        'Tasma
        '
        Me.Tasma.Location = New System.Drawing.Point(367, 141)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(430, 12)
        Me.Tasma.TabIndex = 226
        '
        'txtNumerKarty
        '
        Me.txtNumerKarty.Location = New System.Drawing.Point(811, 11)
        Me.txtNumerKarty.Name = "txtNumerKarty"
        Me.txtNumerKarty.Size = New System.Drawing.Size(115, 20)
        Me.txtNumerKarty.TabIndex = 227
        Me.txtNumerKarty.Visible = False
        '
        'txtNazwisko
        '
        Me.txtNazwisko.Location = New System.Drawing.Point(811, 37)
        Me.txtNazwisko.Name = "txtNazwisko"
        Me.txtNazwisko.Size = New System.Drawing.Size(115, 20)
        Me.txtNazwisko.TabIndex = 228
        Me.txtNazwisko.Visible = False
        '
        'L_p
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.L_p.DefaultCellStyle = DataGridViewCellStyle20
        Me.L_p.HeaderText = "Lp"
        Me.L_p.Name = "L_p"
        Me.L_p.ReadOnly = True
        Me.L_p.Width = 35
        '
        'Nazwisko_Imie
        '
        Me.Nazwisko_Imie.HeaderText = "Nazwisko"
        Me.Nazwisko_Imie.MaxInputLength = 50
        Me.Nazwisko_Imie.Name = "Nazwisko_Imie"
        Me.Nazwisko_Imie.ReadOnly = True
        Me.Nazwisko_Imie.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwisko_Imie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwisko_Imie.Width = 190
        '
        'Nic
        '
        Me.Nic.HeaderText = ""
        Me.Nic.MaxInputLength = 50
        Me.Nic.Name = "Nic"
        Me.Nic.ReadOnly = True
        Me.Nic.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nic.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nic.Width = 250
        '
        'NumKarty
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NumKarty.DefaultCellStyle = DataGridViewCellStyle21
        Me.NumKarty.HeaderText = "NumKarty"
        Me.NumKarty.MaxInputLength = 14
        Me.NumKarty.Name = "NumKarty"
        Me.NumKarty.ReadOnly = True
        Me.NumKarty.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumKarty.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Archiwum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1936, 1096)
        Me.Controls.Add(Me.txtNazwisko)
        Me.Controls.Add(Me.txtNumerKarty)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Klawisz_Export)
        Me.Controls.Add(Me.TabelaRaport)
        Me.Controls.Add(Me.TabelaGS)
        Me.Controls.Add(Me.TabelaBR)
        Me.Controls.Add(Me.Klawisz_RCP)
        Me.Controls.Add(Me.Klawisz_Wyczysc)
        Me.Controls.Add(Me.Klawisz_Szukaj)
        Me.Controls.Add(Me.TabelaZa)
        Me.Controls.Add(Me.Frame_DoDnia)
        Me.Controls.Add(Me.Frame_OdDnia)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Archiwum"
        Me.Text = "Archiwum"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame_OdDnia.ResumeLayout(False)
        Me.Frame_DoDnia.ResumeLayout(False)
        CType(Me.TabelaZa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaBR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaGS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaRaport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Od_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Frame_OdDnia As System.Windows.Forms.GroupBox
    Friend WithEvents Frame_DoDnia As System.Windows.Forms.GroupBox
    Friend WithEvents Do_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Rez2R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rez1R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MlodR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents N100R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents N50R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NNR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NUR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OpR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZnR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZpoR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UbR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UwychR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UmR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UwR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dyżur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nadliczb As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nocne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dodatk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Niedz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FaktGodz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FaktDni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NormGodz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NormDni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mies As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabelaZa As System.Windows.Forms.DataGridView
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents PrintDialogWjazdy As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocumentWjazdy As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocumentZmiany As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialogZmiany As System.Windows.Forms.PrintDialog
    Friend WithEvents Klawisz_Szukaj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Wyczysc As System.Windows.Forms.Button
    Friend WithEvents Klawisz_RCP As System.Windows.Forms.Button
    Friend WithEvents TabelaBR As System.Windows.Forms.DataGridView
    Friend WithEvents TabelaGS As System.Windows.Forms.DataGridView
    Friend WithEvents TabelaRaport As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_Export As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Nr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Przejscie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Num As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ln7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Karta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Godz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NrLinii As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NrGS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents txtNumerKarty As System.Windows.Forms.TextBox
    Friend WithEvents txtNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents L_p As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko_Imie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nic As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumKarty As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
