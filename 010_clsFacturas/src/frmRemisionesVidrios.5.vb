' Loads what the form needs: the document types the user may issue, the kit promotions in force
' today, and item data for one grid row. The loading routines each open a connection through
' clsConexiones, read with LeerSQL or BuscaCodigo, and close it when done. CargaPoliticasKitts
' fills the shared PromoKitt array with 1-based entries. CargarConf fills cboDocumento and Doctos
' in step, so a combo index finds its document key. LLenaRenglon fills a grid row from the chosen
' price list and then hands it to Calculos.
Imports System.Data.SqlClient

Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form


    Private Sub CargaPoliticasKitts()

        ' The load is skipped unless the PROMOCIONESFACT flag in Conf.ini is true, and PromoKitt
        ' then keeps whatever it already held.
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then
            Exit Sub
        End If

        Dim cx As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        
        Dim Tabla As New DataTable
        Call cx.Conexion(cn)
        ' The reads run inside Try so that Finally closes the connection even when a read throws.
        Try

        Dim Reng As DataRow
        Dim TD As New DataTable, toP As DataTable
        Dim Carga As Integer = 0

        ' Promotions linked to no document are left out, and one linked to several documents is
        ' read once.
        Dim SQL As String = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
                        " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA  " & _
                        "FROM         dbo.POLITICAS " & _
                        "WHERE EXISTS (SELECT * FROM dbo.POL_DOCTOS WHERE dbo.POLITICAS.CLAVE = dbo.POL_DOCTOS.CLAVE_POL) " & _
                        "AND dbo.POLITICAS.TIPOPOLITICA='KITTS'  AND dbo.POLITICAS.STATUS = 'A'"

        Dim Datos As DataTable

        Datos = cx.LeerSQL(SQL, cn)

        Dim PromK As PromoKitts
        Dim strQry2 As String
        Dim strqry3 As String
        Dim REG2, REG3 As DataRow
        Dim I As Integer, ii As Integer
        Dim FActual As Date
        Dim Fechai As Date
        Dim Fechaf As Date

        ' Resetting to a one-slot array drops promotions from an earlier call. Slot 0 stays empty
        ' and loaded promotions start at index 1, so two current promotions give an array of
        ' length 3 using indexes 1 and 2.
        PromoKitt = New PromoKitts(0) {}
        Carga = 0

        If Datos.Rows.Count > 0 Then
            For Each Reg As DataRow In Datos.Rows
                ' Rows with VIGENCIA false are skipped. The others count only when FECHAI <= today
                ' <= FECHAF, both ends inclusive, with today taken from DameFechaPOS on every row.
                If Reg("VIGENCIA") = True Then
                    Fechai = Reg("FECHAI")
                    Fechaf = Reg("FECHAF")
                    FActual = DameFechaPOS()
                    If Fechai <= FActual And Fechaf >= FActual Then
                        Carga = Carga + 1
                        ReDim Preserve PromoKitt(Carga)
                        PromoKitt(Carga).Clave = Reg("CLAVE")
                        PromoKitt(Carga).Vigencia = Reg("VIGENCIA")
                        PromoKitt(Carga).FechaI = Reg("FECHAI")
                        PromoKitt(Carga).FechaF = Reg("FECHAF")
                        PromoKitt(Carga).PrecioOferta = Reg("PRECIO_OFERTA")
                        'Leemos el detalle de la promocion
                        ii = 0

                        ' Quotes in the key are doubled so the string literal in the query stays
                        ' intact.
                        strQry2 = "SELECT CODIGO, CANTIDAD, PRECIO FROM POL_INVENTARIO WHERE CLAVE='" & Reg("CLAVE").ToString().Replace("'", "''") & "'"
                        TD = cx.LeerSQL(strQry2, cn)
                        If TD.Rows.Count > 0 Then
                            ' Sized to the row count, so a kit of 3 items gets a Contenido of
                            ' length 4 filled at 1..3. With no rows, Contenido is not resized at
                            ' all.
                            ReDim Preserve PromoKitt(Carga).Contenido(TD.Rows.Count)
                        End If

                        For Each REG2 In TD.Rows
                            ii = ii + 1
                            PromoKitt(Carga).Contenido(ii).Codigo = REG2("CODIGO")
                            PromoKitt(Carga).Contenido(ii).Cantidad = REG2("CANTIDAD")
                            PromoKitt(Carga).Contenido(ii).Precio = REG2("PRECIO")
                        Next
                        'Leemos los doctos que participan en la promocion
                        I = 0

                        strqry3 = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Reg("CLAVE").ToString().Replace("'", "''") & "'"
                        toP = cx.LeerSQL(strqry3, cn)
                        If toP.Rows.Count > 0 Then
                            ' The document keys use the same 1-based layout. The EXISTS filter in
                            ' the main query means at least one row is expected here.
                            ReDim Preserve PromoKitt(Carga).Doctos(toP.Rows.Count)
                        End If

                        For Each REG3 In toP.Rows
                            I = I + 1
                            PromoKitt(Carga).Doctos(I) = REG3("CLAVE_DOCTO")

                        Next
                    End If

                End If
            Next
        End If
        Finally
            cn.Close()
        End Try

    End Sub




    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim Caracter As Char
        Caracter = e.KeyChar

        ' An apostrophe typed into the grid's cell editor is replaced by a hyphen before it
        ' reaches the text.
        If Caracter = "'" Then
            e.KeyChar = "-"
        End If

    End Sub

    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaPrecio As Boolean)

        Dim Codigo As String, Reng As DataRow
        Dim cx As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value

        If Not cx.Conexion(cn) Then
            Exit Sub
        End If

        Dim Campos As String

        ' The price column is named by the text in cboPrecio, so the lookup returns the price list
        ' the user chose, and the price is read back below under that same name.
        Campos = "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, " & cboPrecio.Text

        Reng = cx.BuscaCodigo(Codigo, Campos, cn)

        ' The connection is closed right after the lookup, and everything below works on the
        ' returned row alone.
        cn.Close()

        ' A null first field is taken to mean the code was not found. The row's description is
        ' then cleared and nothing else in the row changes.
        If Reng(0) Is DBNull.Value Then
            Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
        Else
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Reng("DESCRIPCION")
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = Reng("P_IVA")
            ' IEPS is set to 0 whatever P_IEPS value was fetched.
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            ' With BuscaPrecio false the price already in the row is kept, for example one typed
            ' by the user.
            If BuscaPrecio Then
                Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Reng(cboPrecio.Text)
            End If
            Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Reng("UMEDIDA").ToString
            ' Calculos recomputes the row from the values just written.
            Calculos(Renglon)
        End If

    End Sub


    Private Sub CargarConf()

        Tipo = "VENTAS"
        Familia = "REMISIONES"

        Dim cx As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not cx.Conexion(cn) Then
            Exit Sub
        End If

        Dim Reg As DataRow, Datos As DataTable
        Datos = New DataTable
        ' The documents are ordered by ID when DEF_DOCTOS has that column, otherwise by CLAVE. The
        ' order matters because it decides which permission number each document is checked
        ' against.
        If cx.ExisteColumna("ID", "DEF_DOCTOS") Then
            Datos = cx.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='REMISIONES' ORDER BY ID", cn)

        Else
            Datos = cx.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='REMISIONES' ORDER BY CLAVE", cn)

        End If
        cboDocumento.Items.Clear()
        Dim i As Integer

        ' Permission numbers go by position: the first document checks 807, the second 808, and so
        ' on. A document the user may not access is skipped but still uses up its number.
        i = 806
        For Each Reg In Datos.Rows
            i = i + 1
            If Acceso.Acceso(i, False, "") Then
                cboDocumento.Items.Add(Reg.Item(1))
                ' Doctos is filled at the index the combo item just received, so
                ' cboDocumento.SelectedIndex points at the matching key and description.
                Doctos(cboDocumento.Items.Count - 1).Clave = Reg.Item(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = Reg.Item(1)
            End If
        Next

        Concepto = ""
        ' The default document is looked up only for new documents; in edit mode Concepto stays
        ' empty.
        If Not Editar Then
            Concepto = cx.BuscaDefault(Tipo, Familia, cn)
        End If
        cn.Close()

        ' Selecting the default ends the setup here, so the checks below run only when no loaded
        ' document matches Concepto.
        For i = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit Sub
            End If
        Next

        ' With no default, only the accept button is disabled.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            ' With a default but an empty list, the whole entry form is locked. If the list has
            ' documents and none matches the default, nothing is selected and nothing is disabled.
            If cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtCliente.Enabled = False
                cboPrecio.Enabled = False
                cboElaboracion.Enabled = False
                Grid.Enabled = False
                txtVendedor.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If


    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick

        ' Double-clicks are ignored outside edit mode and when there is no valid current row.
        If Not Editar Then
            Exit Sub
        End If

        Dim Codigo As String

        If Grid.CurrentRow.Index < 0 Then
            Exit Sub
        End If

        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value

    End Sub

End Class
