Imports System.Data.SqlClient

''' <summary>
''' Members of the invoice form that its other pieces call and no piece holds: grid helpers, the links to the
''' documents the invoice comes from, and the receivables charge. Written from their callers, after the same
''' members of the sibling forms (frmCotizaciones, frmRemisiones20).
''' </summary>
Partial Public Class frmFacturas

    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function ExisteColumnaEquivalencia(ByVal Columna As String, ByVal dr As DataRow) As Boolean
        If dr.Table.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>Applies the general discount to every line and recalculates it.</summary>
    Private Sub RecalcularTodo()
        Dim n As Integer
        For n = 0 To Grid.Rows.Count - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, n).Value = CDbl(txtDescuentoGeneral.Valor)
            Calculos(n)
        Next
    End Sub

    ''' <summary>True while no POS ticket has been added to this invoice.</summary>
    Private Function ArrayNulo() As Boolean
        Return Tickets Is Nothing
    End Function

    Private Sub DatosVendedor()

        If Len(txtVendedor.Texto) = 0 Then
            Exit Sub
        End If

        Dim objProcedures As New clsProcedures.clsProcedures
        Dim dr As DataRow

        dr = objProcedures.BuscaVendedor(txtVendedor.Texto)
        If Len(dr("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
        Else
            ErrorProvider1.Clear()
        End If

        objProcedures = Nothing

    End Sub

    ''' <summary>Adds the invoiced quantity to the linked order, quote or delivery note line.</summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cvSql As SqlCommand
        Dim Tabla As String = ""
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If

        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        cvSql = New SqlCommand(sql, cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
        cvSql.Parameters.AddWithValue("@ID", ID)
        cvSql.ExecuteNonQuery()

        If Ref = "P" Then
            sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            cvSql = New SqlCommand(sql, cnl)
            cvSql.Transaction = Trans
            cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
            cvSql.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            cvSql.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>The stock document (concept-folio) of the delivery note with this reference.</summary>
    Private Function DameDocumento(ByVal Referencia As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        Dim cvSql As New SqlCommand("SELECT DOCUMENTO, FOLIO FROM REMISIONES_CAB WHERE REFERENCIA=@Referencia", cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Referencia", Referencia)
        Dim Tabla As New DataTable
        Tabla.Load(cvSql.ExecuteReader())
        If Tabla.Rows.Count = 0 Then Return ""
        Return Tabla.Rows(0)("DOCUMENTO") & "-" & Tabla.Rows(0)("FOLIO")
    End Function

    ''' <summary>The receivables charge of this invoice (008 clsCxC, reached late-bound).</summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Observaciones As String) As String

        If gloAfectarCxC = False Then
            Return ""
        End If
        If AfectaCxC And ConceptoCxC = "" Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Return ""
        End If

        Dim clsCargo As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        Msg1 = clsCargo.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto, Observaciones, 0, False, False, "A", 0, False, "", "", False, "F")
        clsCargo = Nothing
        Return Msg1
    End Function

    ''' <summary>Re-creates on this invoice a payment that was made on the delivery note it invoices.</summary>
    Private Function CreaAbonoXRemision(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Cliente As String, ByVal Documento As String, ByVal ConceptoAbono As String, ByVal Fecha As Date, ByVal FechaVenc As Date, ByVal Monto As Double, ByVal Vendedor As String) As String
        Dim clsAbono As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        Msg1 = clsAbono.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoAbono, txtUsuario.Texto, Cliente, Vendedor, Fecha, FechaVenc, True, Monto, txtSerie.Texto & "-" & txtFolio.Texto, Documento, "", 0, False, False, "A", 0, False, "", "", False, "F")
        clsAbono = Nothing
        Return Msg1
    End Function

End Class
