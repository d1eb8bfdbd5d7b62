' Copies the INVENTARIO table from a user-chosen Access file into the INVENTARIO table of a SQL
' Server database. Codes missing on the SQL side are inserted, and existing rows are updated when
' their prices, description or control code differ. The user first picks the .mdb path, which is
' stored in txtRutaBDs, and then presses Aceptar. The Access rows are read once into a DataTable,
' and each row is looked up by CODIGO through clsConexiones. Each row written on the SQL side gets
' SINCRONIZADO set to 0.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Globalization
Imports clsConexiones.clsConexiones

Public Class frmPrecios

    ''' <summary>
    ''' These form-level fields are replaced on every run of btnAceptar_Click.
    ''' </summary>
    Dim conexion As OleDbConnection
    Dim tabla As DataTable
    Dim adaptador As OleDbDataAdapter
    Dim constructor As OleDbCommandBuilder
    Dim reader As OleDbDataReader


    Private Sub btnCertificado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertificado.Click

        Dim dialogo = New OpenFileDialog()

        dialogo.Filter = "Archivos de base de Datos de Access (*.mdb)|*.mdb"
        dialogo.Multiselect = False
        ' With CheckFileExists off, a typed path to a file that does not exist is accepted here
        ' and only fails when the connection opens.
        dialogo.CheckFileExists = False
        dialogo.Title = "Selección del archivo de Base de Datos"

        dialogo.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the path already in txtRutaBDs is kept.
        If dialogo.FileName <> "" Then
            Dim miArchivo As String = dialogo.FileName

            Me.txtRutaBDs.Texto = miArchivo

        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Function EscapaSQL(ByVal valor As Object) As String
        ' Doubling single quotes lets text sit inside a quoted SQL literal, so O'Brien becomes
        ' O''Brien. Null or DBNull input becomes an empty string.
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' The invariant culture always gives a dot as the decimal separator, so 12,5 under a Spanish
    ''' locale is written as 12.5. Missing values become the SQL keyword NULL, unquoted.
    ''' </summary>
    Private Function NumeroSQL(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then
            Return "NULL"
        End If
        Return Convert.ToString(valor, CultureInfo.InvariantCulture)
    End Function

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtRutaBDs.Texto) = 0 Then
            MsgBox("Debes especificar la ruta de la base de datos.")
            Exit Sub
        End If

        ' The path is concatenated before Format runs, so there are no placeholders and the path
        ' is used literally.
        Dim dataSource As String = String.Format("Provider=Microsoft.jet.OLEDB.4.0; Data Source=" & txtRutaBDs.Texto)

        conexion = New OleDbConnection(dataSource)

        ' Open runs before Try, so a failure here skips the Finally and the success message.
        conexion.Open()
        Try

        tabla = New DataTable

        adaptador = New OleDbDataAdapter("SELECT * FROM INVENTARIO ORDER BY CODIGO", conexion)

        constructor = New OleDbCommandBuilder(adaptador)

        ' The whole Access table is loaded in CODIGO order, and this order drives the progress
        ' count.
        adaptador.Fill(tabla)

        'Conexion con SQL
        Dim cnx As New clsConexiones.clsConexiones
        Dim conn As New SqlConnection

        ' When Conexion returns False the sub exits early: Finally still closes the Access
        ' connection, and no message is shown.
        If Not cnx.Conexion(conn) Then
            Exit Sub
        End If

        Dim TablaTemp As New DataTable

        Dim cont As Integer

        ' The bar runs from 0 to the row count, so 250 rows give the values 1 through 250.
        pBar.Maximum = tabla.Rows.Count

        pBar.Value = 0

        For Each renglon As System.Data.DataRow In tabla.Rows
            cont = cont + 1
            pBar.Value = cont
            pBar.Refresh()

            lblCont.Text = cont

            Dim CodControl As String
            Dim Descrip As String
            Dim STR As String

            Descrip = Convert.ToString(renglon("DESRIPCION"))

            ' Quotes are replaced with spaces instead of being doubled. The same cleaned text is
            ' written and also compared on the update check.
            If InStr(Descrip, "'") <> 0 Then
                Descrip = Replace(Descrip, "'", " ")
            End If

            TablaTemp = cnx.LeerSQL("SELECT CODIGO, DESCRIPCION, CODIGO2,  PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5 FROM INVENTARIO WHERE CODIGO ='" & EscapaSQL(renglon("CODIGO")) & "'", conn)

            ' When no SQL row has this CODIGO, the row is inserted with TIPO 'I', and the Access
            ' CONTROL column is stored as CODIGO2.
            If TablaTemp.Rows.Count = 0 Then

                cnx.EjecutaSQL("INSERT INTO INVENTARIO (TIPO, CODIGO, DESCRIPCION, LINEA, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, P_IVA, CODIGO2, SINCRONIZADO) VALUES ('I','" & EscapaSQL(renglon("CODIGO")) & "', '" & Descrip & "', '" & EscapaSQL(renglon("LINEA")) & "', " & NumeroSQL(renglon("PRECIO1")) & ", " & NumeroSQL(renglon("PRECIO2")) & ", " & NumeroSQL(renglon("PRECIO3")) & ", " & NumeroSQL(renglon("PRECIO4")) & "," & NumeroSQL(renglon("PRECIO5")) & ", " & NumeroSQL(renglon("IMPUESTO")) & ", '" & EscapaSQL(renglon("CONTROL")) & "',0)", conn)
                Continue For
            End If

            Dim rtemp As DataRow

            rtemp = TablaTemp.Rows(0)

            ' Nulls on both sides become empty strings, so a null on one side and an empty value
            ' on the other count as equal.
            If IsDBNull(renglon("Control")) = True Then
                CodControl = ""
            Else
                CodControl = renglon("Control")
            End If

            If IsDBNull(rtemp("CODIGO2")) = True Then
                STR = ""
            Else
                STR = rtemp("CODIGO2")
            End If

            ' An update happens only when a price, the control code or the description differs.
            ' LINEA and IMPUESTO are rewritten only when that happens.
            If (rtemp("PRECIO1") <> renglon("PRECIO1") Or rtemp("PRECIO2") <> renglon("PRECIO2") Or rtemp("PRECIO3") <> renglon("PRECIO3") Or rtemp("PRECIO4") <> renglon("PRECIO4") Or rtemp("PRECIO5") <> renglon("PRECIO5") Or STR <> CodControl Or Convert.ToString(rtemp("DESCRIPCION")) <> Descrip) Then
                cnx.EjecutaSQL("UPDATE  INVENTARIO SET  DESCRIPCION='" & Descrip & "', " & _
                                    "LINEA='" & EscapaSQL(renglon("LINEA")) & "' ," _
                                    & "PRECIO1=" & NumeroSQL(renglon("PRECIO1")) & ", " _
                                    & "PRECIO2=" & NumeroSQL(renglon("PRECIO2")) & ", " _
                                    & "PRECIO3=" & NumeroSQL(renglon("PRECIO3")) & ", " _
                                    & "PRECIO4=" & NumeroSQL(renglon("PRECIO4")) & ", " _
                                    & "PRECIO5=" & NumeroSQL(renglon("PRECIO5")) & ", " _
                                    & "P_IVA=" & NumeroSQL(renglon("IMPUESTO")) & ", " _
                                    & "CODIGO2='" & EscapaSQL(CodControl) & "', " _
                                    & "SINCRONIZADO = 0 " _
                                    & " WHERE CODIGO='" & EscapaSQL(renglon("CODIGO")) & "'", conn)
            End If


        Next
        Finally
            conexion.Close()
        End Try
        MsgBox("Precios actualizados")

    End Sub

    Private Sub frmPrecios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
