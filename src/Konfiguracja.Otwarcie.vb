' On load the form moves to the screen's top-left corner, Wpisz_nazwy_bramek runs, and the info
' table is opened through ADO and then closed again.
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Konfiguracja_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any failing step, such as a failed Open, is skipped silently, and the handler still
        ' reaches the Close calls.
        On Error Resume Next

        Me.Location = New Drawing.Point(0, 0)

        Refresh()

        Wpisz_nazwy_bramek()

        Dim sql As String
        Dim sn_Conn As New ADODB.Connection
        Dim sn_dane As ADODB.Recordset

        sql = "SELECT * FROM info ORDER By Lp"

        sn_Conn.Open(Zmienne_publiczne.string_bazy)

        sn_dane = New ADODB.Recordset
        sn_dane.ActiveConnection = sn_Conn
        sn_dane.Open(sql, sn_Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        sn_dane.Close()
        sn_Conn.Close()

    End Sub

End Class
