' Declares the designer half of the Karty window: a Dispose override, the WithEvents control
' fields, and a large block of form-level fields that keep their values for the whole life of the
' form. The constructor builds the controls through InitializeComponent, so every control field is
' Nothing until that call returns. The controls include a serial port, a timer, print objects and
' two data grids, all held by the form.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb 'Korzystam z tego przy wstawieniu kodu bazy do systemu
Imports System.IO 'operacje na plikach - to jest biblioteka - FSO
Imports System.Drawing.Printing
Imports ADODB
Imports System.Data.Odbc
Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone and only the base class is run.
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
    ''' With WithEvents, assigning a control to one of these fields attaches its Handles-clause
    ''' handlers, and reassigning the field detaches them from the old control.
    ''' </summary>
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents Pom_0 As System.Windows.Forms.CheckBox
    Friend WithEvents Ramka_edycja As System.Windows.Forms.GroupBox
    Friend WithEvents edycjaImie As System.Windows.Forms.TextBox
    Friend WithEvents edycjaNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents edycjaKarta As System.Windows.Forms.TextBox
    Friend WithEvents Imie As System.Windows.Forms.Label
    Friend WithEvents edycjaKod As System.Windows.Forms.TextBox
    Friend WithEvents edycjaPoprzednia As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents edycjaUwagi As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Zrezygnuj As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabelaZa As System.Windows.Forms.DataGridView
    Friend WithEvents Ramka_pomieszczenia As System.Windows.Forms.GroupBox
    Friend WithEvents Pom_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Pom_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Pom_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents PrintDocumentTabela As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialogTabela As System.Windows.Forms.PrintDialog
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Fr_klawisze As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Wpisz_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Edycja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Sprawdz_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Usun_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Nowa_pozycja As System.Windows.Forms.Button
    Friend WithEvents Parametr As System.Windows.Forms.DataGridView
    Friend WithEvents Num As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Wjazd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents edycjaDzial As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dzial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ważna As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumKarty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Autonum As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' In VB.NET the single As clause applies to every name in the list, so S1 through S16 are all
    ''' Integer and start at 0.
    ''' </summary>
    Dim S1, S2, S3, S4, S5, S6, S7, S8, S9, S10, S11, S12, S13, S14, S15, S16 As Integer
    ''' <summary>
    ''' All of these are String and start as Nothing, not as an empty string.
    ''' </summary>
    Dim Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A, Od11A, Od12A, Od13A As String
    Dim Od14A, Od15A, Od16A, Od17A, Od18A, Od19A, Od20A, Od21A, Od22A, Od23A, Od24A, Od25A As String
    Dim Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10, Od11, Od12, Od13 As Integer
    Dim Od14, Od15, Od16, Od17, Od18, Od19, Od20, Od21, Od22, Od23, Od24, Od25 As Integer
    Dim Przyszlo_LAN, AdresBR, NazwaBR, StatusBR, TypBR, RodzajBR As String
    ''' <summary>
    ''' The string "999" is converted to the Integer 999 when the form is created, so Ktora starts
    ''' at 999.
    ''' </summary>
    Dim Ktora As Integer = "999"
    ''' <summary>
    ''' The string "99999" is converted to the Integer 99999 in the same way.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    Dim Karta As String
    Dim Uprawnienia As String
    Dim AdrHI, AdrLO As Integer
    Dim KodDni As String
    Dim KodPom As String
    Dim Koniec As String
    Dim KartaX As Object
    Dim CRC_H As Int16
    Dim CRC_L As Int16
    Dim Rok, Miesiac, Dzien, Godz, Min As String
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
    Dim RodzajCzytnika As String
    Dim CzytnikKart As String
    Dim PortCz As String
    Dim Port As String
    Dim PortUSB As String
    Dim Data_akt As String
    Dim Czas_akt As String
    Dim Rok_zegara As Integer
    Dim Mies_zegara As Integer
    Dim Dzien_zegara As Integer
    Dim Godz_zegara As Integer
    Dim Min_zegara As Integer
    Dim CzasStart As Integer

    ''' <summary>
    ''' Sleep blocks the calling thread for the given number of milliseconds. On the UI thread, the
    ''' form stops repainting and handling input until it returns.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    Dim Jaka_czynnosc As String = ""
    Dim DataDzisiejsza As String
    Dim Zdjecie_pionowe As String
    Dim Zdjecie_poziome As String
    Dim Zdjecie_pionoweD As String
    Dim Zdjecie_poziomeD As String
    Dim Orientacja As String
    Dim Pytanie As String
    Dim Odpow As String
    Dim Dana As String
    ''' <summary>
    ''' Printing starts on page 1, with zero records counted and the record pointer at 0.
    ''' </summary>
    Dim Strona_Wydruku As Integer = 1
    Dim Ilosc_rekordow_do_wydrukowania As Integer = 0
    Dim NrRecDruk As Integer = 0
    Dim Scieszka_do_XLS As String
    ''' <summary>
    ''' These strings start as empty rather than Nothing, so reading members such as Length on them
    ''' cannot throw before they are first assigned.
    ''' </summary>
    Dim Blad_Odczytu_Danych As String = ""
    Dim Wcisniety_Koniec As String = ""
    Dim NumerKartyPrzedZmiana As String = ""
    Dim LiczbaCCITTdoPoliczenia As String = ""

    ''' <summary>
    ''' InitializeComponent has to run first, because the control fields above are only assigned
    ''' there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
