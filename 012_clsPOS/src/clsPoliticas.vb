' Looks up pricing policies for sales documents in SQL Server and turns them into a price or
' discount result. PoliticaCabeza calls LLevaPolitica, which reads the first active policy linked
' to a document type and checks its date window. It returns an sPoliticas that PoliticaCabeza
' reduces to the simpler Politicas. Each query helper opens its own connection through
' clsConexiones and closes it after reading.
Imports System.Data.SqlClient

Public Class clsPoliticas

    ''' <summary>
    ''' Result handed back to callers: a replacement price, a discount percentage and whether any
    ''' policy applies.
    ''' </summary>
    Structure Politicas
        Dim Precio As Double
        Dim PDescto As Double
        Dim Aplica As Boolean
    End Structure

    ''' <summary>
    ''' Detail read from one policy row, with Clave identifying the policy it came from.
    ''' </summary>
    Structure sPoliticas
        Dim Clave As String
        Dim Aplica As Boolean
        Dim Precio As Double
        Dim Descto As Double
        Dim PrecioOferta As Double
        Dim Acumulativa As Boolean
        Dim Sustitutiva As Boolean
    End Structure
    Public Function PoliticasPartida(ByVal Codigo As String, ByVal Cantidad As Double, ByVal Precio As Double, ByVal Documento As String) As Politicas
        Return New Politicas
    End Function

    ''' <summary>
    ''' Precio is appended to the literal "Precio" to form the column name, so "2" selects column
    ''' Precio2. The result is 0 when the connection fails or no inventory row matches Codigo.
    ''' Single quotes in Codigo are doubled before it is embedded in the SQL text.
    ''' </summary>
    Private Function DamePrecio(ByVal Codigo As String, ByVal Precio As String) As Double
        Dim CnxClass As New clsConexiones.clsConexiones
        Dim CXN As New SqlClient.SqlConnection
        Dim Tb As New DataTable
        Dim Sql As String

        DamePrecio = 0
        If Not CnxClass.Conexion(CXN) Then Exit Function
        Sql = "Select " & "Precio" & Precio & " from Inventario where Codigo='" & Replace(Codigo, "'", "''") & "'"
        Tb = CnxClass.LeerSQL(Sql, CXN)
        CXN.Close()
        If Tb.Rows.Count > 0 Then DamePrecio = Tb.Rows(0)(0)
        Return DamePrecio

    End Function

    Private Function AplicaPolitica(Cantidad As Double, Precio As Double, Codigo As String, TipoNota As String) As Politicas
        Dim Tb As New DataTable
        Dim TbPoliticas As New DataTable
        Dim Dr As DataRow
        Dim CnxClass As New clsConexiones.clsConexiones
        Dim Cxn As New SqlClient.SqlConnection
        Dim FI As Date
        Dim FF As Date
        Dim Des As Double
        Dim Linea As String
        Dim Marca As String
        Dim PrecioOferta As Double
        Dim Importe As Double
        Dim Proveedor As String
        Dim Aplica As Boolean
        Dim Acumulativa As Boolean
        Dim Sustitutiva As Boolean
        Dim Sql As String
        Dim Salgo As Boolean

        If Not CnxClass.Conexion(Cxn) Then Exit Function
        Sql = "SELECT     dbo.POLITICAS.CLAVE, dbo.POL_DOCTOS.CLAVE_DOCTO, dbo.POLITICAS.STATUS, dbo.POLITICAS.VIGENCIA, " _
        & "dbo.POLITICAS.SEAPLICA, dbo.POLITICAS.CUANTO,  dbo.POLITICAS.TIPOOFERTA, dbo.POLITICAS.PRECIO, dbo.POLITICAS.CANTIDAD, " _
        & "dbo.POLITICAS.LINEA, dbo.POLITICAS.MARCA, dbo.POLITICAS.PROVEEDOR,  dbo.POLITICAS.ACUMULATIVA, dbo.POLITICAS.SUSTITUTIVA, " _
        & "dbo.POLITICAS.PORC_DESCTO, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.FECHAI,  dbo.POLITICAS.FECHAF, dbo.POLITICAS.ATODO " _
        & "FROM dbo.POL_DOCTOS INNER JOIN  dbo.POLITICAS ON dbo.POL_DOCTOS.CLAVE_POL = dbo.POLITICAS.CLAVE " _
        & "WHERE  (dbo.POLITICAS.STATUS = 'A')"
        Tb = CnxClass.LeerSQL(Sql, Cxn)

        For Each Dr In Tb.Rows
            ' The dates are read only for policies flagged with VIGENCIA, so rows without a date
            ' window never have their date columns converted.
            Salgo = Dr("VIGENCIA")
            If Salgo Then
                FI = Dr("FECHAI")
                FF = Dr("FECHAF")
            End If
            Aplica = Dr("SEAPLICA")
            Importe = Dr("CUANTO")
            PrecioOferta = Dr("PRECIO_OFERTA")
            Des = Dr("PORC_DESCTO")
            Linea = Dr("LINEA")
            Marca = Dr("MARCA")
            Proveedor = Dr("PROVEEDOR")
            Acumulativa = Dr("ACUMULATIVA")
            Sustitutiva = Dr("SUSTITUTIVA")
            ' The item's line, brand and supplier are fetched only when the policy restricts by at
            ' least one of them.
            If Len(Linea) > 0 Or Len(Marca) > 0 Or Len(Proveedor) > 0 Then
                TbPoliticas = CnxClass.LeerSQL("SELECT LINEA, MARCA, PROVEEDOR FROM INVENTARIO WHERE CODIGO='" + Replace(Codigo, "'", "''") + "'", Cxn)
            End If
        Next
        Cxn.Close()
    End Function

    Private Function LLevaPolitica(TipoNota As String) As sPoliticas
        Dim Tbi As New DataTable
        Dim Cxn As New SqlClient.SqlConnection
        Dim CnxClass As New clsConexiones.clsConexiones
        Dim Dr As DataRow
        Dim F1 As Date
        Dim F2 As Date
        Dim FA As Date
        Dim Aplica As Boolean
        Dim Siempre As Boolean
        Dim Sql As String

        ' The fields start at zero and False so that an early exit yields a result that does not
        ' apply. Early exits happen on a failed connection or when no rows match.
        LLevaPolitica.Descto = 0
        LLevaPolitica.Precio = 0
        LLevaPolitica.PrecioOferta = 0
        LLevaPolitica.Aplica = False

        If Not CnxClass.Conexion(Cxn) Then Exit Function
        Sql = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, POLITICAS.SEAPLICA, " _
        & "POLITICAS.CUANTO, POLITICAS.CANTIDAD,  POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO, " _
        & "POL_DOCTOS.CLAVE_DOCTO  FROM POLITICAS INNER JOIN POL_DOCTOS ON POLITICAS.CLAVE = POL_DOCTOS.CLAVE_POL " _
        & "WHERE POLITICAS.STATUS='A' AND POL_DOCTOS.CLAVE_DOCTO='" & Replace(TipoNota, "'", "''") & "' AND POLITICAS.SEAPLICA='SIEMPRE' AND ATODO=1"

        Dim Preguntas As Integer
        Tbi = CnxClass.LeerSQL(Sql, Cxn)
        ' The connection is released as soon as the rows are read, because the checks below need
        ' only the DataTable.
        Cxn.Close()
        Preguntas = Tbi.Rows.Count
        If Preguntas = 0 Then Exit Function
        ' When several policies match, only the first row returned is evaluated.
        Dr = Tbi.Rows(0)
        '   VERIFICAR SI PASA REGLA DE VIENCIA
        Aplica = False
        Siempre = False

        ' A policy without VIGENCIA applies regardless of today's date.
        If Dr("VIGENCIA") = False Then
            Aplica = True
        ElseIf Dr("VIGENCIA") = True Then
            FA = Dr("FECHAI")
            F2 = Dr("FECHAF")
            Dim DtI As DateTime
            DtI = DateTime.Now
            ' Formatting to "yyyy-MM-dd" drops the time of day, so today's date is compared with
            ' FECHAI as a whole day. The policy counts as in force when today equals FECHAI or
            ' lies after FECHAI up to and including FECHAF.
            F1 = DtI.ToString("yyyy-MM-dd")
            If F1 = FA Then
                Aplica = True
            ElseIf F1 > FA And F1 <= F2 Then
                Aplica = True
            End If
        End If
        ' The query already filters on SEAPLICA='SIEMPRE', so every row reaching this point sets
        ' Siempre.
        If Dr("SEAPLICA") = "SIEMPRE" Then
            Siempre = True
        End If
        ' TIPOOFERTA chooses which single field is filled, and the other two stay 0. For a
        ' "PRECIO" policy with PRECIO 100, the stored Precio becomes 99.
        If Dr("TIPOOFERTA") = "DESCUENTO" Then
            LLevaPolitica.Descto = Dr("PORC_DESCTO")
        ElseIf Dr("TIPOOFERTA") = "PRECIO" Then
            LLevaPolitica.Precio = Dr("PRECIO") - 1
        ElseIf Dr("TIPOOFERTA") = "PRECIOOFERTA" Then
            LLevaPolitica.PrecioOferta = Dr("PRECIO_OFERTA")
        End If
        LLevaPolitica.Clave = Dr("CLAVE")
        ' Both the date check and the SIEMPRE flag must hold. Otherwise Aplica stays False, even
        ' though the price or discount fields may already be filled.
        If Aplica And Siempre Then
            LLevaPolitica.Aplica = True
        End If
        Return LLevaPolitica

    End Function
    ''' <summary>
    ''' PrecioOferta from the policy is not carried into the result. A policy price is copied only
    ''' when it differs from PrecioActual. For example, a policy Precio of 99 with PrecioActual 99
    ''' leaves Poli.Precio at 0.
    ''' </summary>
    Public Function PoliticaCabeza(NotaActual As String, PrecioActual As Integer) As Politicas
        Dim Politica As sPoliticas
        Dim Poli As New Politicas

        Politica = LLevaPolitica(NotaActual)
        If Politica.Aplica Then
            Poli.Aplica = True
            Poli.PDescto = Politica.Descto
            If Not Politica.Precio = PrecioActual Then
                Poli.Precio = Politica.Precio
            End If
        Else
            ' The fields are reset explicitly so that a non-applying result never carries a
            ' leftover discount or price.
            Poli.Aplica = False
            Poli.PDescto = 0
            Poli.Precio = 0
        End If
        Return Poli
    End Function
End Class
