Imports System.Data.OleDb
Imports ADODB
Imports System.IO.Ports
Imports System.Windows.Forms.MessageBox
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' S1 to S16 have no initializer, so each starts at 0 like any Integer field.
    ''' </summary>
    Private S1, S2, S3, S4, S5, S6, S7, S8, S9, S10 As Integer
    Private S11, S12, S13, S14, S15, S16 As Integer
    ''' <summary>
    ''' Od1A to Od25A and Od1 to Od25 form 25 String and Integer pairs that share their numbers. The
    ''' strings start as Nothing and the integers start as 0.
    ''' </summary>
    Private Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A As String
    Private Od11A, Od12A, Od13A, Od14A, Od15A, Od16A, Od17A As String
    Private Od18A, Od19A, Od20A, Od21A, Od22A, Od23A, Od24A, Od25A As String
    Private Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10 As Integer
    Private Od11, Od12, Od13, Od14, Od15, Od16, Od17 As Integer
    Private Od18, Od19, Od20, Od21, Od22, Od23, Od24, Od25 As Integer
    ''' <summary>
    ''' This field and the other String fields without an initializer start as Nothing, not "". VB's
    ''' = operator treats the two as equal, but calling a method such as .Length on Nothing throws.
    ''' </summary>
    Private Przyszlo_LAN As String
    Private AdresBR As String
    Private NazwaBR As String
    Private StatusBR As String
    Private TypBR As String
    Private RodzajBR As String
    ''' <summary>
    ''' The string literal is converted to the Integer 999 at run time. This only compiles with
    ''' Option Strict Off.
    ''' </summary>
    Private Ktora As Integer = "999"
    ''' <summary>
    ''' The same implicit conversion applies here, giving 99999.
    ''' </summary>
    Private Autonumer As Integer = "99999"
    Private Karta As String
    Private Uprawnienia As String
    Private Uprawnienia_wjazd As String
    ''' <summary>
    ''' AdrHI and AdrLO are Integer, while Adres_HHI, Adres_HI and Adres_LO below are Short. Moving
    ''' a value between the two sets is checked against the Short range of -32768 to 32767.
    ''' </summary>
    Private AdrHI As Integer
    Private AdrLO As Integer
    Private KodDni As String
    Private KodPom As String
    Private Koniec As String
    ''' <summary>
    ''' A field with no As clause is typed Object.
    ''' </summary>
    Private KartaX
    ''' <summary>
    ''' Three Short fields share one declaration, and each starts at 0.
    ''' </summary>
    Private Adres_HHI As Short, Adres_HI As Short, Adres_LO As Short
    Private TypCentrali As String
    ''' <summary>
    ''' CRC_H, CRC_L and CRC are signed 16-bit. An unsigned 16-bit value above 32767, such as 40000,
    ''' overflows when assigned from Integer unless overflow checks are off.
    ''' </summary>
    Private CRC_H As Short
    Private CRC_L As Short
    Private CRC As Short
    Private Rok As String
    Private Miesiac As String
    Private Dzien As String
    Private Godz As String
    Private Min As String
    Private Par_Prz As String
    Private Par_Max As String
    Private Par_Rez As String
    Private Par_Prg As String 'kolejny parametr w centrali
    Private Par_Blo As String 'kolejny parametr w centrali
    Private Par_Baj As String 'kolejny parametr w centrali
    Private Nazwa0 As String
    Private Nazwa1 As String
    Private Nazwa2 As String
    Private Nazwa3 As String
    Private Nazwa4 As String
    Private Nazwa5 As String
    Private Nazwa6 As String
    Private Nazwa7 As String
    Private RodzajCzytnika As String
    Private CzytnikKart As String
    Private PortCz As String
    Private Port As String
    Private PortUSB As String
    Private Data_akt As String
    Private Czas_akt As String
    ''' <summary>
    ''' The clock parts are separate Integers starting at 0, so they do not hold a valid date until
    ''' code fills all five.
    ''' </summary>
    Private Rok_zegara As Integer
    Private Mies_zegara As Integer
    Private Dzien_zegara As Integer
    Private Godz_zegara As Integer
    Private Min_zegara As Integer
    Private CzasStart As Integer 'sekundy do wyliczania czasu pominiecia
    ''' <summary>
    ''' This field starts as "" rather than Nothing, so string methods can run on it before any
    ''' assignment.
    ''' </summary>
    Private Jaka_czynnosc As String = ""
    Private DataDzisiejsza As String
    Private RaportZmian As String
    ''' <summary>
    ''' The four position counters are set to 0 explicitly, which matches the default for Integer.
    ''' </summary>
    Private PozycjaBazy As Integer = 0
    Private PozycjaImpulsowe As Integer = 0
    Private PozycjaTerminowe As Integer = 0
    Private PozycjaZablokowane As Integer = 0
    Private Zdjecie_pionowe As String
    Private Zdjecie_poziome As String
    Private Orientacja As String
    Private PzmLp As String
    Private PzmFirma As String
    Private PzmNumKarty As String
    Private PzmTyp As String
    Private PzmHala As String
    Private PzmBoks As String
    Private PzmWazna As String
    Private ImpulsowaPrzed As String
    Private PzmKodPom As String
    Private Pytanie As String
    Private Odpow As String
    Private Dana As String
    Private Za_ile_odczyt As Integer 'sekundy do wyliczania czasu pominiecia
    Private NazwaKontrolera As String
    ''' <summary>
    ''' NazwaGS0 to NazwaGS7 and RodzajGS start as "x" rather than Nothing.
    ''' </summary>
    Private NazwaGS0 As String = "x"
    Private NazwaGS1 As String = "x"
    Private NazwaGS2 As String = "x"
    Private NazwaGS3 As String = "x"
    Private NazwaGS4 As String = "x"
    Private NazwaGS5 As String = "x"
    Private NazwaGS6 As String = "x"
    Private NazwaGS7 As String = "x"
    Private RodzajGS As String = "x"
    ''' <summary>
    ''' These four start as "", so comparing or measuring them before the first assignment does not
    ''' throw.
    ''' </summary>
    Private Scieszka_Pliku_do_pobrania As String = ""
    Private Blad_Odczytu_Danych As String = ""
    Private Wcisniety_Koniec As String = ""
    Private LiczbaCCITTdoPoliczenia As String = ""
    ''' <summary>
    ''' This blocks whichever thread calls it. On the UI thread the window neither repaints nor
    ''' reacts to input for the whole delay.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' In VB the field initializers run right after MyBase.New, so Ktora and Autonumer already hold
    ''' their values before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Both Timer_online and SerialPort1 are created with Me.components, so disposing it stops
        ' the timer and releases the serial port. MyBase.Dispose sits in Finally so it runs even
        ' if that throws.
        Try
            ' disposing is False when the finalizer calls this method, and managed components must
            ' not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets Handles clauses in other parts of this partial class bind to these
    ''' controls' events.
    ''' </summary>
    Friend WithEvents Klawisz_Odczytaj_zdarzenia As System.Windows.Forms.Button
    Friend WithEvents Ramka_analiza As System.Windows.Forms.GroupBox
    Friend WithEvents Rekord_analizowany As System.Windows.Forms.TextBox
    Friend WithEvents Ile_do_analizy As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Rows can only be added by code, since AllowUserToAddRows and AllowUserToDeleteRows are
    ''' False. ReadOnly blocks cell editing, and FullRowSelect with MultiSelect False means at most
    ''' one whole row is selected.
    ''' </summary>
    Friend WithEvents Parametr As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' SaveFileDialog1 and OpenFileDialog1 are not created with Me.components, so
    ''' components.Dispose does not release them.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Ticks arrive on the UI thread every 60000 ms, which is one minute. The designer leaves it
    ''' disabled, so nothing ticks until code starts it.
    ''' </summary>
    Friend WithEvents Timer_online As System.Windows.Forms.Timer
    ''' <summary>
    ''' Label3 and Label2 caption the Odczytanych and DoOdczytania boxes beside them in Fr_klawisze.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Ustaw_czas As System.Windows.Forms.Button
    ''' <summary>
    ''' DoOdczytania is ReadOnly, so only code changes its text.
    ''' </summary>
    Friend WithEvents DoOdczytania As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SerialPort raises DataReceived and its other events on a thread-pool thread. Any handler
    ''' must marshal to the form before it touches controls.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    ''' <summary>
    ''' MaxLength 5 limits only typed input. Text assigned from code is not cut to five characters.
    ''' </summary>
    Friend WithEvents Odczytanych As System.Windows.Forms.TextBox
    ''' <summary>
    ''' txtRekord is a 313-pixel read-only box at the top left of Fr_klawisze.
    ''' </summary>
    Friend WithEvents txtRekord As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    ''' <summary>
    ''' Fr_klawisze holds the three buttons, the counters, Tasma and Ramka_analiza. Ramka_analiza
    ''' starts hidden, so its two disabled boxes appear only when code sets Visible.
    ''' </summary>
    Friend WithEvents Fr_klawisze As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Maximum is never set here, so it stays at the default 100. Setting Value above Maximum
    ''' throws.
    ''' </summary>
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Pionowa1, Button1, Pionowa, Button2 and Button3 are added both disabled and invisible. They
    ''' neither draw nor take clicks unless code changes Enabled and Visible.
    ''' </summary>
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' FileName is preset to "OpenFileDialog1", so the dialog opens with that text in its name box
    ''' unless code clears it first.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    ''' <summary>
    ''' The form has no border and opens maximized with AutoScroll on. Controls placed beyond the
    ''' visible client area, such as Pionowa at y -13, therefore make scroll bars appear when they
    ''' are visible.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' The columns go into Parametr in this order, so cell index 0 is Linia and index 6 is Zajeta.
    ''' Because every column is NotSortable, rows keep the order in which code adds them.
    ''' </summary>
    Friend WithEvents Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Widths are fixed, so the seven columns total 790 pixels: 60 + 260 + 70 + 90 + 90 + 90 + 130.
    ''' The grid is 786 wide, which leaves the last column slightly clipped behind its vertical
    ''' scroll bar. AllowUserToResizeColumns is False, so the user cannot change this.
    ''' </summary>
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Data As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Data and Godzina are text columns. Any date or time shown in them is whatever string code
    ''' writes, with no formatting applied by the grid.
    ''' </summary>
    Friend WithEvents Godzina As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarzen As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Zajeta is the last column, at cell index 6, and is 130 pixels wide.
    ''' </summary>
    Friend WithEvents Zajeta As System.Windows.Forms.DataGridViewTextBoxColumn

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zdarzenia))
        Me.Klawisz_Odczytaj_zdarzenia = New System.Windows.Forms.Button()
        Me.Ramka_analiza = New System.Windows.Forms.GroupBox()
        Me.Rekord_analizowany = New System.Windows.Forms.TextBox()
        Me.Ile_do_analizy = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Parametr = New System.Windows.Forms.DataGridView()
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Godzina = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Zdarzen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Zajeta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer_online = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Klawisz_Ustaw_czas = New System.Windows.Forms.Button()
        Me.DoOdczytania = New System.Windows.Forms.TextBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Odczytanych = New System.Windows.Forms.TextBox()
        Me.txtRekord = New System.Windows.Forms.TextBox()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox()
        Me.Tasma = New System.Windows.Forms.ProgressBar()
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Ramka_analiza.SuspendLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Fr_klawisze.SuspendLayout()
        Me.SuspendLayout()
        '
        'Klawisz_Odczytaj_zdarzenia
        '
        Me.Klawisz_Odczytaj_zdarzenia.Location = New System.Drawing.Point(325, 12)
        Me.Klawisz_Odczytaj_zdarzenia.Name = "Klawisz_Odczytaj_zdarzenia"
        Me.Klawisz_Odczytaj_zdarzenia.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Odczytaj_zdarzenia.TabIndex = 86
        Me.Klawisz_Odczytaj_zdarzenia.Text = "Odczytaj zdarzenia"
        Me.Klawisz_Odczytaj_zdarzenia.UseVisualStyleBackColor = True
        '
        'Ramka_analiza
        '
        Me.Ramka_analiza.Controls.Add(Me.Rekord_analizowany)
        Me.Ramka_analiza.Controls.Add(Me.Ile_do_analizy)
        Me.Ramka_analiza.Controls.Add(Me.Label6)
        Me.Ramka_analiza.Location = New System.Drawing.Point(326, 53)
        Me.Ramka_analiza.Name = "Ramka_analiza"
        Me.Ramka_analiza.Size = New System.Drawing.Size(462, 33)
        Me.Ramka_analiza.TabIndex = 165
        Me.Ramka_analiza.TabStop = False
        Me.Ramka_analiza.Text = "Analiza"
        Me.Ramka_analiza.Visible = False
        '
        'Rekord_analizowany
        '
        Me.Rekord_analizowany.Enabled = False
        Me.Rekord_analizowany.Location = New System.Drawing.Point(338, 9)
        Me.Rekord_analizowany.Name = "Rekord_analizowany"
        Me.Rekord_analizowany.ReadOnly = True
        Me.Rekord_analizowany.Size = New System.Drawing.Size(115, 20)
        Me.Rekord_analizowany.TabIndex = 98
        Me.Rekord_analizowany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Ile_do_analizy
        '
        Me.Ile_do_analizy.Enabled = False
        Me.Ile_do_analizy.Location = New System.Drawing.Point(230, 9)
        Me.Ile_do_analizy.Name = "Ile_do_analizy"
        Me.Ile_do_analizy.ReadOnly = True
        Me.Ile_do_analizy.Size = New System.Drawing.Size(72, 20)
        Me.Ile_do_analizy.TabIndex = 97
        Me.Ile_do_analizy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(69, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 13)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "Ilość rekordów do analizy:"
        '
        'Parametr
        '
        Me.Parametr.AllowUserToAddRows = False
        Me.Parametr.AllowUserToDeleteRows = False
        Me.Parametr.AllowUserToResizeColumns = False
        Me.Parametr.AllowUserToResizeRows = False
        Me.Parametr.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Parametr.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Parametr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.Parametr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Parametr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Linia, Me.Nazwa, Me.Status, Me.Data, Me.Godzina, Me.Zdarzen, Me.Zajeta})
        Me.Parametr.Location = New System.Drawing.Point(8, 95)
        Me.Parametr.MultiSelect = False
        Me.Parametr.Name = "Parametr"
        Me.Parametr.ReadOnly = True
        Me.Parametr.RowHeadersVisible = False
        Me.Parametr.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.Parametr.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.Parametr.RowTemplate.Height = 18
        Me.Parametr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Parametr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Parametr.ShowCellToolTips = False
        Me.Parametr.Size = New System.Drawing.Size(786, 499)
        Me.Parametr.TabIndex = 161
        '
        'Linia
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Linia.DefaultCellStyle = DataGridViewCellStyle1
        Me.Linia.HeaderText = "Linia"
        Me.Linia.Name = "Linia"
        Me.Linia.ReadOnly = True
        Me.Linia.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Linia.Width = 60
        '
        'Nazwa
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle3
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwa.Width = 260
        '
        'Status
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status.DefaultCellStyle = DataGridViewCellStyle4
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Status.Width = 70
        '
        'Data
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle2
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 90
        '
        'Godzina
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godzina.DefaultCellStyle = DataGridViewCellStyle7
        Me.Godzina.HeaderText = "Godzina"
        Me.Godzina.Name = "Godzina"
        Me.Godzina.ReadOnly = True
        Me.Godzina.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Godzina.Width = 90
        '
        'Zdarzen
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Zdarzen.DefaultCellStyle = DataGridViewCellStyle8
        Me.Zdarzen.HeaderText = "Zdarzeń"
        Me.Zdarzen.Name = "Zdarzen"
        Me.Zdarzen.ReadOnly = True
        Me.Zdarzen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarzen.Width = 90
        '
        'Zajeta
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Zajeta.DefaultCellStyle = DataGridViewCellStyle9
        Me.Zajeta.HeaderText = "Zajętość"
        Me.Zajeta.Name = "Zajeta"
        Me.Zajeta.ReadOnly = True
        Me.Zajeta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zajeta.Width = 130
        '
        'Timer_online
        '
        Me.Timer_online.Interval = 60000
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(70, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "odczytanych"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(69, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "ilość zdarzeń"
        '
        'Klawisz_Ustaw_czas
        '
        Me.Klawisz_Ustaw_czas.Location = New System.Drawing.Point(479, 12)
        Me.Klawisz_Ustaw_czas.Name = "Klawisz_Ustaw_czas"
        Me.Klawisz_Ustaw_czas.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Ustaw_czas.TabIndex = 80
        Me.Klawisz_Ustaw_czas.Text = "Ustaw czas"
        Me.Klawisz_Ustaw_czas.UseVisualStyleBackColor = True
        '
        'DoOdczytania
        '
        Me.DoOdczytania.Location = New System.Drawing.Point(6, 61)
        Me.DoOdczytania.Name = "DoOdczytania"
        Me.DoOdczytania.ReadOnly = True
        Me.DoOdczytania.Size = New System.Drawing.Size(62, 20)
        Me.DoOdczytania.TabIndex = 79
        Me.DoOdczytania.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Odczytanych
        '
        Me.Odczytanych.Location = New System.Drawing.Point(6, 37)
        Me.Odczytanych.MaxLength = 5
        Me.Odczytanych.Name = "Odczytanych"
        Me.Odczytanych.ReadOnly = True
        Me.Odczytanych.Size = New System.Drawing.Size(62, 20)
        Me.Odczytanych.TabIndex = 78
        Me.Odczytanych.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRekord
        '
        Me.txtRekord.Location = New System.Drawing.Point(6, 13)
        Me.txtRekord.Name = "txtRekord"
        Me.txtRekord.ReadOnly = True
        Me.txtRekord.Size = New System.Drawing.Size(313, 20)
        Me.txtRekord.TabIndex = 77
        Me.txtRekord.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(632, 12)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(150, 40)
        Me.Klawisz_Koniec.TabIndex = 60
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Label3)
        Me.Fr_klawisze.Controls.Add(Me.Ramka_analiza)
        Me.Fr_klawisze.Controls.Add(Me.Label2)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Odczytaj_zdarzenia)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Ustaw_czas)
        Me.Fr_klawisze.Controls.Add(Me.DoOdczytania)
        Me.Fr_klawisze.Controls.Add(Me.Odczytanych)
        Me.Fr_klawisze.Controls.Add(Me.txtRekord)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Koniec)
        Me.Fr_klawisze.Controls.Add(Me.Tasma)
        Me.Fr_klawisze.Location = New System.Drawing.Point(6, 0)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Size = New System.Drawing.Size(788, 90)
        Me.Fr_klawisze.TabIndex = 160
        Me.Fr_klawisze.TabStop = False
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(143, 42)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(176, 13)
        Me.Tasma.TabIndex = 75
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 164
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
        Me.Button1.TabIndex = 163
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(995, -13)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 162
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(800, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 807)
        Me.Button2.TabIndex = 223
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
        Me.Button3.TabIndex = 224
        Me.Button3.Text = "0; 600"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Zdarzenia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1936, 1096)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Parametr)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Zdarzenia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Ramka_analiza.ResumeLayout(False)
        Me.Ramka_analiza.PerformLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Fr_klawisze.ResumeLayout(False)
        Me.Fr_klawisze.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
