' A lookup dialog that finds the ID of a sales or payment header and returns it through the public
' Ok and ID fields. On load it reads the CONSULTAID flag from Conf.ini to pick one of two modes:
' search by note type, date, folio and register, or search directly by ID. btnAceptar_Click runs
' the matching query against CABEZAS_PAGOS when TIPOCAJA is COBROS and against CABEZAS otherwise.
' On a hit it sets ID and Ok and closes the form, so the caller should check Ok before using ID.
Imports System.Data.SqlClient
Public Class frmConsultaTicket
    Private Fecha As String
    Private FolioNota As String
    ''' <summary>
    ''' Ok stays False unless a lookup succeeds, so closing through btnCerrar leaves it False.
    ''' </summary>
    Public Ok As Boolean
    Public ID As Long
    ''' <summary>
    ''' Set once in Load; both Load and btnAceptar_Click branch on it, so the controls shown and the
    ''' query run always match.
    ''' </summary>
    Private ConsultaID As Boolean

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmConsultaTicket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCaja.Texto = modPOS.GlobalCaja
        txtFecha.Fecha = modPOS.DameFechaPOS
        ConsultaID = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONSULTAID", False)
        If ConsultaID = False Then
            'Paso 1: Instanciando a la clase de conexión
            Dim Conn As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            Dim tbl As New DataTable

            Conn.Conexion(cnn)
            ' Only POS sales document keys other than DEVPOS fill the type list.
            tbl = Conn.LeerSQL("SELECT CLAVE FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND CLAVE <>'DEVPOS'  ORDER BY CLAVE", cnn)
            cnn.Close()
            For Each Row As DataRow In tbl.Rows
                cboTipo.Items.Add(Row(0))
            Next
            Dim indice As Integer = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDICEDEV", 0)
            ' The stored index is applied only if it still fits the list. For example, a stored 3
            ' with only two keys leaves nothing selected, and Aceptar then asks for a type.
            If indice <= cboTipo.Items.Count - 1 Then cboTipo.SelectedIndex = indice
        Else
            lblID.Visible = True
            txtID.Visible = True
            lblFecha.Visible = False
            txtFecha.Visible = False
            lblFolio.Visible = False
            txtFolio.Visible = False
            lblCaja.Visible = False
            txtCaja.Visible = False
            Dim Conn As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            Dim tbl As New DataTable

            Conn.Conexion(cnn)
            If TIPOCAJA = "COBROS" Then
                tbl = Conn.LeerSQL("SELECT MAX(ID) FROM CABEZAS_PAGOS", cnn)
            Else
                tbl = Conn.LeerSQL("SELECT MAX(ID) FROM CABEZAS", cnn)
            End If

            cnn.Close()
            ' Prefills the box with the highest existing ID. MAX on an empty table yields one
            ' DBNull row, so the box stays blank in that case.
            If Not IsDBNull(tbl(0)(0)) Then txtID.Texto = tbl(0)(0)
        End If

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If ConsultaID = False Then
            If cboTipo.SelectedIndex = -1 Then
                Mensaje.Mensaje("No has especificado el tipo de nota para la consulta.", "", True, False, True)
                cboTipo.Focus()
                Exit Sub
            End If
            ' The index is saved before the folio check, so the next Load preselects it even if
            ' the search later fails.
            modPOS.EscribirDatosIni(modPOS.AppPath() & "\Conf.ini", "DATOS", "INDICEDEV", cboTipo.SelectedIndex)

            txtFolio.ActualizaDato()
            If Len(txtFolio.Texto) = 0 Then
                Mensaje.Mensaje("No has especificado el folio para la consulta.", "", True, False, True)
                txtFolio.Enfoca()
                Exit Sub
            End If

            Dim Conn As New clsConexiones.clsConexiones
            Dim tbl As New DataTable
            Dim cnn As New SqlConnection
            Dim cmd As String
            Conn.Conexion(cnn)
            ' The date is sent as eight-digit year, month and day text to match the FECHA column.
            Fecha = Format(txtFecha.Fecha, "yyyyMMdd")

            FolioNota = txtFolio.Texto
            Dim Escarva As Boolean = False
            ' With QUANOLIA set, the date is left out and only folio and register are matched.
            Dim quanolia As Boolean = modPOS.ObtenerDatosIni(modPOS.AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)
            If quanolia = False Then
                If modPOS.TIPOCAJA = "COBROS" Then
                    ' Val converts the folio and register text to numbers, for example "12A"
                    ' becomes 12 and non-numeric text becomes 0.
                    cmd = "SELECT ID FROM CABEZAS_PAGOS WHERE FECHA='" & Fecha & "' AND FOLIO=" & Val(txtFolio.Texto) & " AND CAJA=" & Val(txtCaja.Texto)
                Else
                    cmd = "SELECT ID FROM CABEZAS WHERE FECHA='" & Fecha & "' AND FOLIO=" & Val(txtFolio.Texto) & " AND CAJA=" & Val(txtCaja.Texto)
                End If
            Else
                If modPOS.TIPOCAJA = "COBROS" Then
                    cmd = "SELECT ID FROM CABEZAS_PAGOS WHERE FOLIO=" & Val(txtFolio.Texto) & " AND CAJA=" & Val(txtCaja.Texto)
                Else
                    cmd = "SELECT ID FROM CABEZAS WHERE FOLIO=" & Val(txtFolio.Texto) & " AND CAJA=" & Val(txtCaja.Texto)
                End If
            End If

            tbl = Conn.LeerSQL(cmd, cnn)
            cnn.Close()
            ' When several headers match, the first row returned supplies the ID.
            If tbl.Rows.Count > 0 Then
                ID = tbl(0)(0)
                Ok = True
                Me.Close()
            Else
                Mensaje.Mensaje("No se encontró el folio a buscar", "", True, False, True)
            End If
        Else
            Dim Conn As New clsConexiones.clsConexiones
            Dim tbl As New DataTable
            Dim cnn As New SqlConnection
            Conn.Conexion(cnn)
            Dim cmd As String
            If TIPOCAJA = "COBROS" Then
                ' An empty or non-numeric ID box gives Val 0, which is searched for as ID 0.
                cmd = "SELECT ID FROM CABEZAS_PAGOS WHERE ID= " & Val(txtID.Texto)

            Else
                cmd = "SELECT ID FROM CABEZAS WHERE ID= " & Val(txtID.Texto)
            End If

            tbl = Conn.LeerSQL(cmd, cnn)
            cnn.Close()
            ' This query only confirms the ID exists, so a hit returns the same number that was
            ' typed.
            If tbl.Rows.Count > 0 Then
                ID = tbl(0)(0)
                Ok = True
                Me.Close()
            Else
                Mensaje.Mensaje("No se encontró el ID a buscar", "", True, False, True)
            End If
        End If
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub
End Class
