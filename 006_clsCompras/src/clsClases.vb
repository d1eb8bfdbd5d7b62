Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones

Public Class clsCompras
    Public Enum tipoDocumento
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
        ' Purchases on credit (041 frmAux lists them through VerCompras); the listing has no tab of its own for them.
        Credito = 4
    End Enum
    ''' <summary>
    ''' TDocto defaults to 0 unless set, and 0 matches no branch in Mostrar, so no screen opens.
    ''' </summary>
    Public TDocto As clsCompras.tipoDocumento

    Public Property Serie() As String
        Get
            Return varSerie  'Aquí estamos retornando lo que tenga el campo serie en el formulario
        End Get
        Set(ByVal Value As String)
            varSerie = Value  'Aquí estamos asignado el valor determinado al campo serie
        End Set
    End Property

    Public Property Folio() As String
        Get
            Return varFolio  'Aquí estamos retornando lo que tenga el campo Folio en el formulario
        End Get
        Set(ByVal Value As String)
            varFolio = Value  'Aquí estamos asignado el valor determinado al campo Folio
        End Set
    End Property

    Public Property Editar() As Boolean
        Get
            Return varEditar  'Aquí estamos retornando lo que tenga el campo Editar
        End Get
        Set(ByVal Value As Boolean)
            varEditar = Value  'Aquí estamos asignado el valor determinado al campo Editar
        End Set
    End Property

    Public Property Cancelar() As Boolean
        Get
            Return varCancelar  'Aquí estamos retornando lo que tenga el campo Cancelar
        End Get
        Set(ByVal Value As Boolean)
            varCancelar = Value  'Aquí estamos asignado el valor determinado al campo Cancelar
        End Set
    End Property

    Public Sub VerCompras()
        frmLstCompras = New frmListadoCompras
        frmLstCompras.tipoDoctos = TDocto
        frmLstCompras.Show()
    End Sub

    Public Sub Mostrar()
        Dim VarVidrio As Boolean

        ' Only purchases check the VIDRIOS setting in Conf.ini to choose the glass-trade screen.
        ' Returns and orders always open their single screen.
        If TDocto = tipoDocumento.Compras Then
            VarVidrio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", False)
            If VarVidrio = False Then
                frmCompras = New frmCompra
                frmCompras.Editar = varEditar
                frmCompras.Cancelar = varCancelar

                ' Serie and Folio are passed only when editing or cancelling. A new document
                ' starts without them.
                If varEditar = True Or varCancelar = True Then
                    frmCompras.Serie = varSerie
                    frmCompras.Folio = varFolio
                End If
                frmCompras.Show()
            ElseIf VarVidrio = True Then
                frmCompraVidrio = New frmCompraVidrios
                frmCompraVidrio.Editar = varEditar
                frmCompraVidrio.Cancelar = varCancelar

                If varEditar = True Or varCancelar = True Then
                    frmCompraVidrio.Serie = varSerie
                    frmCompraVidrio.Folio = varFolio
                End If
                frmCompraVidrio.Show()
            End If
        ElseIf TDocto = tipoDocumento.DevCompra Then
            frmDevoluciones = Tardio("clsCompras20.frmDevCompra")
            frmDevoluciones.Editar = varEditar
            frmDevoluciones.Cancelar = varCancelar

            If varEditar = True Or varCancelar = True Then
                frmDevoluciones.Serie = varSerie
                frmDevoluciones.Folio = varFolio
            End If

            frmDevoluciones.Show()
        ElseIf TDocto = tipoDocumento.OrdenesCompra Then
            frmOrdenes = Tardio("clsCompras20.frmOrdenCompra")
            frmOrdenes.Editar = varEditar
            frmOrdenes.Cancelar = varCancelar

            If varEditar = True Or varCancelar = True Then
                frmOrdenes.Serie = varSerie
                frmOrdenes.Folio = varFolio
            End If

            frmOrdenes.Show()
        End If
    End Sub

    Public Sub New()
        DatosINI()
    End Sub

End Class

Public Class clsExportar
    Public Sub Exportar(ByVal Tabla As String, ByVal Serie As String, ByVal Folio As Long)
        Dim dialogo As New SaveFileDialog 'Declaramos la variabe dialogo como nuevo dialogo para buscar archivos .
        dialogo.Filter = "Archivos Modelo (*.cmp)|*.cmp"   'Filtramos la búsqueda, solo archivos .cmp
        dialogo.CheckFileExists = False     'Si el archivo no existe que no nos muestre ningún error
        dialogo.Title = "Selección del archivo a exportar" 'Titulo del dialogo que vamos a mostrar.
        dialogo.ShowDialog() 'Mostramos el dialogo

        Dim Consulta As String
        Dim RegistroID As Long
        Dim Registro As DataRow
        Dim DsDatos As DataSet
        Dim CADpartidas As SqlDataAdapter
        Dim TablaID As DataTable
        Dim RUTA As String

        ' A cancelled dialog leaves FileName empty, and the export stops before any connection is
        ' made.
        If Not dialogo.FileName = "" Then
            RUTA = dialogo.FileName
        Else : Exit Sub
        End If

        Dim sc As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        ' If Conexion returns False, no file is written.
        If sc.Conexion(cnn) = False Then
            Exit Sub
        End If
        Try

        DsDatos = New DataSet

        ' Tabla is a prefix naming two tables. For example, "COMPRAS" reads the header from
        ' COMPRAS_CAB, joined to PROVEEDORES by PROVEEDOR = CLAVE, and the lines from
        ' COMPRAS_PART.
        Consulta = "SELECT " & _
                        "    dbo." & Tabla & "_CAB.*, " & _
                        "dbo.PROVEEDORES.* " & _
                        " FROM dbo." & Tabla & "_CAB" & _
                        " INNER JOIN " & _
                        " dbo.PROVEEDORES ON dbo." & Tabla & "_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE " & _
                        " WHERE dbo." & Tabla & "_CAB.FOLIO = " & Folio & _
                        " AND dbo." & Tabla & "_CAB.SERIE = '" & Replace(Serie, "'", "''") & "'"

        TablaID = New DataTable
        ' Serie and Folio must match an existing header. The first matching row's ID is what the
        ' item-line query filters on through IDDOCTO.
        TablaID = sc.LeerSQL("SELECT ID FROM " & Tabla & "_CAB WHERE FOLIO = " & Folio & " AND SERIE = '" & Replace(Serie, "'", "''") & "'", cnn)

        Registro = TablaID(0)
        RegistroID = Registro("ID")
        TablaID = Nothing
        ' Both SELECTs go in one batch separated by a semicolon, so a single Fill returns the
        ' header as table 0 and the lines as table 1.
        Consulta = Consulta & ";SELECT " & _
                     "    dbo." & Tabla & "_PART.*, " & _
                     "dbo.INVENTARIO.* " & _
                     " FROM  " & _
                     " dbo." & Tabla & "_PART" & _
                     " INNER JOIN " & _
                     " dbo.INVENTARIO ON dbo." & Tabla & "_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                     " WHERE dbo." & Tabla & "_PART.IDDOCTO = " & RegistroID

        CADpartidas = New SqlClient.SqlDataAdapter(Consulta, cnn)
        CADpartidas.Fill(DsDatos)

        ' These renames depend on the order of the two SELECTs in Consulta.
        DsDatos.Tables(0).TableName = "CABEZA"
        DsDatos.Tables(1).TableName = "PARTIDAS"
        Finally
            cnn.Close()
        End Try
        ' The file holds XML with its schema, whatever extension the user picks, so the column
        ' types can be read back with it.
        DsDatos.WriteXml(RUTA, XmlWriteMode.WriteSchema)

        DsDatos = Nothing
    End Sub

End Class
