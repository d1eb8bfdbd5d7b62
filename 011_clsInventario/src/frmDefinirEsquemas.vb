' Provides a form for creating or editing one named utility scheme: a name plus eight numeric
' values held in columns PRECIO1 to PRECIO8 of table ESQ_UTILIDADES. The caller sets Editar and
' IDEsquema before the form loads. In edit mode, Load reads that row into the inputs. Aceptar
' packs the inputs into a one-row DataTable and passes it either to Grabar (new record) or to
' Modificar (existing record, keyed on ID).
Imports ClassLibrary1
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient

Public Class frmDefinirEsquemas

    ''' <summary>
    ''' Both fields must be set before Load runs, because Load decides from them whether to fetch an
    ''' existing row.
    ''' </summary>
    Public Editar As Boolean
    Public IDEsquema As Long

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Len returns 0 for both an empty string and Nothing, so an unset name is also rejected.
        If Len(txtEsquema.Texto) = 0 Then

            MsgBox("Debes especificar el nombre del esquema.")
            txtEsquema.Enfoca()

        Else

            ' The column names match the ones Load reads, so the same layout is used for inserting
            ' and updating.
            Dim dt As New DataTable
            dt.Columns.Add("ESQUEMA")

            Dim col1 As New DataColumn("PRECIO1")
            ' Typing each PRECIO column as Double stores the Valor of each input as a number, not
            ' as text.
            col1.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col1)

            Dim col2 As New DataColumn("PRECIO2")
            col2.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col2)

            Dim col3 As New DataColumn("PRECIO3")
            col3.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col3)

            Dim col4 As New DataColumn("PRECIO4")
            col4.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col4)

            Dim col5 As New DataColumn("PRECIO5")
            col5.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col5)

            Dim col6 As New DataColumn("PRECIO6")
            col6.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col6)

            Dim col7 As New DataColumn("PRECIO7")
            col7.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col7)

            Dim col8 As New DataColumn("PRECIO8")
            col8.DataType = Type.GetType("System.Double")
            dt.Columns.Add(col8)

            Dim rg As DataRow

            ' Exactly one row is built, holding the whole scheme.
            rg = dt.NewRow
            rg("ESQUEMA") = txtEsquema.Texto
            rg("PRECIO1") = txtUtil1.Valor
            rg("PRECIO2") = txtUtil2.Valor
            rg("PRECIO3") = txtUtil3.Valor
            rg("PRECIO4") = txtUtil4.Valor
            rg("PRECIO5") = txtUtil5.Valor
            rg("PRECIO6") = txtUtil6.Valor
            rg("PRECIO7") = txtUtil7.Valor
            rg("PRECIO8") = txtUtil8.Valor
            dt.Rows.Add(rg)

            Dim cnn As New clsConexiones.clsConexiones
            Dim CN As New SqlConnection
            cnn.Conexion(CN)

            ' The Editar flag chosen by the caller picks between insert and update, and it also
            ' picks the message shown afterwards.
            If Editar = False Then
                cnn.Grabar("ESQ_UTILIDADES", dt, CN)
            Else
                ' The existing record is matched by IDEsquema, the row Load read, so a changed name
                ' is saved on it too.
                cnn.Modificar(dt, "ESQ_UTILIDADES", "ID", IDEsquema, CN, True, False)
            End If

            If Editar = True Then
                MsgBox("Esquema editado con éxito.")
            Else
                MsgBox("Esquema registrado con éxito.")
            End If

            ' Disabling the button stops this form instance from saving a second time, for example
            ' inserting the same scheme twice.
            btnAceptar.Enabled = False

        End If


    End Sub

    Private Sub frmDefinirEsquemas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter acts like Tab, moving focus to the next control. Setting Handled keeps the Enter
        ' character from reaching the control.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmDefinirEsquemas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If Editar = True Then
            Dim cnn As New clsConexiones.clsConexiones
            Dim CN As New SqlConnection
            cnn.Conexion(CN)

            Dim dtE As New DataTable
            dtE = cnn.LeerSQL("SELECT * FROM ESQ_UTILIDADES WHERE ID=" & IDEsquema, CN)

            Dim rw As DataRow
            ' Only the first returned row is used; the query expects exactly one row for that ID.
            rw = dtE.Rows(0)

            txtEsquema.Texto = rw.Item("ESQUEMA")
            txtUtil1.Valor = rw.Item("PRECIO1")
            txtUtil2.Valor = rw.Item("PRECIO2")
            txtUtil3.Valor = rw.Item("PRECIO3")
            txtUtil4.Valor = rw.Item("PRECIO4")
            txtUtil5.Valor = rw.Item("PRECIO5")
            txtUtil6.Valor = rw.Item("PRECIO6")
            txtUtil7.Valor = rw.Item("PRECIO7")
            txtUtil8.Valor = rw.Item("PRECIO8")

            CN.Close()
        End If


    End Sub
End Class
