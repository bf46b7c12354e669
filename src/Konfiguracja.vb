' Declares the designer-side half of a Windows Forms window: a grid, buttons, text boxes, combo
' boxes, a progress bar, a date picker, a timer and a serial port, plus many private fields that
' the form's other code shares. The constructor builds the controls through InitializeComponent
' before anything else can use them. Dispose releases the components container and then always
' hands off to the base form. The fields carry state between event handlers for the lifetime of
' one form instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, any handler with a Handles clause for a control is
    ''' attached when the field is assigned and detached when it is reassigned or set to Nothing.
    ''' </summary>
    Friend WithEvents Parametr As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_Anuluj As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents Nazwa_urzadzenia As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Zmien_IP As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Ustaw_czas As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Fr_klawisze As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_usun_linie As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Dodaj_linie As System.Windows.Forms.Button
    Friend WithEvents FrameTR As System.Windows.Forms.GroupBox
    Friend WithEvents KodIP As System.Windows.Forms.TextBox
    Friend WithEvents FrmParametry As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly but blocks the form while it runs.
    ''' </summary>
    Friend WithEvents Timer_kasowanie_kart As System.Windows.Forms.Timer
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    ''' <summary>
    ''' SerialPort raises DataReceived on a worker thread, so a handler that updates controls from
    ''' it must marshal the call through Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Do_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Klawisz_Usun_raporty As System.Windows.Forms.Button
    Friend WithEvents FrameKD4 As System.Windows.Forms.GroupBox
    Friend WithEvents ramka_LD4_przejscia As System.Windows.Forms.GroupBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents KD4Ln3 As System.Windows.Forms.TextBox
    Friend WithEvents KD4Ln2 As System.Windows.Forms.TextBox
    Friend WithEvents KD4Ln1 As System.Windows.Forms.TextBox
    Friend WithEvents KD4Ln0 As System.Windows.Forms.TextBox
    Friend WithEvents KD4_kasowanie_kart As System.Windows.Forms.Button
    Friend WithEvents KD4_kasowanie_zdarzen As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents KD4_przek1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents KD4_przek4 As System.Windows.Forms.ComboBox
    Friend WithEvents KD4_przek3 As System.Windows.Forms.ComboBox
    Friend WithEvents KD4_przek2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Godzina As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Urzadzenie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pusty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ' nasza deklaracja dll
    Private Declare Sub Sleep Lib "kernel32" ( _
 ByVal dwMilliseconds As Int32)

    ''' <summary>
    ''' Class-level Dim fields are Private and live as long as the form, so values set in one
    ''' handler are seen by every later one; Integers start at 0 unless assigned.
    ''' </summary>
    Dim S1, S2 As Integer
    Dim S3, S4 As Integer
    Dim S5, S6 As Integer
    Dim S7, S8 As Integer
    Dim S9, S10 As Integer
    Dim S11, S12 As Integer
    Dim S13, S14 As Integer
    Dim S15, S16 As Integer
    ''' <summary>
    ''' These Strings start as Nothing rather than empty; VB's &amp; operator and Len treat Nothing
    ''' as empty, but calling instance members such as Length on them before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Dim Od1A As String
    Dim Od2A As String
    Dim Od3A As String
    Dim Od4A As String
    Dim Od5A As String
    Dim Od6A As String
    Dim Od7A As String
    Dim Od8A As String
    Dim Od9A As String
    Dim Od10A As String
    Dim Od11A As String
    Dim Od12A As String
    Dim Od13A As String
    Dim Od14A As String
    Dim Od15A As String
    Dim Od16A As String
    Dim Od17A As String
    Dim Od18A As String
    Dim Od19A As String
    Dim Od20A As String
    Dim Od21A As String
    Dim Od22A As String
    Dim Od23A As String
    Dim Od24A As String
    Dim Od25A As String
    Dim Od1, Od2 As Integer
    Dim Od3, Od4 As Integer
    Dim Od5, Od6 As Integer
    Dim Od7, Od8 As Integer
    Dim Od9, Od10 As Integer
    Dim Od11, Od12 As Integer
    Dim Od13, Od14 As Integer
    Dim Od15, Od16 As Integer
    Dim Od17, Od18 As Integer
    Dim Od19, Od20 As Integer
    Dim Od21, Od22 As Integer
    Dim Od23, Od24 As Integer
    Dim Od25 As Integer

    Dim Par1 As String
    Dim Par2 As String
    Dim Par3 As String
    Dim Par4 As String
    Dim Par5 As String
    Dim Par6 As String
    Dim Par7 As String
    Dim Par8 As String
    Dim Par9 As String
    Dim Par10 As String
    Dim Par11 As String
    Dim Par12 As String
    Dim Par13 As String
    Dim Par14 As String
    Dim Par15 As String
    Dim Par16 As String
    Dim Par17 As String
    Dim Par18 As String
    Dim Par19 As String
    Dim Par20 As String
    Dim AdresBR As String
    Dim NazwaBR As String
    Dim StatusBR As String
    Dim TypBR As String
    Dim Par_Prz As String
    Dim Par_Max As String
    Dim Par_Rez As String
    Dim Par_Prg As String
    Dim Par_Blo As String
    Dim Par_Baj As String
    Dim Nazwa0 As String
    Dim Nazwa1 As String
    Dim Nazwa2 As String
    Dim Nazwa3 As String
    Dim Nazwa4 As String
    Dim Nazwa5 As String
    Dim Nazwa6 As String
    Dim Nazwa7 As String
    Dim Aktywacja As String
    ''' <summary>
    ''' The string literal is converted to Integer when the form is constructed, so the field starts
    ''' at 999.
    ''' </summary>
    Dim Ktora As Integer = "999"
    Dim RodzajCzytnika As String     'nazwa szczegółowa 
    Dim CzytnikKart As String = ""  'nazwa ogólna przechowująca zawsze SERIAL dla portów COM1-9, oraz LAN i USB dla odpowiednich ww nazw
    Dim PortUSB As String   'przechowuje nam tylko numer COM w którym jest czytnik podłączony
    Dim PortCz As String
    Dim Port As String
    ''' <summary>
    ''' Int16 holds only -32768 to 32767; assigning a larger result, such as 65535, raises
    ''' OverflowException under VB's default overflow checking.
    ''' </summary>
    Dim CRC As Int16
    Dim CRC_H As Int16
    Dim CRC_L As Int16
    Dim Rok As String
    Dim Miesiac As String
    Dim Dzien As String
    Dim Godz As String
    Dim Min As String
    Dim Data_akt As String
    Dim Czas_akt As String
    ''' <summary>
    ''' Unlike the String fields above, these clock parts start at 0, so reading them before they
    ''' are set yields 0 rather than Nothing.
    ''' </summary>
    Dim Rok_zegara As Integer
    Dim Mies_zegara As Integer
    Dim Dzien_zegara As Integer
    Dim Godz_zegara As Integer
    Dim Min_zegara As Integer
    Dim CzasStart As Integer
    Dim Polecenie As String
    Dim Przyszlo_LAN As String
    Dim KartaX As String = ""
    ''' <summary>
    ''' Starts as "nie" instead of Nothing, so comparing it with a string literal before any read
    ''' has run gives a defined result.
    ''' </summary>
    Dim Blad_Odczytu_Danych As String = "nie"
    Dim Scieszka_do_XLS As String = ""
    Dim LiczbaCCITTdoPoliczenia As String = ""
    Dim KameraIP As String = ""
    Dim KameraTyp As String = ""
    ''' <summary>
    ''' Starts at 0 explicitly, the same value an Integer field would have by default.
    ''' </summary>
    Dim Tydzien As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run before any control field is used; until it returns, the
    ''' WithEvents fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form's Dispose runs even if disposing the container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are not
            ' touched; components may also be Nothing and is checked first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and the child controls the form owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
