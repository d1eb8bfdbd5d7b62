' Loads seven cloud-synchronization flags from the PARAMETROS table into checkboxes, keeps a
' Yes/No radio pair in step with them, and writes them back on accept. Load reads the flags once,
' and each checkbox change calls SiNo, which selects radSi when any box is checked and radNo
' otherwise. Selecting radNo disables and clears every box, while radSi re-enables them. The
' accept button rebuilds a single UPDATE from the current box states, then closes the other
' configuration forms in modFormularios and this form.
Imports System.Math
Imports clsConexiones
Imports clsProcedures
Imports System.Data.SqlClient

Public Class frmConfCloud

    Private Sub btnRestaurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens its own connection, reads the flag columns, and closes the connection before touching
    ''' any control.
    ''' </summary>
    Private Sub frmConfCloud_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim conex As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection

        conex.Conexion(Cnx)
        Dim sqlSTR As String
        Dim DT As New DataTable
        'verificar si ya cuenta con sincronizar inventarios
        sqlSTR = "Select SINCRONIZARCXC, SINCRONIZARCXP, SINCRONIZARINVE, SINCRONIZARPROV, SINCRONIZARCLIE, SINCRONIZARPOS, SINCRONIZARVTAS FROM PARAMETROS"
        ' Only the first row is read, so PARAMETROS must hold at least one row or DT(0) throws.
        DT = conex.LeerSQL(sqlSTR, Cnx)
        Cnx.Close()

        ' A true flag only ever checks a box and a false one leaves the designer state. Checking a
        ' box raises its CheckedChanged, which through SiNo selects radSi.
        If DT(0)("SINCRONIZARCXC") = True Then chkSincronizarCxC.Checked = True
        If DT(0)("SINCRONIZARCXP") = True Then chkSincronizarCxP.Checked = True
        If DT(0)("SINCRONIZARINVE") = True Then chkSincronizarInve.Checked = True
        If DT(0)("SINCRONIZARPROV") = True Then chkSincronizarProveedores.Checked = True
        If DT(0)("SINCRONIZARCLIE") = True Then chkSincronizarClientes.Checked = True
        If DT(0)("SINCRONIZARPOS") = True Then chkSincronizarPOS.Checked = True
        If DT(0)("SINCRONIZARVTAS") = True Then chkSincronizarVentas.Checked = True
    End Sub

    ''' <summary>
    ''' Called by every checkbox handler, so the radio pair always reflects whether at least one
    ''' flag is on after each change.
    ''' </summary>
    Private Sub SiNo()
        If chkSincronizarCxC.Checked = True Or _
            chkSincronizarCxP.Checked = True Or _
            chkSincronizarInve.Checked = True Or _
            chkSincronizarProveedores.Checked = True Or _
            chkSincronizarClientes.Checked = True Or _
            chkSincronizarPOS.Checked = True Or _
            chkSincronizarVentas.Checked = True Then radSi.Checked = True Else radNo.Checked = True
    End Sub

    Private Sub radSi_CheckedChanged(sender As Object, e As EventArgs) Handles radSi.CheckedChanged
        chkSincronizarInve.Enabled = True
        chkSincronizarCxC.Enabled = True
        chkSincronizarCxP.Enabled = True
        chkSincronizarClientes.Enabled = True
        chkSincronizarProveedores.Enabled = True
        chkSincronizarPOS.Enabled = True
        chkSincronizarVentas.Enabled = True
    End Sub

    ''' <summary>
    ''' Both radio handlers run whenever their Checked value changes, on unchecking as well as
    ''' checking, and neither tests Checked.
    ''' </summary>
    Private Sub radNo_CheckedChanged(sender As Object, e As EventArgs) Handles radNo.CheckedChanged
        ' Each Checked = False here raises that box's CheckedChanged and so SiNo. While a later
        ' box is still checked, SiNo can select radSi again, so the radio handlers can re-enter
        ' each other during this sequence.
        chkSincronizarInve.Enabled = False : chkSincronizarInve.Checked = False
        chkSincronizarCxC.Enabled = False : chkSincronizarCxC.Checked = False
        chkSincronizarCxP.Enabled = False : chkSincronizarCxP.Checked = False
        chkSincronizarClientes.Enabled = False : chkSincronizarClientes.Checked = False
        chkSincronizarProveedores.Enabled = False : chkSincronizarProveedores.Checked = False
        chkSincronizarPOS.Enabled = False : chkSincronizarPOS.Checked = False
        chkSincronizarVentas.Enabled = False : chkSincronizarVentas.Checked = False
    End Sub

    Private Sub chkSincronizarInve_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarInve.CheckedChanged
        SiNo()
    End Sub

    Private Sub chkSincronizarClientes_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarClientes.CheckedChanged
        SiNo()
    End Sub

    Private Sub chkSincronizarProveedores_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarProveedores.CheckedChanged
        SiNo()
    End Sub

    Private Sub chkSincronizarCxC_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarCxC.CheckedChanged
        SiNo()
    End Sub

    Private Sub chkSincronizarCxP_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarCxP.CheckedChanged
        SiNo()
    End Sub

    Private Sub chkSincronizarPOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarPOS.CheckedChanged
        SiNo()
    End Sub

    Private Sub chkSincronizarVentas_CheckedChanged(sender As Object, e As EventArgs) Handles chkSincronizarVentas.CheckedChanged
        SiNo()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every flag is written, not only changed ones, as 1 for a checked box and 0 otherwise.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim sqlstr As String = ""
        Dim conex As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        conex.Conexion(cnx)

        sqlstr = "UPDATE PARAMETROS SET "

        If chkSincronizarCxC.Checked = True Then sqlstr += "SINCRONIZARCXC=1, " Else sqlstr += "SINCRONIZARCXC=0, "
        If chkSincronizarCxP.Checked = True Then sqlstr += "SINCRONIZARCXP=1, " Else sqlstr += "SINCRONIZARCXP=0, "
        If chkSincronizarInve.Checked = True Then sqlstr += "SINCRONIZARINVE=1, " Else sqlstr += "SINCRONIZARINVE=0, "
        If chkSincronizarProveedores.Checked = True Then sqlstr += "SINCRONIZARPROV=1, " Else sqlstr += "SINCRONIZARPROV=0, "
        If chkSincronizarClientes.Checked = True Then sqlstr += "SINCRONIZARCLIE=1, " Else sqlstr += "SINCRONIZARCLIE=0, "
        If chkSincronizarPOS.Checked = True Then sqlstr += "SINCRONIZARPOS=1, " Else sqlstr += "SINCRONIZARPOS=0, "
        ' Each fragment ends in ", ", so the trailing separator is cut by keeping Len - 2
        ' characters: "...SINCRONIZARVTAS=0, " becomes "...SINCRONIZARVTAS=0".
        If chkSincronizarVentas.Checked = True Then sqlstr += "SINCRONIZARVTAS=1, " Else sqlstr += "SINCRONIZARVTAS=0, "

        'Quitar ", "
        sqlstr = Mid(sqlstr, 1, Len(sqlstr) - 2)
        conex.Conexion(cnx)
        ' The statement has no WHERE clause, so it sets these columns on every row of PARAMETROS.
        conex.EjecutaSQL(sqlstr, cnx)
        cnx.Close()


        ' The other configuration forms held in modFormularios are closed before this form closes.
        modFormularios.ConfTicket.Close()
        modFormularios.ConfCaja.Close()
        modFormularios.ConfInve.Close()
        modFormularios.ConfPOS.Close()
        modFormularios.ConfCosto.Close()
        modFormularios.ConfCFDI.Close()
        modFormularios.ConfCxC.Close()
        modFormularios.ConfCxP.Close()
        Me.Close()
    End Sub
End Class
