''' <summary>
''' Builds empty DataTable layouts only; no method here adds rows. A column added by name alone is
''' typed String. Typed columns get their DataType before they join a table, because a column's type
''' cannot change once the table holds data.
''' </summary>
Public Class clsCrearTablas

    ''' <summary>
    ''' Set once, in New, from the CFDI33 entry of the DATOS section of Conf.ini. TablaInventario,
    ''' CFDI and CFDIPart branch on it. CFDI40 does not consult it. The VIDRIOS and RETENCION
    ''' switches are read separately, on each call, by the methods that use them.
    ''' </summary>
    Private CFDI33 As Boolean
    ''' <summary>
    ''' Holds the LIBRES entry, converted to Boolean in New. Inside FacturasCabeza the name Libres
    ''' refers to that method's own local variable, not to this field.
    ''' </summary>
    Private Libres As Boolean

    ''' <summary>
    ''' Every column here is text.
    ''' </summary>
    Public Function TablaCuentas() As DataTable
        ' Each call builds a new DataTable that belongs to no DataSet, so column objects are never
        ' shared between calls. The result can join any DataSet that does not already hold a table
        ' named CUENTAS.
        TablaCuentas = New DataTable("CUENTAS")
        ' Adding a column by name alone makes a String column that allows DBNull and has no
        ' default, so a new row holds DBNull here, not an empty string. Ordinals follow the order
        ' of adding: RFC is 0, and TIPO ends the table at 4.
        TablaCuentas.Columns.Add("RFC")
        TablaCuentas.Columns.Add("NOMBREBANCO")
        TablaCuentas.Columns.Add("RFCBANCO")
        TablaCuentas.Columns.Add("CUENTA")
        TablaCuentas.Columns.Add("TIPO")
    End Function

    ''' <summary>
    ''' Payment header layout. IDCFDI and MONTO default to 0; the bank and account fields are text.
    ''' </summary>
    Public Function Pagos() As DataTable

        Dim Column As DataColumn

        ' The two typed columns come first, IDCFDI at ordinal 0 and MONTO at 1. The eight text
        ' columns from NUM_OPERACION to FECHAPAGO follow at 2 to 9, so the table has ten columns.
        Pagos = New DataTable("PAGOS")

        ' The same variable is pointed at a new DataColumn before each add. A DataColumn instance
        ' can belong to one table only, and adding the same instance again throws
        ' ArgumentException.
        Column = New DataColumn("IDCFDI")
        ' Type.GetType with the full name "System.Int32" resolves to the Int32 type. Every typed
        ' column in this class gets its type through the same lookup by name, so a misspelt name
        ' would return Nothing rather than a type.
        Column.DataType = System.Type.GetType("System.Int32")
        ' The Integer literal 0 matches the Int32 type directly. A row added without IDCFDI
        ' therefore carries 0, which is not the same as a row whose IDCFDI was never filled from
        ' elsewhere.
        Column.DefaultValue = 0
        Pagos.Columns.Add(Column)

        Column = New DataColumn("MONTO")
        ' MONTO is Double, so amounts keep their fractions. The Integer default 0 on the next line
        ' is stored as 0.0. Double is binary floating point, so a value such as 0.1 is held only
        ' approximately, and sums may differ from decimal arithmetic in the last digits.
        Column.DataType = System.Type.GetType("System.Double")
        Column.DefaultValue = 0
        Pagos.Columns.Add(Column)

        ' The account and operation fields are text, so a value such as "0012" keeps its leading
        ' zeros, which an Int32 column would drop. They are not checked for format or length when
        ' stored.
        Pagos.Columns.Add("NUM_OPERACION")
        Pagos.Columns.Add("RFCEMISORCTAORD")
        Pagos.Columns.Add("NOMBREBANCOCTAORD")
        Pagos.Columns.Add("CTAORDENANTE")
        Pagos.Columns.Add("RFCEMISORCTABEN")
        Pagos.Columns.Add("CTABENEFICIARIO")
        Pagos.Columns.Add("NOMBREBANCOCTABEN")
        ' FECHAPAGO is a text column. It accepts any string and parses nothing, unlike the
        ' DateTime FECHA columns elsewhere.
        Pagos.Columns.Add("FECHAPAGO")


    End Function

    ''' <summary>
    ''' Payment detail layout. All numeric columns default to 0, so a new row reads as zero amounts
    ''' rather than DBNull.
    ''' </summary>
    Public Function DetallePagos() As DataTable

        Dim Column As DataColumn

        ' The resulting order is UUID 0, SERIE 1, FOLIO 2, PARCIALIDAD 3, IMPSALDOANT 4, IMPPAGADO
        ' 5, IMPSALDOINSOLUTO 6 and IDCFDI 7. Code that reads these columns by ordinal must follow
        ' this order.
        DetallePagos = New DataTable("DETALLE_PAGOS")

        ' UUID and SERIE are text columns with no default, unlike the numeric columns after them,
        ' so they start as DBNull.
        DetallePagos.Columns.Add("UUID")
        DetallePagos.Columns.Add("SERIE")

        ' Because FOLIO is Int32, storing text that is not a whole number, such as "A12", throws
        ' when the value is assigned. It is not stored as text.
        Column = New DataColumn("FOLIO")
        Column.DataType = System.Type.GetType("System.Int32")
        Column.DefaultValue = 0
        DetallePagos.Columns.Add(Column)

        ' PARCIALIDAD is a whole number that defaults to 0, so a row that never sets it reads 0,
        ' not DBNull.
        Column = New DataColumn("PARCIALIDAD")
        Column.DataType = System.Type.GetType("System.Int32")
        Column.DefaultValue = 0
        DetallePagos.Columns.Add(Column)

        ' The three amounts are independent columns. This method defines no expression linking
        ' them, so each must be set by the caller.
        Column = New DataColumn("IMPSALDOANT")
        Column.DataType = System.Type.GetType("System.Double")
        Column.DefaultValue = 0
        DetallePagos.Columns.Add(Column)

        Column = New DataColumn("IMPPAGADO")
        Column.DataType = System.Type.GetType("System.Double")
        Column.DefaultValue = 0
        DetallePagos.Columns.Add(Column)

        Column = New DataColumn("IMPSALDOINSOLUTO")
        Column.DataType = System.Type.GetType("System.Double")
        Column.DefaultValue = 0
        DetallePagos.Columns.Add(Column)

        ' IDCFDI is Int32 here, in PAGOS and in the CFDIPart table, so the values line up directly
        ' when rows are matched across them.
        Column = New DataColumn("IDCFDI")
        Column.DataType = System.Type.GetType("System.Int32")
        Column.DefaultValue = 0
        DetallePagos.Columns.Add(Column)


    End Function

    ''' <summary>
    ''' Builds the stock layout. Editar drops the key and running figures, TallaColor adds two
    ''' flags, and the CFDI33 switch adds two code columns.
    ''' </summary>
    Public Function TablaInventario(Optional Editar As Boolean = False, Optional TallaColor As Boolean = False) As DataTable

        Dim coUNIDAD_BASE As DataColumn
        Dim coPRECIO1 As DataColumn
        Dim coPRECIO2 As DataColumn
        Dim coPRECIO3 As DataColumn
        Dim coPRECIO4 As DataColumn
        Dim coPRECIO5 As DataColumn
        Dim coPRECIO6 As DataColumn
        Dim coPRECIO7 As DataColumn
        Dim coPRECIO8 As DataColumn
        Dim coP_IVA As DataColumn
        Dim coP_UEPS As DataColumn
        Dim coT_SURT As DataColumn
        Dim coCTO_PIVOTE As DataColumn
        Dim coDIAS_STOCK_MIN As DataColumn
        Dim coDIAS_STOCK_MAX As DataColumn
        Dim coSINCRONIZADO As DataColumn
        Dim coUTIL1 As DataColumn
        Dim coUTIL2 As DataColumn
        Dim coUTIL3 As DataColumn
        Dim coUTIL4 As DataColumn
        Dim coUTIL5 As DataColumn
        Dim coUTIL6 As DataColumn
        Dim coUTIL7 As DataColumn
        Dim coUTIL8 As DataColumn
        Dim coPENDxSURTIR As DataColumn
        Dim coPENDxRECIBIR As DataColumn
        Dim coCOSTOPROM As DataColumn
        Dim coULTCOSTO As DataColumn
        Dim coCMPAS_ACUMULADAS_CANT As DataColumn
        Dim coCMPAS_ACUMULADAS_MONTO As DataColumn
        Dim coVTAS_ACUMULADAS_CANT As DataColumn
        Dim coVTAS_ACUMULADAS_MONTO As DataColumn
        Dim coEXISTENCIA As DataColumn
        Dim coFECHAALTA As DataColumn
        Dim coUNIDAD_VTA As DataColumn
        Dim coUNIDAD_CMPA As DataColumn
        Dim coSTOCK_MAX As DataColumn
        Dim coSTOCK_MIN As DataColumn
        Dim coTALLA As DataColumn
        Dim coCOLOR As DataColumn
        Dim coNumLibre1 As DataColumn
        Dim coNumLibre2 As DataColumn
        Dim coNumLibre3 As DataColumn
        Dim coNumLibre4 As DataColumn
        Dim coNumLibre5 As DataColumn
        Dim coBoolLibre1 As DataColumn
        Dim coBoolLibre2 As DataColumn

        ' Without flags and with CFDI33 off, the full layout (Editar False) has 67 columns and the
        ' edit layout (Editar True) has 55. TallaColor and CFDI33 each add two more, so the widest
        ' table has 71 columns.
        TablaInventario = New DataTable("INVENTARIO")

        ' With Editar True the layout has no CODIGO, so every later ordinal is one lower than in
        ' the full layout. Read columns by name when the same code handles both.
        If Editar = False Then TablaInventario.Columns.Add("CODIGO")

        ' CODIGO2 is ordinal 1 in the full layout and 0 in the edit layout. TIPO and DESCRIPCION
        ' follow it at the next two positions.
        TablaInventario.Columns.Add("CODIGO2")
        TablaInventario.Columns.Add("TIPO")
        TablaInventario.Columns.Add("DESCRIPCION")

        ' UNIDAD_BASE is Boolean with default False, so a new row is not marked as the base unit
        ' until the caller sets it.
        coUNIDAD_BASE = New DataColumn("UNIDAD_BASE")
        coUNIDAD_BASE.DataType = System.Type.GetType("System.Boolean")
        coUNIDAD_BASE.DefaultValue = False
        TablaInventario.Columns.Add(coUNIDAD_BASE)

        ' PRECIO1 to PRECIO8 sit at ordinals 5 to 12 in the full layout (4 to 11 with Editar
        ' True). Each is Double with default 0, so an unset price reads as 0 rather than DBNull.
        coPRECIO1 = New DataColumn("PRECIO1")
        coPRECIO1.DataType = System.Type.GetType("System.Double")
        coPRECIO1.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO1)

        coPRECIO2 = New DataColumn("PRECIO2")
        coPRECIO2.DataType = System.Type.GetType("System.Double")
        coPRECIO2.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO2)

        coPRECIO3 = New DataColumn("PRECIO3")
        coPRECIO3.DataType = System.Type.GetType("System.Double")
        coPRECIO3.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO3)

        coPRECIO4 = New DataColumn("PRECIO4")
        coPRECIO4.DataType = System.Type.GetType("System.Double")
        coPRECIO4.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO4)

        coPRECIO5 = New DataColumn("PRECIO5")
        coPRECIO5.DataType = System.Type.GetType("System.Double")
        coPRECIO5.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO5)

        coPRECIO6 = New DataColumn("PRECIO6")
        coPRECIO6.DataType = System.Type.GetType("System.Double")
        coPRECIO6.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO6)

        coPRECIO7 = New DataColumn("PRECIO7")
        coPRECIO7.DataType = System.Type.GetType("System.Double")
        coPRECIO7.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO7)

        coPRECIO8 = New DataColumn("PRECIO8")
        coPRECIO8.DataType = System.Type.GetType("System.Double")
        coPRECIO8.DefaultValue = 0
        TablaInventario.Columns.Add(coPRECIO8)

        ' UMEDIDA is text and sits between the prices and the tax rates, at ordinal 13 in the full
        ' layout.
        TablaInventario.Columns.Add("UMEDIDA")

        ' Data.DataColumn names the same type as DataColumn elsewhere; only the namespace
        ' qualification differs. P_IVA is Double with default 0, so a rate given as 16 and one
        ' given as 0.16 are both stored exactly as passed.
        coP_IVA = New Data.DataColumn("P_IVA")
        coP_IVA.DataType = System.Type.GetType("System.Double")
        coP_IVA.DefaultValue = 0
        TablaInventario.Columns.Add(coP_IVA)

        ' The column is named P_IEPS, whatever its variable is called. Lookups by name must use
        ' P_IEPS.
        coP_UEPS = New Data.DataColumn("P_IEPS")
        coP_UEPS.DataType = System.Type.GetType("System.Double")
        coP_UEPS.DefaultValue = 0
        TablaInventario.Columns.Add(coP_UEPS)

        ' LINEA to UBICACION are six text columns (ordinals 16 to 21 in the full layout). Nothing
        ' checks them against any other table.
        TablaInventario.Columns.Add("LINEA")
        TablaInventario.Columns.Add("MARCA")
        TablaInventario.Columns.Add("PROVEEDOR")
        TablaInventario.Columns.Add("ROTACION")
        TablaInventario.Columns.Add("CLASIFICACION")
        TablaInventario.Columns.Add("UBICACION")

        ' T_SURT is Int32 while the stock-day columns further on are Double. A fractional value
        ' such as 2.5 cannot stay fractional here and is stored as the whole number 2.
        coT_SURT = New DataColumn("T_SURT")
        coT_SURT.DataType = System.Type.GetType("System.Int32")
        coT_SURT.DefaultValue = 0
        TablaInventario.Columns.Add(coT_SURT)

        ' CTO_PIVOTE is Double with default 0 and is separate from COSTO_PROM and ULT_COSTO, which
        ' exist only in the full layout.
        coCTO_PIVOTE = New DataColumn("CTO_PIVOTE")
        coCTO_PIVOTE.DataType = System.Type.GetType("System.Double")
        coCTO_PIVOTE.DefaultValue = 0
        TablaInventario.Columns.Add(coCTO_PIVOTE)

        ' OBSERVACIONES is text at ordinal 24 in the full layout and 23 in the edit layout.
        TablaInventario.Columns.Add("OBSERVACIONES")

        ' UNIDAD_VTA and UNIDAD_CMPA are Boolean flags with default False, like UNIDAD_BASE. All
        ' three can be True at once; nothing here enforces only one.
        coUNIDAD_VTA = New DataColumn("UNIDAD_VTA")
        coUNIDAD_VTA.DataType = System.Type.GetType("System.Boolean")
        coUNIDAD_VTA.DefaultValue = False
        TablaInventario.Columns.Add(coUNIDAD_VTA)

        coUNIDAD_CMPA = New DataColumn("UNIDAD_CMPA")
        coUNIDAD_CMPA.DataType = System.Type.GetType("System.Boolean")
        coUNIDAD_CMPA.DefaultValue = False
        TablaInventario.Columns.Add(coUNIDAD_CMPA)

        ' STOCK_MAX and STOCK_MIN are Double, so fractional quantities survive. No check here
        ' keeps STOCK_MIN below STOCK_MAX.
        coSTOCK_MAX = New DataColumn("STOCK_MAX")
        coSTOCK_MAX.DataType = System.Type.GetType("System.Double")
        coSTOCK_MAX.DefaultValue = 0
        TablaInventario.Columns.Add(coSTOCK_MAX)

        coSTOCK_MIN = New DataColumn("STOCK_MIN")
        coSTOCK_MIN.DataType = System.Type.GetType("System.Double")
        coSTOCK_MIN.DefaultValue = 0
        TablaInventario.Columns.Add(coSTOCK_MIN)

        ' Type.GetType is the same System.Type call used above, written without the System prefix.
        ' DIAS_STOCK_MIN and DIAS_STOCK_MAX are Double, unlike the Int32 T_SURT.
        coDIAS_STOCK_MIN = New DataColumn("DIAS_STOCK_MIN")
        coDIAS_STOCK_MIN.DataType = Type.GetType("System.Double")
        coDIAS_STOCK_MIN.DefaultValue = 0
        TablaInventario.Columns.Add(coDIAS_STOCK_MIN)

        coDIAS_STOCK_MAX = New DataColumn("DIAS_STOCK_MAX")
        coDIAS_STOCK_MAX.DataType = Type.GetType("System.Double")
        coDIAS_STOCK_MAX.DefaultValue = 0
        TablaInventario.Columns.Add(coDIAS_STOCK_MAX)

        ' ESQUEMA_UTIL, STATUS and RESPONSABLE are text columns at ordinals 31 to 33 in the full
        ' layout.
        TablaInventario.Columns.Add("ESQUEMA_UTIL")
        TablaInventario.Columns.Add("STATUS")
        TablaInventario.Columns.Add("RESPONSABLE")

        ' SINCRONIZADO defaults to False, so every row added through this layout reads as not
        ' synchronised until set.
        coSINCRONIZADO = New DataColumn("SINCRONIZADO")
        coSINCRONIZADO.DataType = Type.GetType("System.Boolean")
        coSINCRONIZADO.DefaultValue = False
        TablaInventario.Columns.Add(coSINCRONIZADO)

        ' UTIL1 to UTIL8 mirror PRECIO1 to PRECIO8 by number, at ordinals 35 to 42 in the full
        ' layout. This method stores no formula between the two sets.
        coUTIL1 = New DataColumn("UTIL1")
        coUTIL1.DataType = Type.GetType("System.Double")
        coUTIL1.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL1)

        coUTIL2 = New DataColumn("UTIL2")
        coUTIL2.DataType = Type.GetType("System.Double")
        coUTIL2.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL2)

        coUTIL3 = New DataColumn("UTIL3")
        coUTIL3.DataType = Type.GetType("System.Double")
        coUTIL3.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL3)

        coUTIL4 = New DataColumn("UTIL4")
        coUTIL4.DataType = Type.GetType("System.Double")
        coUTIL4.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL4)

        coUTIL5 = New DataColumn("UTIL5")
        coUTIL5.DataType = Type.GetType("System.Double")
        coUTIL5.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL5)

        coUTIL6 = New DataColumn("UTIL6")
        coUTIL6.DataType = Type.GetType("System.Double")
        coUTIL6.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL6)

        coUTIL7 = New DataColumn("UTIL7")
        coUTIL7.DataType = Type.GetType("System.Double")
        coUTIL7.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL7)

        coUTIL8 = New DataColumn("UTIL8")
        coUTIL8.DataType = Type.GetType("System.Double")
        coUTIL8.DefaultValue = 0
        TablaInventario.Columns.Add(coUTIL8)

        ' The running figures, the registration date and POLITICA exist only when Editar is False.
        ' A row from the edit layout cannot hold stock, cost or accumulated sales.
        If Editar = False Then
            ' The column name is PENDXSURTIR with a capital X. The DataTable finds it by name
            ' without regard to letter case when no other column differs only in case.
            coPENDxSURTIR = New DataColumn("PENDXSURTIR")
            coPENDxSURTIR.DataType = Type.GetType("System.Double")
            coPENDxSURTIR.DefaultValue = 0
            TablaInventario.Columns.Add(coPENDxSURTIR)

            coPENDxRECIBIR = New DataColumn("PENDXRECIBIR")
            coPENDxRECIBIR.DataType = Type.GetType("System.Double")
            coPENDxRECIBIR.DefaultValue = 0
            TablaInventario.Columns.Add(coPENDxRECIBIR)

            ' COSTO_PROM and ULT_COSTO are separate Double columns, both starting at 0. The column
            ' name uses an underscore (COSTO_PROM), whatever the variable is called.
            coCOSTOPROM = New DataColumn("COSTO_PROM")
            coCOSTOPROM.DataType = Type.GetType("System.Double")
            coCOSTOPROM.DefaultValue = 0
            TablaInventario.Columns.Add(coCOSTOPROM)

            coULTCOSTO = New DataColumn("ULT_COSTO")
            coULTCOSTO.DataType = Type.GetType("System.Double")
            coULTCOSTO.DefaultValue = 0
            TablaInventario.Columns.Add(coULTCOSTO)

            ' The four accumulated columns hold quantity and amount for purchases and sales
            ' separately, at ordinals 47 to 50. Each starts at 0, not DBNull.
            coCMPAS_ACUMULADAS_CANT = New DataColumn("CMPAS_ACUMULADAS_CANT")
            coCMPAS_ACUMULADAS_CANT.DataType = System.Type.GetType("System.Double")
            coCMPAS_ACUMULADAS_CANT.DefaultValue = 0
            TablaInventario.Columns.Add(coCMPAS_ACUMULADAS_CANT)

            coCMPAS_ACUMULADAS_MONTO = New DataColumn("CMPAS_ACUMULADAS_MONTO")
            coCMPAS_ACUMULADAS_MONTO.DataType = System.Type.GetType("System.Double")
            coCMPAS_ACUMULADAS_MONTO.DefaultValue = 0
            TablaInventario.Columns.Add(coCMPAS_ACUMULADAS_MONTO)

            coVTAS_ACUMULADAS_CANT = New DataColumn("VTAS_ACUMULADAS_CANT")
            coVTAS_ACUMULADAS_CANT.DataType = System.Type.GetType("System.Double")
            coVTAS_ACUMULADAS_CANT.DefaultValue = 0
            TablaInventario.Columns.Add(coVTAS_ACUMULADAS_CANT)

            coVTAS_ACUMULADAS_MONTO = New DataColumn("VTAS_ACUMULADAS_MONTO")
            coVTAS_ACUMULADAS_MONTO.DataType = System.Type.GetType("System.Double")
            coVTAS_ACUMULADAS_MONTO.DefaultValue = 0
            TablaInventario.Columns.Add(coVTAS_ACUMULADAS_MONTO)

            ' EXISTENCIA sits at ordinal 51 and defaults to 0. A row from the edit layout has no
            ' such column, so reading it by name there throws ArgumentException.
            coEXISTENCIA = New DataColumn("EXISTENCIA")
            coEXISTENCIA.DataType = System.Type.GetType("System.Double")
            coEXISTENCIA.DefaultValue = 0
            TablaInventario.Columns.Add(coEXISTENCIA)

            coFECHAALTA = New DataColumn("FECHA_ALTA")
            ' FECHA_ALTA is the only DateTime column in this table, at ordinal 52.
            coFECHAALTA.DataType = System.Type.GetType("System.DateTime")
            ' This default is computed once, when the table is built, and is not re-evaluated per
            ' row. Every row added later gets that same day, even rows added after midnight.
            ' DameFecha builds the date from its numbers, whatever the machine's date order.
            coFECHAALTA.DefaultValue = DameFecha()
            TablaInventario.Columns.Add(coFECHAALTA)

            ' POLITICA is text and is the last column of the Editar-only block. CLAS_PRECIOS after
            ' it is always present.
            TablaInventario.Columns.Add("POLITICA")
        End If

        ' CLAS_PRECIOS is at ordinal 54 in the full layout and 42 in the edit layout. The twelve
        ' columns that only the full layout has (CODIGO plus the eleven in the block above)
        ' account for the difference.
        TablaInventario.Columns.Add("CLAS_PRECIOS")

        ' TALLA and COLOR here are Boolean flags, False by default. Partidas instead carries a
        ' single text column, TALLACOLOR, under its own switch.
        If TallaColor Then

            ' With TallaColor True, TALLA and COLOR come right after CLAS_PRECIOS, at ordinals 55
            ' and 56 in the full layout, and push every later column two places on.
            coTALLA = New DataColumn("TALLA")
            coTALLA.DataType = System.Type.GetType("System.Boolean")
            coTALLA.DefaultValue = False
            TablaInventario.Columns.Add(coTALLA)

            coCOLOR = New DataColumn("COLOR")
            coCOLOR.DataType = System.Type.GetType("System.Boolean")
            coCOLOR.DefaultValue = False
            TablaInventario.Columns.Add(coCOLOR)

        End If

        ' This follows the CFDI33 value read when this object was constructed, not a parameter of
        ' the call.
        If CFDI33 Then
            ' CLAVEPRODSERV and CLAVEUNIDAD are text, added after the TallaColor pair when both
            ' apply. In the full layout they sit at 55 and 56 without TallaColor, or at 57 and 58
            ' with it.
            TablaInventario.Columns.Add("CLAVEPRODSERV")
            TablaInventario.Columns.Add("CLAVEUNIDAD")
        End If

        ' The free text, number and Boolean columns are always added, whatever the LIBRES setting
        ' holds.
        TablaInventario.Columns.Add("TXTLIBRE1")
        ' TXTLIBRE1 is at ordinal 55 in the full layout with no switches on, 57 with one of
        ' TallaColor or CFDI33, and 59 with both. The free columns are always the last twelve.
        TablaInventario.Columns.Add("TXTLIBRE2")
        TablaInventario.Columns.Add("TXTLIBRE3")
        TablaInventario.Columns.Add("TXTLIBRE4")
        TablaInventario.Columns.Add("TXTLIBRE5")

        ' NUMLIBRE1 to NUMLIBRE5 are Double with default 0, so an unused free number reads 0.
        coNumLibre1 = New DataColumn("NUMLIBRE1")
        coNumLibre1.DataType = System.Type.GetType("System.Double")
        coNumLibre1.DefaultValue = 0
        TablaInventario.Columns.Add(coNumLibre1)

        coNumLibre2 = New DataColumn("NUMLIBRE2")
        coNumLibre2.DataType = System.Type.GetType("System.Double")
        coNumLibre2.DefaultValue = 0
        TablaInventario.Columns.Add(coNumLibre2)

        coNumLibre3 = New DataColumn("NUMLIBRE3")
        coNumLibre3.DataType = System.Type.GetType("System.Double")
        coNumLibre3.DefaultValue = 0
        TablaInventario.Columns.Add(coNumLibre3)

        coNumLibre4 = New DataColumn("NUMLIBRE4")
        coNumLibre4.DataType = System.Type.GetType("System.Double")
        coNumLibre4.DefaultValue = 0
        TablaInventario.Columns.Add(coNumLibre4)

        coNumLibre5 = New DataColumn("NUMLIBRE5")
        coNumLibre5.DataType = System.Type.GetType("System.Double")
        coNumLibre5.DefaultValue = 0
        TablaInventario.Columns.Add(coNumLibre5)

        ' BOOLLIBRE1 and BOOLLIBRE2 end the table and default to False.
        coBoolLibre1 = New DataColumn("BOOLLIBRE1")
        coBoolLibre1.DataType = System.Type.GetType("System.Boolean")
        coBoolLibre1.DefaultValue = False
        TablaInventario.Columns.Add(coBoolLibre1)

        coBoolLibre2 = New DataColumn("BOOLLIBRE2")
        coBoolLibre2.DataType = System.Type.GetType("System.Boolean")
        coBoolLibre2.DefaultValue = False
        TablaInventario.Columns.Add(coBoolLibre2)

    End Function

    ''' <summary>
    ''' Returns today's date, built from its day, month and full year, so the current culture's
    ''' date order plays no part. The time part is always midnight.
    ''' </summary>
    Public Function DameFecha() As Date

        Dim Fecha As Date
        Dim Mes As String
        Dim Dia As String

        ' Today gives the current local date with the time set to midnight. Reading it once here
        ' means the day, month and year below all come from the same instant, even near midnight.
        Fecha = Today
        ' Day and Month give 1 to 31 and 1 to 12 as numbers. ToString turns them into one- or
        ' two-character text before the padding below.
        Dia = Fecha.Day.ToString
        Mes = Fecha.Month.ToString

        ' Single-digit parts get a leading zero so every part is two characters wide: day 5
        ' becomes "05", and day 12 stays "12".
        If Dia.Length = 1 Then
            Dia = "0" & Dia
        End If

        If Mes.Length = 1 Then
            Mes = "0" & Mes
        End If

        ' CInt turns the padded text back into a number, so "05" becomes 5. For the 5th of the 3rd
        ' month, the result is a Date built from the current year, 3 and 5, the same calendar day
        ' as Today at midnight.
        DameFecha = New Date(Fecha.Year, CInt(Mes), CInt(Dia))

    End Function

    ''' <summary>
    ''' Supplier contact layout. Every column is text.
    ''' </summary>
    Public Function TablaContactosProv() As DataTable
        ' The result is five text columns, from CLAVE_PROV at ordinal 0 to EMAIL at 4, all
        ' starting as DBNull. Nothing links CLAVE_PROV to the supplier table's key.
        TablaContactosProv = New DataTable("CONTACTOS_PROV")
        TablaContactosProv.Columns.Add("CLAVE_PROV")
        TablaContactosProv.Columns.Add("PUESTO")
        TablaContactosProv.Columns.Add("NOMBRE")
        TablaContactosProv.Columns.Add("TELEFONO")
        TablaContactosProv.Columns.Add("EMAIL")
    End Function


    ''' <summary>
    ''' User layout. Every column is text.
    ''' </summary>
    Public Function TablaUsuarios() As DataTable
        ' Four text columns, LOGIN at 0 to PASSWORD at 3. Each value is stored exactly as the
        ' caller supplies it.
        TablaUsuarios = New DataTable("USUARIOS")
        TablaUsuarios.Columns.Add("LOGIN")
        TablaUsuarios.Columns.Add("NOMBRE")
        ' ACCESOS is a single text value per user, not a typed or split column. Any structure
        ' inside it is up to the code that fills and reads it.
        TablaUsuarios.Columns.Add("ACCESOS")
        TablaUsuarios.Columns.Add("PASSWORD")
    End Function

    ''' <summary>
    ''' Builds the SERIES layout, with no arguments: the text SERIE at 0, the Int32 INICIAL, FINAL
    ''' and ACTUAL at 1 to 3, and two text approval columns at 4 and 5.
    ''' </summary>
    Public Function Series() As DataTable

        Dim coActual As DataColumn
        Dim coFIni As DataColumn
        Dim coFFin As DataColumn

        ' Nothing here keeps ACTUAL between INICIAL and FINAL. Any such range rule must be
        ' enforced by the code that fills the row.
        Series = New DataTable("SERIES")
        Series.Columns.Add("SERIE") ' TEXTO QUE REPRESENTA LA SERIE

        ' INICIAL, FINAL and ACTUAL have no default, so a new row holds DBNull in each until it is
        ' set. Reading one as Integer without checking for DBNull throws.
        coFIni = New DataColumn("INICIAL")
        coFIni.DataType = System.Type.GetType("System.Int32")
        Series.Columns.Add(coFIni)

        coFFin = New DataColumn("FINAL")
        coFFin.DataType = System.Type.GetType("System.Int32")
        Series.Columns.Add(coFFin)

        coActual = New DataColumn("ACTUAL")
        coActual.DataType = System.Type.GetType("System.Int32")
        Series.Columns.Add(coActual)

        ' ANO_APROBACION is text, so a year is stored as written and is not checked to be a
        ' number.
        Series.Columns.Add("NO_APROBACION")
        Series.Columns.Add("ANO_APROBACION")

    End Function

    ''' <summary>
    ''' Payment form layout. EQUIVALENCIA and PRIORIDAD have no default here, unlike
    ''' Ingresos_Egresos.
    ''' </summary>
    Public Function FormasPago() As DataTable

        Dim coEquivalencia As DataColumn
        Dim coPrioridad As DataColumn

        ' CLAVE, DESCRIPCION and TIPO are text at ordinals 0 to 2, followed by EQUIVALENCIA at 3
        ' and PRIORIDAD at 4.
        FormasPago = New DataTable("FORMAS_PAGO")
        FormasPago.Columns.Add("CLAVE")
        FormasPago.Columns.Add("DESCRIPCION")
        FormasPago.Columns.Add("TIPO")

        ' EQUIVALENCIA is Double, so a factor such as 1.5 keeps its fraction. Reading it before it
        ' is set gives DBNull.
        coEquivalencia = New DataColumn("EQUIVALENCIA")
        coEquivalencia.DataType = System.Type.GetType("System.Double")
        FormasPago.Columns.Add(coEquivalencia)

        ' PRIORIDAD is Int32, so a fractional value such as 1.5 cannot stay fractional and is
        ' stored as the whole number 2.
        coPrioridad = New DataColumn("PRIORIDAD")
        coPrioridad.DataType = System.Type.GetType("System.Int32")
        FormasPago.Columns.Add(coPrioridad)

    End Function

    ''' <summary>
    ''' Builds the receivables movement layout: 30 columns from FECHA at ordinal 0 to MOVIMIENTO at
    ''' 29, with no arguments or switches. Only BONIFICACION has a default.
    ''' </summary>
    Public Function TablaCxC() As DataTable

        Dim coCargo As DataColumn
        Dim coAbono As DataColumn
        Dim coSaldo As DataColumn
        Dim coFolioConcepto As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaVenc As DataColumn
        Dim coMovimiento As DataColumn
        Dim coTCargo As DataColumn
        Dim coTAbono As DataColumn
        Dim coTAnticipo As DataColumn
        Dim coCABEZA As DataColumn
        Dim coDETALLE As DataColumn
        Dim coDESCARGADO As DataColumn
        Dim coSALDADO As DataColumn
        Dim coGENERADO As DataColumn
        Dim coSincronizado As DataColumn
        Dim coIva As DataColumn
        Dim coBonificacion As DataColumn


        ' The name CXC is also used for a Boolean column in the table from TablaSync. That causes
        ' no clash, because table names and column names are separate.
        TablaCxC = New DataTable("CXC")

        ' FECHA and FECHA_VENC are DateTime with no default, so a new row holds DBNull in both.
        ' Comparing due dates needs a DBNull check first.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        TablaCxC.Columns.Add(coFecha)

        coFechaVenc = New DataColumn("FECHA_VENC")
        coFechaVenc.DataType = System.Type.GetType("System.DateTime")
        TablaCxC.Columns.Add(coFechaVenc)

        ' USUARIO, VENDEDOR and CONCEPTO are text at ordinals 2 to 4. CONCEPTO is plain text and
        ' is not linked to the CONCEPTOS_CXC table by any constraint.
        TablaCxC.Columns.Add("USUARIO")
        TablaCxC.Columns.Add("VENDEDOR")
        TablaCxC.Columns.Add("CONCEPTO")

        ' FOLIO_CONCEPTO is Int32 with no default, so a movement without a folio reads DBNull, not
        ' 0.
        coFolioConcepto = New DataColumn("FOLIO_CONCEPTO")
        coFolioConcepto.DataType = System.Type.GetType("System.Int32")
        TablaCxC.Columns.Add(coFolioConcepto)

        ' CLIENTE, REFERENCIA and DOCUMENTO are text at ordinals 6 to 8. TablaCxP has PROVEEDOR
        ' where this table has CLIENTE.
        TablaCxC.Columns.Add("CLIENTE")
        TablaCxC.Columns.Add("REFERENCIA")
        TablaCxC.Columns.Add("DOCUMENTO")

        ' CARGO, ABONO and SALDO have no default and start as DBNull. Sums over rows that were
        ' never filled must test for DBNull first.
        coCargo = New DataColumn("CARGO")
        coCargo.DataType = System.Type.GetType("System.Double")
        TablaCxC.Columns.Add(coCargo)

        coAbono = New DataColumn("ABONO")
        coAbono.DataType = System.Type.GetType("System.Double")
        TablaCxC.Columns.Add(coAbono)

        coSaldo = New DataColumn("SALDO")
        coSaldo.DataType = System.Type.GetType("System.Double")
        TablaCxC.Columns.Add(coSaldo)

        ' DIAS_CARTERA is text, so ordering or comparing it works character by character: "10"
        ' sorts before "9".
        TablaCxC.Columns.Add("DIAS_CARTERA")
        TablaCxC.Columns.Add("OBSERVACIONES")
        TablaCxC.Columns.Add("STATUS")

        ' The nine flags from CABEZA to DESCARGADO (ordinals 15 to 23) are Boolean with no
        ' default. Converting a DBNull flag straight to Boolean throws InvalidCastException, so
        ' unset flags need a DBNull check.
        coCABEZA = New DataColumn("CABEZA")
        coCABEZA.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coCABEZA)

        coDETALLE = New DataColumn("DETALLE")
        coDETALLE.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coDETALLE)

        coSALDADO = New DataColumn("SALDADO")
        coSALDADO.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coSALDADO)

        coGENERADO = New DataColumn("GENERADO")
        coGENERADO.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coGENERADO)

        coTCargo = New DataColumn("TCARGO")
        coTCargo.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coTCargo)

        coTAbono = New DataColumn("TABONO")
        coTAbono.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coTAbono)

        coTAnticipo = New DataColumn("TANTICIPO")
        coTAnticipo.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coTAnticipo)

        coSincronizado = New DataColumn("SINCRONIZADO")
        coSincronizado.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coSincronizado)

        coDESCARGADO = New DataColumn("DESCARGADO")
        coDESCARGADO.DataType = Type.GetType("System.Boolean")
        TablaCxC.Columns.Add(coDESCARGADO)

        ' IVA is Double with no default, at ordinal 24, after all the flags.
        coIva = New DataColumn("IVA")
        coIva.DataType = Type.GetType("System.Double")
        TablaCxC.Columns.Add(coIva)

        coBonificacion = New DataColumn("BONIFICACION")
        coBonificacion.DataType = Type.GetType("System.Boolean")
        ' DataColumn converts a default to the column's type, so the integer 0 is stored as False
        ' in this Boolean column.
        coBonificacion.DefaultValue = 0
        TablaCxC.Columns.Add(coBonificacion)


        ' SUCURSAL, EMPRESA and TD are text at ordinals 26 to 28. TD exists in this table but not
        ' in CXP.
        TablaCxC.Columns.Add("SUCURSAL")
        TablaCxC.Columns.Add("EMPRESA")
        TablaCxC.Columns.Add("TD")
        ' MOVIMIENTO is Double with no default and is the last column, at ordinal 29.
        coMovimiento = New DataColumn("MOVIMIENTO")
        coMovimiento.DataType = System.Type.GetType("System.Double")
        TablaCxC.Columns.Add(coMovimiento)

    End Function


    ''' <summary>
    ''' Price policy layout. No typed column has a default, so FECHAI, FECHAF and VIGENCIA start as
    ''' DBNull.
    ''' </summary>
    Public Function TablaPoliticas() As DataTable

        Dim coCuanto As DataColumn
        Dim coFechaI As DataColumn
        Dim coFechaF As DataColumn
        Dim coAcumulativa As DataColumn
        Dim coSustitutiva As DataColumn
        Dim coPrecio As DataColumn
        Dim coCantidad As DataColumn
        Dim coPorcDescto As DataColumn
        Dim coPrecioOferta As DataColumn

        ' Sixteen columns: five text fields at 0 to 4, FECHAI at 5, FECHAF at 6, VIGENCIA at 7,
        ' SEAPLICA at 8, five Double amounts at 9 to 13, and ACUMULATIVA and SUSTITUTIVA at 14 and
        ' 15.
        TablaPoliticas = New DataTable("POLITICAS")

        TablaPoliticas.Columns.Add("CLAVE")
        TablaPoliticas.Columns.Add("DESCRIPCION")
        TablaPoliticas.Columns.Add("STATUS")
        TablaPoliticas.Columns.Add("TIPOPOLITICA")
        TablaPoliticas.Columns.Add("TIPOOFERTA")

        ' Nothing here keeps FECHAF on or after FECHAI. Both are free DateTime values and may also
        ' be left as DBNull.
        coFechaI = New DataColumn("FECHAI")
        coFechaI.DataType = System.Type.GetType("System.DateTime")
        TablaPoliticas.Columns.Add(coFechaI)

        coFechaF = New DataColumn("FECHAF")
        coFechaF.DataType = System.Type.GetType("System.DateTime")
        TablaPoliticas.Columns.Add(coFechaF)

        ' Declaring and creating the column in one statement gives the same kind of fresh
        ' DataColumn as the two-step form used elsewhere.
        Dim coVigencia As New DataColumn("VIGENCIA")
        coVigencia.DataType = System.Type.GetType("System.Boolean")
        TablaPoliticas.Columns.Add(coVigencia)

        ' SEAPLICA is text, so whatever it names is matched as a string by the code that reads it.
        TablaPoliticas.Columns.Add("SEAPLICA")

        ' CUANTO, PRECIO, CANTIDAD, PORC_DESCTO and PRECIO_OFERTA are Double, so fractional
        ' amounts such as 12.5 are kept. None has a default.
        coCuanto = New DataColumn("CUANTO")
        coCuanto.DataType = System.Type.GetType("System.Double")
        TablaPoliticas.Columns.Add(coCuanto)

        coPrecio = New DataColumn("PRECIO")
        coPrecio.DataType = System.Type.GetType("System.Double")
        TablaPoliticas.Columns.Add(coPrecio)

        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        TablaPoliticas.Columns.Add(coCantidad)

        coPorcDescto = New DataColumn("PORC_DESCTO")
        coPorcDescto.DataType = System.Type.GetType("System.Double")
        TablaPoliticas.Columns.Add(coPorcDescto)

        coPrecioOferta = New DataColumn("PRECIO_OFERTA")
        coPrecioOferta.DataType = System.Type.GetType("System.Double")
        TablaPoliticas.Columns.Add(coPrecioOferta)

        ' ACUMULATIVA and SUSTITUTIVA are both Boolean with no default. Nothing here stops a row
        ' from having both set to True.
        coAcumulativa = New DataColumn("ACUMULATIVA")
        coAcumulativa.DataType = System.Type.GetType("System.Boolean")
        TablaPoliticas.Columns.Add(coAcumulativa)

        coSustitutiva = New DataColumn("SUSTITUTIVA")
        coSustitutiva.DataType = System.Type.GetType("System.Boolean")
        TablaPoliticas.Columns.Add(coSustitutiva)

    End Function

    ''' <summary>
    ''' Same columns as TablaPoliticas plus LINEA, under the same table name.
    ''' </summary>
    Public Function TablaPoliticas21() As DataTable

        Dim coCuanto As DataColumn
        Dim coFechaI As DataColumn
        Dim coFechaF As DataColumn
        Dim coAcumulativa As DataColumn
        Dim coSustitutiva As DataColumn
        Dim coPrecio As DataColumn
        Dim coCantidad As DataColumn
        Dim coPorcDescto As DataColumn
        Dim coPrecioOferta As DataColumn

        ' Named POLITICAS like TablaPoliticas. A DataSet takes only one of the two.
        TablaPoliticas21 = New DataTable("POLITICAS")

        ' The first sixteen columns are built exactly as in TablaPoliticas, so positions 0 to 13
        ' match between the two layouts.
        TablaPoliticas21.Columns.Add("CLAVE")
        TablaPoliticas21.Columns.Add("DESCRIPCION")
        TablaPoliticas21.Columns.Add("STATUS")
        TablaPoliticas21.Columns.Add("TIPOPOLITICA")
        TablaPoliticas21.Columns.Add("TIPOOFERTA")

        ' FECHAI and FECHAF are DateTime with no default, as in TablaPoliticas.
        coFechaI = New DataColumn("FECHAI")
        coFechaI.DataType = System.Type.GetType("System.DateTime")
        TablaPoliticas21.Columns.Add(coFechaI)

        coFechaF = New DataColumn("FECHAF")
        coFechaF.DataType = System.Type.GetType("System.DateTime")
        TablaPoliticas21.Columns.Add(coFechaF)

        Dim coVigencia As New DataColumn("VIGENCIA")
        coVigencia.DataType = System.Type.GetType("System.Boolean")
        TablaPoliticas21.Columns.Add(coVigencia)

        TablaPoliticas21.Columns.Add("SEAPLICA")

        coCuanto = New DataColumn("CUANTO")
        coCuanto.DataType = System.Type.GetType("System.Double")
        TablaPoliticas21.Columns.Add(coCuanto)

        coPrecio = New DataColumn("PRECIO")
        coPrecio.DataType = System.Type.GetType("System.Double")
        TablaPoliticas21.Columns.Add(coPrecio)

        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        TablaPoliticas21.Columns.Add(coCantidad)

        coPorcDescto = New DataColumn("PORC_DESCTO")
        coPorcDescto.DataType = System.Type.GetType("System.Double")
        TablaPoliticas21.Columns.Add(coPorcDescto)

        coPrecioOferta = New DataColumn("PRECIO_OFERTA")
        coPrecioOferta.DataType = System.Type.GetType("System.Double")
        TablaPoliticas21.Columns.Add(coPrecioOferta)

        ' LINEA is the only column TablaPoliticas lacks. It sits before ACUMULATIVA, so
        ' ACUMULATIVA and SUSTITUTIVA are one position later than in the other layout.
        TablaPoliticas21.Columns.Add("LINEA")

        coAcumulativa = New DataColumn("ACUMULATIVA")
        coAcumulativa.DataType = System.Type.GetType("System.Boolean")
        TablaPoliticas21.Columns.Add(coAcumulativa)

        coSustitutiva = New DataColumn("SUSTITUTIVA")
        coSustitutiva.DataType = System.Type.GetType("System.Boolean")
        TablaPoliticas21.Columns.Add(coSustitutiva)

    End Function


    ''' <summary>
    ''' Two text columns only.
    ''' </summary>
    Public Function TablaPoliticasDoctos() As DataTable

        ' Two text columns that pair a policy key with a document key. No key or uniqueness
        ' constraint is defined, so the same pair can appear twice.
        TablaPoliticasDoctos = New DataTable("POL_DOCTOS")
        TablaPoliticasDoctos.Columns.Add("CLAVE_POL")
        TablaPoliticasDoctos.Columns.Add("CLAVE_DOCTO")

    End Function


    ''' <summary>
    ''' Same shape as CXC, minus VENDEDOR and BONIFICACION, and with SUCURSAL and EMPRESA placed
    ''' before IVA. Rows copied between the two must be mapped by column name, not by position.
    ''' </summary>
    Public Function TablaCxP() As DataTable

        Dim coCargo As DataColumn
        Dim coAbono As DataColumn
        Dim coSaldo As DataColumn
        Dim coFolioConcepto As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaVenc As DataColumn
        Dim coMovimiento As DataColumn
        Dim coTCargo As DataColumn
        Dim coTAbono As DataColumn
        Dim coTAnticipo As DataColumn
        Dim coCABEZA As DataColumn
        Dim coDETALLE As DataColumn
        Dim coDESCARGADO As DataColumn
        Dim coSALDADO As DataColumn
        Dim coGENERADO As DataColumn
        Dim coSincronizado As DataColumn
        Dim coIva As DataColumn


        ' Twenty-seven columns, from FECHA at 0 to MOVIMIENTO at 26, none with a default. The nine
        ' Boolean flags sit at ordinals 14 to 22.
        TablaCxP = New DataTable("CXP")

        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        TablaCxP.Columns.Add(coFecha)

        coFechaVenc = New DataColumn("FECHA_VENC")
        coFechaVenc.DataType = System.Type.GetType("System.DateTime")
        TablaCxP.Columns.Add(coFechaVenc)

        ' USUARIO and CONCEPTO sit at 2 and 3 here, because this table has no VENDEDOR column
        ' between them.
        TablaCxP.Columns.Add("USUARIO")
        TablaCxP.Columns.Add("CONCEPTO")

        coFolioConcepto = New DataColumn("FOLIO_CONCEPTO")
        coFolioConcepto.DataType = System.Type.GetType("System.Int32")
        TablaCxP.Columns.Add(coFolioConcepto)

        ' PROVEEDOR here takes the place that CLIENTE holds in CXC, one position earlier, at
        ' ordinal 5.
        TablaCxP.Columns.Add("PROVEEDOR")
        TablaCxP.Columns.Add("REFERENCIA")
        TablaCxP.Columns.Add("DOCUMENTO")

        coCargo = New DataColumn("CARGO")
        coCargo.DataType = System.Type.GetType("System.Double")
        TablaCxP.Columns.Add(coCargo)

        coAbono = New DataColumn("ABONO")
        coAbono.DataType = System.Type.GetType("System.Double")
        TablaCxP.Columns.Add(coAbono)

        coSaldo = New DataColumn("SALDO")
        coSaldo.DataType = System.Type.GetType("System.Double")
        TablaCxP.Columns.Add(coSaldo)

        ' Text column, so values compare as strings rather than numbers.
        TablaCxP.Columns.Add("DIAS_CARTERA")
        TablaCxP.Columns.Add("OBSERVACIONES")
        TablaCxP.Columns.Add("STATUS")

        ' As in CXC, the flags have no default and start as DBNull. Convert them only after
        ' checking for DBNull.
        coCABEZA = New DataColumn("CABEZA")
        coCABEZA.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coCABEZA)

        coDETALLE = New DataColumn("DETALLE")
        coDETALLE.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coDETALLE)

        coSALDADO = New DataColumn("SALDADO")
        coSALDADO.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coSALDADO)

        coGENERADO = New DataColumn("GENERADO")
        coGENERADO.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coGENERADO)

        coTCargo = New DataColumn("TCARGO")
        coTCargo.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coTCargo)

        coTAbono = New DataColumn("TABONO")
        coTAbono.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coTAbono)

        coTAnticipo = New DataColumn("TANTICIPO")
        coTAnticipo.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coTAnticipo)

        coSincronizado = New DataColumn("SINCRONIZADO")
        coSincronizado.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coSincronizado)

        coDESCARGADO = New DataColumn("DESCARGADO")
        coDESCARGADO.DataType = Type.GetType("System.Boolean")
        TablaCxP.Columns.Add(coDESCARGADO)

        ' SUCURSAL and EMPRESA come before IVA here, at 23 and 24, and there is no TD column.
        TablaCxP.Columns.Add("SUCURSAL")
        TablaCxP.Columns.Add("EMPRESA")

        coIva = New DataColumn("IVA")
        coIva.DataType = Type.GetType("System.Double")
        TablaCxP.Columns.Add(coIva)

        ' MOVIMIENTO is Double with no default and is the last column, at ordinal 26.
        coMovimiento = New DataColumn("MOVIMIENTO")
        coMovimiento.DataType = System.Type.GetType("System.Double")
        TablaCxP.Columns.Add(coMovimiento)

    End Function


    ''' <summary>
    ''' Stock movement layout. None of the typed columns except TIPO has a default, so they start as
    ''' DBNull.
    ''' </summary>
    Public Function TablaMINV(ByVal Suma As Boolean) As DataTable

        Dim coCantidad As DataColumn
        Dim coPendxCostear As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coFolio As DataColumn
        Dim coFecha As DataColumn
        Dim coTipo As DataColumn
        Dim coExistencia As DataColumn
        Dim coFlag As DataColumn
        Dim coAfectaInv As DataColumn

        ' The layout has nineteen columns, from TD at 0 to TIPO at 18. The Boolean argument does
        ' not change which columns are added.
        TablaMINV = New DataTable("MINV")

        ' TD and TIPO_DOCTO are text at ordinals 0 and 1. Nothing links them to DEF_DOCTOS.
        TablaMINV.Columns.Add("TD")
        TablaMINV.Columns.Add("TIPO_DOCTO")

        ' FOLIO_DOCTO is Int32 with no default. The column name is FOLIO_DOCTO, not FOLIO.
        coFolio = New DataColumn("FOLIO_DOCTO")
        coFolio.DataType = Type.GetType("System.Int32")
        TablaMINV.Columns.Add(coFolio)

        TablaMINV.Columns.Add("DOCUMENTO")

        ' FECHA is DateTime with no default, so movements that were never dated hold DBNull.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = Type.GetType("System.DateTime")
        TablaMINV.Columns.Add(coFecha)

        TablaMINV.Columns.Add("CODIGO")

        ' CANTIDAD, PENDXCOSTEAR, COSTO and PRECIO are Double at ordinals 6 to 9. Negative
        ' quantities are accepted; nothing here limits the sign.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = Type.GetType("System.Double")
        TablaMINV.Columns.Add(coCantidad)

        coPendxCostear = New DataColumn("PENDXCOSTEAR")
        coPendxCostear.DataType = Type.GetType("System.Double")
        TablaMINV.Columns.Add(coPendxCostear)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = Type.GetType("System.Double")
        TablaMINV.Columns.Add(coCosto)

        coPrecio = New DataColumn("PRECIO")
        coPrecio.DataType = Type.GetType("System.Double")
        TablaMINV.Columns.Add(coPrecio)

        TablaMINV.Columns.Add("USUARIO")
        TablaMINV.Columns.Add("VENDEDOR")

        ' Boolean here, while DEF_DOCTOS stores AFECTA_INV as Int32. Values moved between the two
        ' tables change type on assignment.
        coAfectaInv = New DataColumn("AFECTA_INV")
        coAfectaInv.DataType = Type.GetType("System.Boolean")
        TablaMINV.Columns.Add(coAfectaInv)

        ' FLAG is Boolean with no default and starts as DBNull, like AFECTA_INV before it.
        coFlag = New DataColumn("FLAG")
        coFlag.DataType = Type.GetType("System.Boolean")
        TablaMINV.Columns.Add(coFlag)

        ' EXISTENCIA is Double with no default, at ordinal 14.
        coExistencia = New DataColumn("EXISTENCIA")
        coExistencia.DataType = Type.GetType("System.Double")
        TablaMINV.Columns.Add(coExistencia)

        ' BOD_ORIGEN, BOD_DESTINO, CLIENTE and PROVEEDOR are text at ordinals 15 to 18. A row can
        ' hold any combination of them.
        TablaMINV.Columns.Add("BOD_ORIGEN")
        TablaMINV.Columns.Add("BOD_DESTINO")
        TablaMINV.Columns.Add("CLIENTE")
        TablaMINV.Columns.Add("PROVEEDOR")

        ' TIPO is set to String explicitly so that it can take the default "". This makes it the
        ' one column in MINV that reads as a value, not DBNull, on a new row.
        coTipo = New DataColumn("TIPO")
        coTipo.DataType = System.Type.GetType("System.String")
        coTipo.DefaultValue = ""
        TablaMINV.Columns.Add(coTipo)

    End Function


    ''' <summary>
    ''' CONTENIDO is Double with no default, so a new row starts as DBNull there.
    ''' </summary>
    Public Function TablaPresentaciones() As DataTable

        Dim coContenido As DataColumn

        ' CODIGO, UMEDIDA and CODIGOCOMP are text at ordinals 0 to 2, and CONTENIDO is at 3. No
        ' constraint ties CODIGO to the inventory table.
        TablaPresentaciones = New DataTable("PRESENTACIONES")
        TablaPresentaciones.Columns.Add("CODIGO")
        TablaPresentaciones.Columns.Add("UMEDIDA")
        TablaPresentaciones.Columns.Add("CODIGOCOMP")

        coContenido = New DataColumn("CONTENIDO")
        coContenido.DataType = System.Type.GetType("System.Double")
        TablaPresentaciones.Columns.Add(coContenido)

    End Function

    ''' <summary>
    ''' EQUIVALENCIA is Double with no default.
    ''' </summary>
    Public Function TablaAlternos() As DataTable

        Dim coEquivalencia As DataColumn

        ' CODIGO and CODALTERNO are text, and EQUIVALENCIA at ordinal 2 is Double. The same code
        ' may repeat, because no key is defined.
        TablaAlternos = New DataTable("ALTERNOS")
        TablaAlternos.Columns.Add("CODIGO")
        TablaAlternos.Columns.Add("CODALTERNO")

        coEquivalencia = New DataColumn("EQUIVALENCIA")
        coEquivalencia.DataType = System.Type.GetType("System.Double")
        TablaAlternos.Columns.Add(coEquivalencia)

    End Function


    ''' <summary>
    ''' Document definition layout. Most Boolean switches default to False; AFECTA_INV and FOLIO
    ''' have no default.
    ''' </summary>
    Public Function Doctos() As DataTable

        Dim coCxC As DataColumn
        Dim coCxP As DataColumn
        Dim coIE As DataColumn
        Dim coInventario As DataColumn
        Dim coModificarPrecios As DataColumn
        Dim coCXCP As DataColumn
        Dim coListaPre As DataColumn
        Dim coAfectaInv As DataColumn
        Dim coCosto As DataColumn
        Dim coUltimoCosto As DataColumn
        Dim coCancelable As DataColumn
        Dim coEnlazable As DataColumn
        Dim coCapturaVendedor As DataColumn
        Dim COCAPDESC_CAB As DataColumn
        Dim COCAPDESC_PART As DataColumn
        Dim COCAPIVA As DataColumn
        Dim coDefault As DataColumn

        ' The layout has 26 columns, from CLAVE at 0 to CANCELABLE at 25, with no arguments or
        ' switches.
        Doctos = New DataTable("DEF_DOCTOS")

        ' CLAVE, CONCEPTO, TIPO and FAMILIA are text at ordinals 0 to 3 and start as DBNull.
        Doctos.Columns.Add("CLAVE")
        Doctos.Columns.Add("CONCEPTO")
        Doctos.Columns.Add("TIPO")
        Doctos.Columns.Add("FAMILIA")

        ' The square brackets are stored as part of the column name, so rows must be read as
        ' "[DEFAULT]" with the brackets. The plain name DEFAULT does not find this column.
        coDefault = New DataColumn("[DEFAULT]")
        ' [DEFAULT] is Boolean with no default, at ordinal 4, so it starts as DBNull, unlike most
        ' of the switches after it.
        coDefault.DataType = System.Type.GetType("System.Boolean")
        Doctos.Columns.Add(coDefault)

        ' SERIE is text at ordinal 5.
        Doctos.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 6, so an unset folio reads DBNull rather than
        ' 0.
        Dim coFolio As New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        Doctos.Columns.Add(coFolio)

        ' ENLAZABLE is the first switch with a default of False. DOCTO_ENLACE after it is text and
        ' is not tied to ENLAZABLE by any rule in this table.
        coEnlazable = New DataColumn("ENLAZABLE")
        coEnlazable.DataType = System.Type.GetType("System.Boolean")
        coEnlazable.DefaultValue = False
        Doctos.Columns.Add(coEnlazable)

        Doctos.Columns.Add("DOCTO_ENLACE")

        coCapturaVendedor = New DataColumn("CAPTURA_VENDEDOR")
        coCapturaVendedor.DataType = System.Type.GetType("System.Boolean")
        coCapturaVendedor.DefaultValue = False
        Doctos.Columns.Add(coCapturaVendedor)

        COCAPDESC_CAB = New DataColumn("CAPTURA_DESC_CAB")
        COCAPDESC_CAB.DataType = System.Type.GetType("System.Boolean")
        COCAPDESC_CAB.DefaultValue = False
        Doctos.Columns.Add(COCAPDESC_CAB)

        COCAPDESC_PART = New DataColumn("CAPTURA_DESC_PART")
        COCAPDESC_PART.DataType = System.Type.GetType("System.Boolean")
        COCAPDESC_PART.DefaultValue = False
        Doctos.Columns.Add(COCAPDESC_PART)

        COCAPIVA = New DataColumn("CAPTURA_IVA")
        COCAPIVA.DataType = System.Type.GetType("System.Boolean")
        COCAPIVA.DefaultValue = False
        Doctos.Columns.Add(COCAPIVA)

        ' Int32 with default 0, so a document definition with no price list set reads as list 0.
        coListaPre = New DataColumn("LISTA_PRECIOS")
        coListaPre.DataType = System.Type.GetType("System.Int32")
        coListaPre.DefaultValue = 0
        Doctos.Columns.Add(coListaPre)

        ' PRECIO_CABEZA is Boolean with default False, declared and created in one statement.
        Dim coPrecioAlta As DataColumn = New DataColumn("PRECIO_CABEZA")
        coPrecioAlta.DataType = System.Type.GetType("System.Boolean")
        coPrecioAlta.DefaultValue = False
        Doctos.Columns.Add(coPrecioAlta)

        ' MODIFICAR_PRECIOS defaults to False, so a new definition does not allow price changes
        ' until the flag is set.
        coModificarPrecios = New DataColumn("MODIFICAR_PRECIOS")
        coModificarPrecios.DataType = System.Type.GetType("System.Boolean")
        coModificarPrecios.DefaultValue = False
        Doctos.Columns.Add(coModificarPrecios)

        coCxC = New DataColumn("AFECTA_CXC")
        coCxC.DataType = System.Type.GetType("System.Boolean")
        coCxC.DefaultValue = False
        Doctos.Columns.Add(coCxC)

        ' CONCEPTOCXCP is text and sits between AFECTA_CXC and AFECTA_CXP, at ordinal 17. Column
        ' positions from here on depend on that order.
        Doctos.Columns.Add("CONCEPTOCXCP")

        coCxP = New DataColumn("AFECTA_CXP")
        coCxP.DataType = System.Type.GetType("System.Boolean")
        coCxP.DefaultValue = False
        Doctos.Columns.Add(coCxP)

        coIE = New DataColumn("AFECTA_IE")
        coIE.DataType = System.Type.GetType("System.Boolean")
        coIE.DefaultValue = False
        Doctos.Columns.Add(coIE)

        coInventario = New DataColumn("AFECTA_INVENTARIO")
        coInventario.DataType = System.Type.GetType("System.Boolean")
        coInventario.DefaultValue = False
        Doctos.Columns.Add(coInventario)

        ' COSTO_PROMEDIO and ULTIMO_COSTO are Boolean switches, not amounts. Both default to
        ' False.
        coCosto = New DataColumn("COSTO_PROMEDIO")
        coCosto.DataType = System.Type.GetType("System.Boolean")
        coCosto.DefaultValue = False
        Doctos.Columns.Add(coCosto)

        coUltimoCosto = New DataColumn("ULTIMO_COSTO")
        coUltimoCosto.DataType = System.Type.GetType("System.Boolean")
        coUltimoCosto.DefaultValue = False
        Doctos.Columns.Add(coUltimoCosto)

        ' AFECTA_INV is Int32 with no default, while the other AFECTA_ columns are Boolean and
        ' default to False. New rows hold DBNull here. TablaMINV keeps a column with the same name
        ' as Boolean.
        coAfectaInv = New DataColumn("AFECTA_INV")
        coAfectaInv.DataType = System.Type.GetType("System.Int32")
        Doctos.Columns.Add(coAfectaInv)

        ' CANCELABLE is the last column, at ordinal 25, and defaults to False.
        coCancelable = New DataColumn("CANCELABLE")
        coCancelable.DataType = System.Type.GetType("System.Boolean")
        coCancelable.DefaultValue = False
        Doctos.Columns.Add(coCancelable)

    End Function

    ''' <summary>
    ''' With no As clause the function returns Object. Callers get a DataTable only after a cast or
    ''' late binding.
    ''' </summary>
    Public Function TablaSync()
        ' Because the return variable is typed Object, each Columns.Add on it below is resolved by
        ' late binding at run time. That compiles only with Option Strict Off.
        TablaSync = New DataTable("SINCRONIZAR")

        ' All fourteen columns are Boolean with default False. A new row therefore reads as
        ' nothing selected, and a column is never DBNull unless it is set so.
        Dim CoClientes As New DataColumn("CLIENTES")
        CoClientes.DataType = System.Type.GetType("System.Boolean")
        CoClientes.DefaultValue = False
        TablaSync.Columns.Add(CoClientes)

        Dim coCamCliente As New DataColumn("CAMBIOCLIENTE")
        coCamCliente.DataType = System.Type.GetType("System.Boolean")
        coCamCliente.DefaultValue = False
        TablaSync.Columns.Add(coCamCliente)

        Dim coProveedores As New DataColumn("PROVEEDORES")
        coProveedores.DataType = System.Type.GetType("System.Boolean")
        coProveedores.DefaultValue = False
        TablaSync.Columns.Add(coProveedores)

        Dim coCamProveedor As New DataColumn("CAMBIOPROVEEDOR")
        coCamProveedor.DataType = System.Type.GetType("System.Boolean")
        coCamProveedor.DefaultValue = False
        TablaSync.Columns.Add(coCamProveedor)

        Dim coInventario As New DataColumn("INVENTARIO")
        coInventario.DataType = System.Type.GetType("System.Boolean")
        coInventario.DefaultValue = False
        TablaSync.Columns.Add(coInventario)

        Dim coCamInventario As New DataColumn("CAMBIOINVENTARIO")
        coCamInventario.DataType = System.Type.GetType("System.Boolean")
        coCamInventario.DefaultValue = False
        TablaSync.Columns.Add(coCamInventario)

        Dim coExistencias As New DataColumn("EXISTENCIAS")
        coExistencias.DataType = System.Type.GetType("System.Boolean")
        coExistencias.DefaultValue = False
        TablaSync.Columns.Add(coExistencias)

        Dim coCamExistencia As New DataColumn("CAMBIOEXISTENCIA")
        coCamExistencia.DataType = System.Type.GetType("System.Boolean")
        coCamExistencia.DefaultValue = False
        TablaSync.Columns.Add(coCamExistencia)

        ' CXC and CXP here are Boolean column names inside SINCRONIZAR. The tables from TablaCxC
        ' and TablaCxP use the same words as table names, which causes no conflict.
        Dim coCXC As New DataColumn("CXC")
        coCXC.DataType = System.Type.GetType("System.Boolean")
        coCXC.DefaultValue = False
        TablaSync.Columns.Add(coCXC)

        Dim coCACXC As New DataColumn("CADACXC")
        coCACXC.DataType = System.Type.GetType("System.Boolean")
        coCACXC.DefaultValue = False
        TablaSync.Columns.Add(coCACXC)

        Dim coCXP As New DataColumn("CXP")
        coCXP.DataType = System.Type.GetType("System.Boolean")
        coCXP.DefaultValue = False
        TablaSync.Columns.Add(coCXP)

        Dim coCACXP As New DataColumn("CADACXP")
        coCACXP.DataType = System.Type.GetType("System.Boolean")
        coCACXP.DefaultValue = False
        TablaSync.Columns.Add(coCACXP)

        Dim coCortes As New DataColumn("CORTES")
        coCortes.DataType = System.Type.GetType("System.Boolean")
        coCortes.DefaultValue = False
        TablaSync.Columns.Add(coCortes)

        Dim coCaCorte As New DataColumn("CADACORTE")
        coCaCorte.DataType = System.Type.GetType("System.Boolean")
        coCaCorte.DefaultValue = False
        TablaSync.Columns.Add(coCaCorte)

        ' This returns the same object assigned at the start. Leaving the function without this
        ' line would return it as well.
        Return TablaSync
    End Function


    ''' <summary>
    ''' Customer layout. Nuevo adds the key and running totals; VariosDescuentos adds DESCTO2 and
    ''' DESCTO3 after PRECIO.
    ''' </summary>
    Public Function TablaClientes(Optional Nuevo As Boolean = False, Optional VariosDescuentos As Boolean = False) As DataTable

        Dim coVtas As DataColumn
        Dim coSaldo As DataColumn
        Dim coCredito As DataColumn
        Dim coLimCredito As DataColumn
        Dim coDiasCredito As DataColumn
        Dim coDescCon As DataColumn
        Dim coDescCred As DataColumn
        Dim coPrecio As DataColumn
        Dim coDesc2 As DataColumn
        Dim coDesc3 As DataColumn
        Dim coSincronizado As DataColumn

        ' With neither flag the table has 30 columns, from NOMBRE at 0 to PRECIO at 29. Nuevo adds
        ' three (CLAVE plus the two totals) and VariosDescuentos adds two, for 35 at most.
        TablaClientes = New DataTable("CLIENTES")

        ' CLAVE exists only when Nuevo is True, and the same flag adds VTAS_ACUMULADAS and SALDO
        ' at the end. With Nuevo False, every later column's ordinal is one lower than in the
        ' Nuevo True layout.
        If Nuevo = True Then TablaClientes.Columns.Add("CLAVE")

        ' NOMBRE is ordinal 0 without Nuevo and 1 with it. The seventeen address and contact text
        ' columns that start here run through TELEFONO3.
        TablaClientes.Columns.Add("NOMBRE")
        TablaClientes.Columns.Add("STATUS")
        TablaClientes.Columns.Add("RFC")
        TablaClientes.Columns.Add("CP")
        TablaClientes.Columns.Add("CALLE")
        TablaClientes.Columns.Add("COLONIA")
        TablaClientes.Columns.Add("NO_EXT")
        TablaClientes.Columns.Add("NO_INT")
        TablaClientes.Columns.Add("LOCALIDAD")
        TablaClientes.Columns.Add("MUNICIPIO")
        TablaClientes.Columns.Add("ESTADO")
        TablaClientes.Columns.Add("PAIS")
        TablaClientes.Columns.Add("REFERENCIA")
        TablaClientes.Columns.Add("EMAIL")
        TablaClientes.Columns.Add("TELEFONO1")
        TablaClientes.Columns.Add("TELEFONO2")
        TablaClientes.Columns.Add("TELEFONO3")

        ' CREDITO defaults to False. LIM_CREDITO and DIAS_CREDITO further on default to 0, so a
        ' new customer reads as having no credit on every count.
        coCredito = New DataColumn("CREDITO")
        coCredito.DataType = Type.GetType("System.Boolean")
        coCredito.DefaultValue = False
        TablaClientes.Columns.Add(coCredito)

        ' VENDEDOR, DIA_COBRO and ZONA are text. VENDEDOR is not linked to the VENDEDORES table by
        ' a constraint.
        TablaClientes.Columns.Add("VENDEDOR")
        TablaClientes.Columns.Add("DIA_COBRO")
        TablaClientes.Columns.Add("ZONA")

        coLimCredito = New DataColumn("LIM_CREDITO")
        coLimCredito.DataType = Type.GetType("System.Double")
        coLimCredito.DefaultValue = 0
        TablaClientes.Columns.Add(coLimCredito)

        ' DIAS_CREDITO is Double here, so a fractional day count such as 7.5 is kept.
        coDiasCredito = New DataColumn("DIAS_CREDITO")
        coDiasCredito.DataType = Type.GetType("System.Double")
        coDiasCredito.DefaultValue = 0
        TablaClientes.Columns.Add(coDiasCredito)

        ' OBSERVACIONES, CLASIFICACION and CC are text at ordinals 23 to 25 without Nuevo.
        TablaClientes.Columns.Add("OBSERVACIONES")
        TablaClientes.Columns.Add("CLASIFICACION")
        TablaClientes.Columns.Add("CC")

        coSincronizado = New DataColumn("SINCRONIZADO")
        coSincronizado.DataType = Type.GetType("System.Boolean")
        coSincronizado.DefaultValue = False
        TablaClientes.Columns.Add(coSincronizado)

        ' DESCTO_CONTADO and DESCTO_CREDITO are separate Double columns with default 0. Nothing
        ' here makes one depend on the other or on CREDITO.
        coDescCon = New DataColumn("DESCTO_CONTADO")
        coDescCon.DataType = Type.GetType("System.Double")
        coDescCon.DefaultValue = 0
        TablaClientes.Columns.Add(coDescCon)

        coDescCred = New DataColumn("DESCTO_CREDITO")
        coDescCred.DataType = Type.GetType("System.Double")
        coDescCred.DefaultValue = 0
        TablaClientes.Columns.Add(coDescCred)

        ' PRECIO is Int32 here with default 0, not an amount column.
        coPrecio = New DataColumn("PRECIO")
        coPrecio.DataType = Type.GetType("System.Int32")
        coPrecio.DefaultValue = 0
        TablaClientes.Columns.Add(coPrecio)

        ' DESCTO2 and DESCTO3 come right after PRECIO, at 30 and 31 without Nuevo. VTAS_ACUMULADAS
        ' then follows them.
        If VariosDescuentos Then
            coDesc2 = New DataColumn("DESCTO2")
            coDesc2.DataType = Type.GetType("System.Double")
            coDesc2.DefaultValue = 0
            TablaClientes.Columns.Add(coDesc2)

            coDesc3 = New DataColumn("DESCTO3")
            coDesc3.DataType = Type.GetType("System.Double")
            coDesc3.DefaultValue = 0
            TablaClientes.Columns.Add(coDesc3)
        End If

        ' VTAS_ACUMULADAS is at ordinal 31 with Nuevo and no VariosDescuentos, and at 33 with
        ' both. SALDO is always one after it.
        If Nuevo = True Then
            coVtas = New DataColumn("VTAS_ACUMULADAS")
            coVtas.DataType = System.Type.GetType("System.Double")
            coVtas.DefaultValue = 0
            TablaClientes.Columns.Add(coVtas)

            coSaldo = New DataColumn("SALDO")
            coSaldo.DataType = System.Type.GetType("System.Double")
            coSaldo.DefaultValue = 0
            TablaClientes.Columns.Add(coSaldo)
        Else
            ' COLUMNAS EXTRAS QUE SOLO SE MANEJAN EN EL CATALOGO ORIGINAL
        End If

    End Function


    ''' <summary>
    ''' Builds the salesperson layout: CLAVE when Nuevo is False, then NOMBRE and the Double
    ''' COMISION. This gives three columns by default and two with Nuevo True.
    ''' </summary>
    Public Function TablaVendedores(Optional ByVal Nuevo As Boolean = False) As DataTable

        Dim coComision As DataColumn

        ' Unlike TablaClientes, there is no block that adds columns at the end, so Nuevo changes
        ' only whether the key is present.
        TablaVendedores = New DataTable("VENDEDORES")

        ' Here CLAVE is added when Nuevo is False. TablaClientes and TablaProveedores add CLAVE
        ' only when Nuevo is True, so the same argument value gives opposite key columns across
        ' these builders.
        If Nuevo = False Then TablaVendedores.Columns.Add("CLAVE")

        TablaVendedores.Columns.Add("NOMBRE")

        ' COMISION is Double with default 0, so a rate of 2.5 is kept as written. No unit or range
        ' is imposed.
        coComision = New DataColumn("COMISION")
        coComision.DataType = Type.GetType("System.Double")
        coComision.DefaultValue = 0
        TablaVendedores.Columns.Add(coComision)

    End Function


    ''' <summary>
    ''' Supplier layout, built under the table name CLIENTES.
    ''' </summary>
    Public Function TablaProveedores(Optional ByVal Nuevo As Boolean = False) As DataTable

        Dim coDescBase As DataColumn
        Dim coDiasCredito As DataColumn
        Dim coLimCredito As DataColumn
        Dim coCpasAcum As DataColumn
        Dim coSaldo As DataColumn
        Dim coSincronizado As DataColumn

        ' This table is named CLIENTES, the same name TablaClientes uses. A single DataSet rejects
        ' a second table with that name with DuplicateNameException, so the two cannot sit in one
        ' DataSet side by side.
        TablaProveedores = New DataTable("CLIENTES")

        ' CLAVE comes only with Nuevo True, yet CPAS_ACUMULADAS and SALDO below come only with
        ' Nuevo False. No single call gives both the key and the running totals.
        If Nuevo = True Then TablaProveedores.Columns.Add("CLAVE")

        ' NOMBRE to TELEFONO3 are sixteen text columns, at ordinals 0 to 15 with Nuevo False and 1
        ' to 16 with Nuevo True. There is no STATUS column, unlike the customer layout.
        TablaProveedores.Columns.Add("NOMBRE")
        TablaProveedores.Columns.Add("RFC")
        TablaProveedores.Columns.Add("CP")
        TablaProveedores.Columns.Add("CALLE")
        TablaProveedores.Columns.Add("COLONIA")
        TablaProveedores.Columns.Add("NO_EXT")
        TablaProveedores.Columns.Add("NO_INT")
        TablaProveedores.Columns.Add("LOCALIDAD")
        TablaProveedores.Columns.Add("MUNICIPIO")
        TablaProveedores.Columns.Add("ESTADO")
        TablaProveedores.Columns.Add("PAIS")
        TablaProveedores.Columns.Add("REFERENCIA")
        TablaProveedores.Columns.Add("EMAIL")
        TablaProveedores.Columns.Add("TELEFONO1")
        TablaProveedores.Columns.Add("TELEFONO2")
        TablaProveedores.Columns.Add("TELEFONO3")

        ' LIM_CREDITO and DIAS_CREDITO are Double with default 0. There is no CREDITO flag in this
        ' layout.
        coLimCredito = New DataColumn("LIM_CREDITO")
        coLimCredito.DataType = System.Type.GetType("System.Double")
        coLimCredito.DefaultValue = 0
        TablaProveedores.Columns.Add(coLimCredito)

        coDiasCredito = New DataColumn("DIAS_CREDITO")
        coDiasCredito.DataType = System.Type.GetType("System.Double")
        coDiasCredito.DefaultValue = 0
        TablaProveedores.Columns.Add(coDiasCredito)

        ' ATENCION and TELATENCION are text columns that the customer layout does not have. They
        ' sit between CLASIFICACION and CC.
        TablaProveedores.Columns.Add("OBSERVACIONES")
        TablaProveedores.Columns.Add("CLASIFICACION")
        TablaProveedores.Columns.Add("ATENCION")
        TablaProveedores.Columns.Add("TELATENCION")
        TablaProveedores.Columns.Add("CC")

        ' Inserted before DESCTO_BASE and SINCRONIZADO, so those two columns shift by two
        ' positions depending on Nuevo.
        If Nuevo = False Then
            coCpasAcum = New DataColumn("CPAS_ACUMULADAS")
            coCpasAcum.DataType = System.Type.GetType("System.Double")
            coCpasAcum.DefaultValue = 0
            TablaProveedores.Columns.Add(coCpasAcum)

            coSaldo = New DataColumn("SALDO")
            coSaldo.DataType = System.Type.GetType("System.Double")
            coSaldo.DefaultValue = 0
            TablaProveedores.Columns.Add(coSaldo)
        End If

        ' With Nuevo False, DESCTO_BASE is at ordinal 25. With Nuevo True it is at 24, because
        ' CLAVE adds one column before it while the two totals drop out.
        coDescBase = New DataColumn("DESCTO_BASE")
        coDescBase.DataType = System.Type.GetType("System.Double")
        coDescBase.DefaultValue = 0
        TablaProveedores.Columns.Add(coDescBase)

        ' SINCRONIZADO is the last column in both layouts and defaults to False.
        coSincronizado = New DataColumn("SINCRONIZADO")
        coSincronizado.DataType = System.Type.GetType("System.Boolean")
        coSincronizado.DefaultValue = False
        TablaProveedores.Columns.Add(coSincronizado)

    End Function

    ''' <summary>
    ''' Generic document header. The warehouse columns are text.
    ''' </summary>
    Public Function DoctosCabeza() As DataTable

        Dim coFolio As DataColumn
        Dim coFecha As DataColumn
        Dim coTotal As DataColumn

        ' Nine columns: DOCUMENTO at 0, FOLIO at 1, FECHA at 2, USUARIO and STATUS, TOTAL at 5,
        ' then OBSERVACIONES and the two warehouse columns. No typed column here has a default.
        DoctosCabeza = New DataTable("DOCTOSCAB")
        DoctosCabeza.Columns.Add("DOCUMENTO")

        ' FOLIO is Int32 with no default, so a header that is never numbered holds DBNull.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        DoctosCabeza.Columns.Add(coFolio)

        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        DoctosCabeza.Columns.Add(coFecha)

        DoctosCabeza.Columns.Add("USUARIO")
        DoctosCabeza.Columns.Add("STATUS")

        ' TOTAL is Double with no default. This table does not derive it from the partidas table.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        DoctosCabeza.Columns.Add(coTotal)

        DoctosCabeza.Columns.Add("OBSERVACIONES")

        ' BODEGAORIGEN and BODEGADESTINO are free text. Nothing here requires them to differ.
        DoctosCabeza.Columns.Add("BODEGAORIGEN")
        DoctosCabeza.Columns.Add("BODEGADESTINO")

    End Function

    ''' <summary>
    ''' Generic partidas layout. The free columns depend on VIDRIOS, read when the method runs.
    ''' </summary>
    Public Function DoctosPart() As DataTable

        Dim coFolio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coCosto As DataColumn
        Dim coCantidad As DataColumn
        Dim coTotal As DataColumn
        Dim coNumLibre1 As DataColumn
        Dim coNumLibre2 As DataColumn
        Dim coNumLibre3 As DataColumn

        ' The fixed part has nine columns, from IDDOCTO at 0 to OBSERVACIONES at 8. With VIDRIOS
        ' on, six free columns follow, at 9 to 14.
        DoctosPart = New DataTable("DOCTOSPART")

        ' The column is named IDDOCTO, and it is the only link to a header row. No DataRelation is
        ' created here.
        coFolio = New DataColumn("IDDOCTO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        DoctosPart.Columns.Add(coFolio)

        ' NUM_PARTIDA is Int32 with no default. Nothing here makes it unique within an IDDOCTO.
        coNumPartida = New DataColumn("NUM_PARTIDA")
        coNumPartida.DataType = System.Type.GetType("System.Int32")
        DoctosPart.Columns.Add(coNumPartida)

        DoctosPart.Columns.Add("CODIGO")
        DoctosPart.Columns.Add("UMEDIDA")

        ' CANTIDAD, COSTO and TOTAL have no default in this table, unlike the typed partidas
        ' tables further on. They start as DBNull.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        DoctosPart.Columns.Add(coCantidad)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        DoctosPart.Columns.Add(coCosto)


        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        DoctosPart.Columns.Add(coTotal)

        DoctosPart.Columns.Add("OBSERVACIONES")

        ' VIDRIOS is read from Conf.ini on every call, unlike CFDI33, so a change to the file
        ' shows in the next table built.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", False) Then
            ' TXTLIBRE1 to TXTLIBRE3 are text and come before the three Double columns, so
            ' NUMLIBRE1 is at ordinal 12 when present.
            DoctosPart.Columns.Add("TXTLIBRE1")
            DoctosPart.Columns.Add("TXTLIBRE2")
            DoctosPart.Columns.Add("TXTLIBRE3")

            coNumLibre1 = New DataColumn("NUMLIBRE1") ' STOCK ACTUAL
            coNumLibre1.DataType = System.Type.GetType("System.Double")
            coNumLibre1.DefaultValue = 0
            DoctosPart.Columns.Add(coNumLibre1)

            coNumLibre2 = New DataColumn("NUMLIBRE2") ' CANTIDAD UTILIZADA
            coNumLibre2.DataType = System.Type.GetType("System.Double")
            coNumLibre2.DefaultValue = 0
            DoctosPart.Columns.Add(coNumLibre2)

            coNumLibre3 = New DataColumn("NUMLIBRE3") ' CANTIDAD SOBRANTE (CORTE)
            coNumLibre3.DataType = System.Type.GetType("System.Double")
            coNumLibre3.DefaultValue = 0
            DoctosPart.Columns.Add(coNumLibre3)
        End If

    End Function

    ''' <summary>
    ''' Purchase header. Only AFECTA_CXP and SALDADO have defaults unless VariosDescuentos adds the
    ''' two discount columns.
    ''' </summary>
    Public Function ComprasCabeza(Optional ByVal VariosDescuentos As Boolean = False) As DataTable

        Dim coDescMonto As DataColumn
        Dim coDescPorc As DataColumn
        Dim coCpa As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaV As DataColumn
        Dim coSalAnt As DataColumn
        Dim coSalDesp As DataColumn
        Dim coIEPS As DataColumn
        Dim coIVA As DataColumn
        Dim coFolio As DataColumn
        Dim coTotal As DataColumn
        Dim coCargos As DataColumn
        Dim coAbonos As DataColumn
        Dim coSaldo As DataColumn
        Dim coSaldado As DataColumn
        Dim coDesc2 As DataColumn
        Dim coDesc3 As DataColumn

        ' Without VariosDescuentos the table has 25 columns, from TD at 0 to OBSERVACIONES at 24.
        ' With it, DESCUENTO2 and DESCUENTO3 follow at 25 and 26.
        ComprasCabeza = New DataTable("COMPRASCAB")

        ' TD, DOCUMENTO and SERIE are text at ordinals 0 to 2. FOLIO follows at 3.
        ComprasCabeza.Columns.Add("TD")
        ComprasCabeza.Columns.Add("DOCUMENTO")
        ComprasCabeza.Columns.Add("SERIE")

        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        ComprasCabeza.Columns.Add(coFolio)

        ' TIPO, PROVEEDOR, REFERENCIA and REFERENCIA_PROV are text. REFERENCIA_PROV is the column
        ' that DevolucionesCompraCabeza lacks.
        ComprasCabeza.Columns.Add("TIPO")
        ComprasCabeza.Columns.Add("PROVEEDOR")
        ComprasCabeza.Columns.Add("REFERENCIA")
        ComprasCabeza.Columns.Add("REFERENCIA_PROV")

        ' AFECTA_CXP sits at ordinal 8 here and defaults to False, so a new purchase does not
        ' affect payables until it is set.
        coCpa = New DataColumn("AFECTA_CXP")
        coCpa.DataType = System.Type.GetType("System.Boolean")
        coCpa.DefaultValue = False
        ComprasCabeza.Columns.Add(coCpa)

        ' FECHA and FECHAV are DateTime with no default. Nothing keeps FECHAV on or after FECHA.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        ComprasCabeza.Columns.Add(coFecha)

        coFechaV = New DataColumn("FECHAV")
        coFechaV.DataType = System.Type.GetType("System.DateTime")
        ComprasCabeza.Columns.Add(coFechaV)

        ComprasCabeza.Columns.Add("USUARIO")
        ComprasCabeza.Columns.Add("STATUS")

        ' The amount columns run from SUBTOTAL_ANTES_DESC at 13 to TOTAL at 19 and start as
        ' DBNull. The table defines no expression between them.
        coSalAnt = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coSalAnt.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coSalAnt)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coDescPorc)

        coDescMonto = New DataColumn("DESCUENTO_MONTO")
        coDescMonto.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coDescMonto)

        coSalDesp = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coSalDesp)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coIEPS)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coTotal)

        ' CARGOS, ABONOS and SALDO have no default here, unlike the invoice header, where all
        ' three default to 0.
        coCargos = New DataColumn("CARGOS")
        coCargos.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coCargos)

        coAbonos = New DataColumn("ABONOS")
        coAbonos.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coAbonos)

        coSaldo = New DataColumn("SALDO")
        coSaldo.DataType = System.Type.GetType("System.Double")
        ComprasCabeza.Columns.Add(coSaldo)

        ' SALDADO is Boolean with default False, at ordinal 23.
        coSaldado = New DataColumn("SALDADO")
        coSaldado.DataType = System.Type.GetType("System.Boolean")
        coSaldado.DefaultValue = False
        ComprasCabeza.Columns.Add(coSaldado)

        ComprasCabeza.Columns.Add("OBSERVACIONES")

        If VariosDescuentos = True Then
            ' DESCUENTO2 and DESCUENTO3 default to 0, unlike the other header amounts, so they
            ' read 0 on a new row.
            coDesc2 = New DataColumn("DESCUENTO2")
            coDesc2.DataType = Type.GetType("System.Double")
            coDesc2.DefaultValue = 0
            ComprasCabeza.Columns.Add(coDesc2)

            coDesc3 = New DataColumn("DESCUENTO3")
            coDesc3.DataType = Type.GetType("System.Double")
            coDesc3.DefaultValue = 0
            ComprasCabeza.Columns.Add(coDesc3)
        End If

    End Function

    ''' <summary>
    ''' Purchase partidas. Most amounts default to 0; TOTAL starts as DBNull.
    ''' </summary>
    Public Function ComprasPart(Optional ByVal VariosDescuentos As Boolean = False) As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coDevoluciones As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn
        Dim coF11 As DataColumn
        Dim coF12 As DataColumn
        Dim coDescuento2 As DataColumn
        Dim coDescuento3 As DataColumn

        ' The fixed part has nineteen columns, from IDDOCTO at 0 to OBSERVACIONES at 18.
        ' DESCUENTO2 and DESCUENTO3 come next when requested, then the six free columns if VIDRIOS
        ' is on.
        ComprasPart = New DataTable("ComprasPart")

        ' IDDOCTO and NUM_PARTIDA are Int32 with no default. The partida links to its header only
        ' through IDDOCTO.
        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        ComprasPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        ComprasPart.Columns.Add(coF2)

        ComprasPart.Columns.Add("CODIGO")
        ComprasPart.Columns.Add("UMEDIDA")

        ' CANTIDAD and COSTO default to 0, so a new partida reads as zero quantity at zero cost
        ' rather than DBNull.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        ComprasPart.Columns.Add(coCantidad)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        ComprasPart.Columns.Add(coCosto)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        ComprasPart.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        ComprasPart.Columns.Add(coDescuentoPorc)

        ' DESCUENTO at ordinal 8 and DESCUENTO_TOTAL at 10 are separate columns. This table
        ' defines no relation between them.
        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        ComprasPart.Columns.Add(coDescuento)

        ' coCosto is reassigned to a new DataColumn, so COSTO and COSTO_CON_DESC are distinct
        ' columns.
        coCosto = New DataColumn("COSTO_CON_DESC")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        ComprasPart.Columns.Add(coCosto)

        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        ComprasPart.Columns.Add(coDescuentoMonto)

        ' SUBTOTAL_DESP_DESC is filled independently of SUBTOTAL_ANTES_DESC and the discount
        ' columns; nothing here computes it.
        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        ComprasPart.Columns.Add(coSubtotalDespuesDescuento)

        ' IVA_PORC and IEPS_PORC are Double here, so a rate such as 0.16 or 16 is stored exactly
        ' as given.
        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        ComprasPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        ComprasPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        ComprasPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        ComprasPart.Columns.Add(coIeps)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        ComprasPart.Columns.Add(coTotal)

        ' DEVOLUCIONES defaults to 0 and comes after TOTAL, at ordinal 17.
        coDevoluciones = New DataColumn("DEVOLUCIONES")
        coDevoluciones.DataType = System.Type.GetType("System.Double")
        coDevoluciones.DefaultValue = 0
        ComprasPart.Columns.Add(coDevoluciones)

        ComprasPart.Columns.Add("OBSERVACIONES")

        ' With the two discount columns present, TXTLIBRE1 moves from ordinal 19 to 21.
        If VariosDescuentos = True Then
            coDescuento2 = New DataColumn("DESCUENTO2")
            coDescuento2.DataType = Type.GetType("System.Double")
            coDescuento2.DefaultValue = 0
            ComprasPart.Columns.Add(coDescuento2)

            coDescuento3 = New DataColumn("DESCUENTO3")
            coDescuento3.DataType = Type.GetType("System.Double")
            coDescuento3.DefaultValue = 0
            ComprasPart.Columns.Add(coDescuento3)
        End If

        Dim Vidrios As Boolean
        Dim coLibre1 As DataColumn
        Dim coLibre2 As DataColumn
        Dim coLibre3 As DataColumn

        ' Read on every call, so two ComprasPart tables built around a change to Conf.ini can have
        ' different columns.
        Vidrios = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", False)

        ' The free columns always follow the discount columns, because they are added after them.
        If Vidrios = True Then

            ' TXTLIBRE1 to TXTLIBRE3 are text with no default. The three Double columns after them
            ' default to 0.
            ComprasPart.Columns.Add("TXTLIBRE1")
            ComprasPart.Columns.Add("TXTLIBRE2")
            ComprasPart.Columns.Add("TXTLIBRE3")

            coLibre1 = New DataColumn("NUMLIBRE1") ' CONTROL DE SAGITAS
            coLibre1.DataType = System.Type.GetType("System.Double")
            coLibre1.DefaultValue = 0
            ComprasPart.Columns.Add(coLibre1)

            coLibre2 = New DataColumn("NUMLIBRE2") ' NUMERO DE SAGITAS UTILIZADAS
            coLibre2.DataType = System.Type.GetType("System.Double")
            coLibre2.DefaultValue = 0
            ComprasPart.Columns.Add(coLibre2)

            coLibre3 = New DataColumn("NUMLIBRE3") ' PRECIO DE LAS SAGITAS
            coLibre3.DataType = System.Type.GetType("System.Double")
            coLibre3.DefaultValue = 0
            ComprasPart.Columns.Add(coLibre3)

        End If

    End Function
    ''' <summary>
    ''' Builds a table named FORMAS_PAGO with five columns: three text fields, then EQUIVALENCIA
    ''' (Double) and PRIORIDAD (Int32), both starting at 0.
    ''' </summary>
    Public Function Ingresos_Egresos() As DataTable

        Dim coEquivalencia As DataColumn
        Dim coPrioridad As DataColumn

        ' This table is named FORMAS_PAGO and has the same first five columns as FormasPago. Here,
        ' though, EQUIVALENCIA and PRIORIDAD default to 0. The shared name means it cannot join a
        ' DataSet that already holds the FormasPago table.
        Ingresos_Egresos = New DataTable("FORMAS_PAGO")
        ' CLAVE, DESCRIPCION and TIPO are text at ordinals 0 to 2, the same as in FormasPago.
        Ingresos_Egresos.Columns.Add("CLAVE")
        Ingresos_Egresos.Columns.Add("DESCRIPCION")
        Ingresos_Egresos.Columns.Add("TIPO")

        coEquivalencia = New DataColumn("EQUIVALENCIA")
        coEquivalencia.DataType = System.Type.GetType("System.Double")
        ' With this default, an unset EQUIVALENCIA reads 0 here, whereas the same column from
        ' FormasPago reads DBNull.
        coEquivalencia.DefaultValue = 0
        Ingresos_Egresos.Columns.Add(coEquivalencia)

        coPrioridad = New DataColumn("PRIORIDAD")
        coPrioridad.DataType = System.Type.GetType("System.Int32")
        ' The Boolean default False is converted to the Int32 column type, so PRIORIDAD starts at
        ' 0.
        coPrioridad.DefaultValue = False
        Ingresos_Egresos.Columns.Add(coPrioridad)

    End Function


    ''' <summary>
    ''' Purchase order header. Like the other headers, its typed columns start as DBNull.
    ''' </summary>
    Public Function OrdenesCompraCabeza() As DataTable

        Dim coDescMonto As DataColumn
        Dim coDescPorc As DataColumn
        Dim coFecha As DataColumn
        Dim coSalAnt As DataColumn
        Dim coSalDesp As DataColumn
        Dim coIEPS As DataColumn
        Dim coIVA As DataColumn
        Dim coFolio As DataColumn
        Dim coTotal As DataColumn


        ' Named COMPRASCAB like ComprasCabeza and DevolucionesCompraCabeza. Only one of the three
        ' can be added to the same DataSet.
        OrdenesCompraCabeza = New DataTable("COMPRASCAB")

        ' Sixteen columns, from TD at 0 to OBSERVACIONES at 15. There is no FECHAV,
        ' REFERENCIA_PROV, AFECTA_CXP or balance column, unlike ComprasCabeza.
        OrdenesCompraCabeza.Columns.Add("TD")
        OrdenesCompraCabeza.Columns.Add("DOCUMENTO")
        OrdenesCompraCabeza.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 3.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        OrdenesCompraCabeza.Columns.Add(coFolio)

        OrdenesCompraCabeza.Columns.Add("TIPO")
        OrdenesCompraCabeza.Columns.Add("PROVEEDOR")
        OrdenesCompraCabeza.Columns.Add("REFERENCIA")

        ' FECHA is the only date in this header, at ordinal 7, with no default.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        OrdenesCompraCabeza.Columns.Add(coFecha)

        OrdenesCompraCabeza.Columns.Add("USUARIO")
        OrdenesCompraCabeza.Columns.Add("STATUS")

        ' The six amount columns from SUBTOTAL_ANTES_DESC to TOTAL are Double with no default, at
        ' ordinals 10 to 15... IVA and IEPS included.
        coSalAnt = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coSalAnt.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coSalAnt)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coDescPorc)

        coDescMonto = New DataColumn("DESCUENTO_MONTO")
        coDescMonto.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coDescMonto)

        coSalDesp = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coSalDesp)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coIEPS)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        OrdenesCompraCabeza.Columns.Add(coTotal)

        ' OBSERVACIONES is the last column, at ordinal 15, so the amounts end just before it.
        OrdenesCompraCabeza.Columns.Add("OBSERVACIONES")

    End Function

    ''' <summary>
    ''' Purchase order partidas. The amount columns default to 0, except TOTAL.
    ''' </summary>
    Public Function OrdenesComprasPart() As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn


        ' Named OrdenesComprasPart in mixed case, unlike the upper-case header name COMPRASCAB.
        OrdenesComprasPart = New DataTable("OrdenesComprasPart")

        ' IDDOCTO and NUM_PARTIDA are Int32 with no default, at ordinals 0 and 1.
        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        OrdenesComprasPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        OrdenesComprasPart.Columns.Add(coF2)

        OrdenesComprasPart.Columns.Add("CODIGO")
        OrdenesComprasPart.Columns.Add("UMEDIDA")

        ' The amounts from CANTIDAD to IEPS default to 0, so a new partida reads as zero rather
        ' than DBNull.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coCantidad)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coCosto)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coDescuentoPorc)

        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coDescuento)

        ' COSTO_CON_DESC is a separate column from COSTO, at ordinal 9; the variable is simply
        ' pointed at a new column.
        coCosto = New DataColumn("COSTO_CON_DESC")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coCosto)

        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coDescuentoMonto)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coSubtotalDespuesDescuento)

        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        OrdenesComprasPart.Columns.Add(coIeps)

        ' TOTAL has no default and starts as DBNull, unlike the amounts before it.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        OrdenesComprasPart.Columns.Add(coTotal)

        ' OBSERVACIONES ends the table at ordinal 17. There is no DEVOLUCIONES column here.
        OrdenesComprasPart.Columns.Add("OBSERVACIONES")

    End Function

    ''' <summary>
    ''' CXC concept layout. The Boolean switches default to False; FOLIO has no default.
    ''' </summary>
    Public Function ConceptosCxC() As DataTable

        Dim coAbono As DataColumn
        Dim coCargo As DataColumn
        Dim coPrevio As DataColumn
        Dim coCaj As DataColumn
        Dim coGenera As DataColumn
        Dim coFolio As DataColumn

        ' Eight columns: CONCEPTO and DESCRIPCION at 0 and 1, five Boolean switches at 2 to 6, and
        ' FOLIO at 7.
        ConceptosCxC = New DataTable("CONCEPTOS_CXC")

        ConceptosCxC.Columns.Add("CONCEPTO")
        ConceptosCxC.Columns.Add("DESCRIPCION")

        ' CARGO and ABONO are independent flags, each defaulting to False. Nothing stops both from
        ' being True on one concept.
        coCargo = New DataColumn("CARGO")
        coCargo.DataType = Type.GetType("System.Boolean")
        coCargo.DefaultValue = False
        ConceptosCxC.Columns.Add(coCargo)

        coAbono = New DataColumn("ABONO")
        coAbono.DataType = Type.GetType("System.Boolean")
        coAbono.DefaultValue = False
        ConceptosCxC.Columns.Add(coAbono)

        coPrevio = New DataColumn("REQUIERE_PREVIO")
        coPrevio.DataType = Type.GetType("System.Boolean")
        coPrevio.DefaultValue = False
        ConceptosCxC.Columns.Add(coPrevio)

        ' CAJON is the one column CONCEPTOS_CXP lacks, so SE_GENERA is at ordinal 6 here and 5
        ' there.
        coCaj = New DataColumn("CAJON")
        coCaj.DataType = Type.GetType("System.Boolean")
        coCaj.DefaultValue = False
        ConceptosCxC.Columns.Add(coCaj)

        coGenera = New DataColumn("SE_GENERA")
        coGenera.DataType = Type.GetType("System.Boolean")
        coGenera.DefaultValue = False
        ConceptosCxC.Columns.Add(coGenera)

        ' FOLIO is Int32 with no default, so a concept with no folio reads DBNull.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        ConceptosCxC.Columns.Add(coFolio)

    End Function


    ''' <summary>
    ''' Same as CONCEPTOS_CXC without CAJON.
    ''' </summary>
    Public Function ConceptosCxP() As DataTable

        Dim coAbono As DataColumn
        Dim coCargo As DataColumn
        Dim coPrevio As DataColumn
        Dim coGenera As DataColumn
        Dim coFolio As DataColumn

        ' Seven columns: CONCEPTO and DESCRIPCION, CARGO, ABONO, REQUIERE_PREVIO, SE_GENERA, and
        ' FOLIO at 6.
        ConceptosCxP = New DataTable("CONCEPTOS_CXP")

        ConceptosCxP.Columns.Add("CONCEPTO")
        ConceptosCxP.Columns.Add("DESCRIPCION")

        coCargo = New DataColumn("CARGO")
        coCargo.DataType = Type.GetType("System.Boolean")
        coCargo.DefaultValue = False
        ConceptosCxP.Columns.Add(coCargo)

        coAbono = New DataColumn("ABONO")
        coAbono.DataType = Type.GetType("System.Boolean")
        coAbono.DefaultValue = False
        ConceptosCxP.Columns.Add(coAbono)

        coPrevio = New DataColumn("REQUIERE_PREVIO")
        coPrevio.DataType = Type.GetType("System.Boolean")
        coPrevio.DefaultValue = False
        ConceptosCxP.Columns.Add(coPrevio)

        coGenera = New DataColumn("SE_GENERA")
        coGenera.DataType = Type.GetType("System.Boolean")
        coGenera.DefaultValue = False
        ConceptosCxP.Columns.Add(coGenera)

        ' FOLIO is Int32 with no default, as in CONCEPTOS_CXC.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        ConceptosCxP.Columns.Add(coFolio)

    End Function


    ''' <summary>
    ''' Company layout. Apart from EXPEDIDO, every column is text, including VIGENCIADESDE and
    ''' VIGENCIAHASTA.
    ''' </summary>
    Public Function Empresa() As DataTable

        ' RFC through CP are text at ordinals 0 to 10, EXPEDIDO is at 11, and the copied address
        ' set runs from CALLEE at 12 to CPE at 20.
        Empresa = New DataTable("EMPRESA")
        ' The column EMPRESA inside the table EMPRESA causes no clash, because table and column
        ' names are kept apart.
        Empresa.Columns.Add("RFC")
        Empresa.Columns.Add("EMPRESA")
        Empresa.Columns.Add("CALLE")
        Empresa.Columns.Add("NO_EXT")
        Empresa.Columns.Add("NO_INT")
        Empresa.Columns.Add("COLONIA")
        Empresa.Columns.Add("LOCALIDAD")
        Empresa.Columns.Add("REFERENCIA")
        Empresa.Columns.Add("MUNICIPIO")
        Empresa.Columns.Add("ESTADO")
        Empresa.Columns.Add("CP")

        ' EXPEDIDO is Boolean and defaults to False. The columns ending in E that follow repeat
        ' the address fields above, one for one.
        Dim coExp As DataColumn = New DataColumn("EXPEDIDO")
        coExp.DataType = System.Type.GetType("System.Boolean")
        coExp.DefaultValue = False
        Empresa.Columns.Add(coExp)

        Empresa.Columns.Add("CALLEE")
        Empresa.Columns.Add("NO_EXTE")
        Empresa.Columns.Add("NO_INTE")
        Empresa.Columns.Add("COLONIAE")
        Empresa.Columns.Add("LOCALIDADE")
        Empresa.Columns.Add("REFERENCIAE")
        Empresa.Columns.Add("MUNICIPIOE")
        Empresa.Columns.Add("ESTADOE")
        Empresa.Columns.Add("CPE")
        ' REGIMEN and LUGAREXPEDICION are free text at 21 and 22. No catalogue check is applied
        ' here.
        Empresa.Columns.Add("REGIMEN")
        Empresa.Columns.Add("LUGAREXPEDICION")
        ' USUARIOWS and the column after it are stored as plain text, exactly as given by the
        ' caller.
        Empresa.Columns.Add("USUARIOWS")
        ' The column name contains Ñ. Lookups must use that exact letter, since a plain N names a
        ' different column.
        Empresa.Columns.Add("CONTRASEÑAWS")
        ' The validity range is held as text, so ordering it compares characters, not dates.
        ' Nothing here checks that the two values form a range.
        Empresa.Columns.Add("VIGENCIADESDE")
        Empresa.Columns.Add("VIGENCIAHASTA")
        Empresa.Columns.Add("SERIE") ' Columna Opcional

    End Function

    ''' <summary>
    ''' Invoice header. VariosDescuentos is an argument, while RETENCION comes from Conf.ini on each
    ''' call.
    ''' </summary>
    Public Function FacturasCabeza(Optional ByVal VariosDescuentos As Boolean = False) As DataTable

        Dim coCargo As DataColumn
        Dim coListaPre As DataColumn
        Dim coDescPorc As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaV As DataColumn
        Dim coTotal As DataColumn
        Dim coCargos As DataColumn
        Dim coTotalDespuesDesc As DataColumn
        Dim coIVA As DataColumn
        Dim coIEPS As DataColumn
        Dim coFolio As DataColumn
        Dim coAbonos As DataColumn
        Dim coSaldo As DataColumn
        Dim coSaldoInicial As DataColumn
        Dim coSaldado As DataColumn
        Dim coUsoCFDI As DataColumn
        Dim coRegimenCliente As DataColumn
        Dim coSerieOri As DataColumn
        Dim coFolioOri As DataColumn

        Dim coRetIVA As DataColumn
        Dim coRetISR As DataColumn
        Dim coPretIVA As DataColumn
        Dim coPretISR As DataColumn
        Dim CoDesc2 As DataColumn
        Dim CoDesc3 As DataColumn
        ' This Libres is a local variable, and within this method it hides the class field of the
        ' same name.
        Dim Libres As Boolean
        Dim Retencion As Boolean

        ' Without the optional columns the table has 27 columns, from TD at 0 to LISTA_PRECIOS at
        ' 26. VariosDescuentos adds 2 and RETENCION adds 4.
        FacturasCabeza = New DataTable("FACTURASCAB")

        FacturasCabeza.Columns.Add("TD")
        FacturasCabeza.Columns.Add("DOCUMENTO")
        FacturasCabeza.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 3.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        FacturasCabeza.Columns.Add(coFolio)

        FacturasCabeza.Columns.Add("TIPO")
        FacturasCabeza.Columns.Add("CLIENTE")
        FacturasCabeza.Columns.Add("REFERENCIA")

        ' AFECTA_CXC is at ordinal 7 and defaults to False, so a new invoice does not affect
        ' receivables until it is set.
        coCargo = New DataColumn("AFECTA_CXC")
        coCargo.DataType = System.Type.GetType("System.Boolean")
        coCargo.DefaultValue = False
        FacturasCabeza.Columns.Add(coCargo)

        ' FECHA and FECHAV are DateTime with no default. FECHAV is not derived from FECHA or from
        ' any credit days.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        FacturasCabeza.Columns.Add(coFecha)

        coFechaV = New DataColumn("FECHAV")
        coFechaV.DataType = System.Type.GetType("System.DateTime")
        FacturasCabeza.Columns.Add(coFechaV)

        FacturasCabeza.Columns.Add("USUARIO")
        FacturasCabeza.Columns.Add("STATUS")

        ' The same variable later holds TOTAL too. Each assignment creates a new column, so
        ' SUBTOTAL_ANTES_DESC at 12 and TOTAL at 18 stay separate.
        coSaldoInicial = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coSaldoInicial.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coSaldoInicial)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coDescPorc)

        ' The column is DESCUENTO_MONTO, whatever its variable is called. It has no default.
        coTotal = New DataColumn("DESCUENTO_MONTO")
        coTotal.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coTotal)

        coTotalDespuesDesc = New DataColumn("SUBTOTAL_DESP_DESC")
        coTotalDespuesDesc.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coTotalDespuesDesc)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coIEPS)

        coSaldoInicial = New DataColumn("TOTAL")
        coSaldoInicial.DataType = System.Type.GetType("System.Double")
        FacturasCabeza.Columns.Add(coSaldoInicial)

        ' One variable is used for both CARGOS and ABONOS, each time a new object. Both default to
        ' 0, and so does SALDO, which is not computed from them here.
        coAbonos = New DataColumn("CARGOS")
        coAbonos.DataType = System.Type.GetType("System.Double")
        coAbonos.DefaultValue = 0
        FacturasCabeza.Columns.Add(coAbonos)

        coAbonos = New DataColumn("ABONOS")
        coAbonos.DataType = System.Type.GetType("System.Double")
        coAbonos.DefaultValue = 0
        FacturasCabeza.Columns.Add(coAbonos)

        coSaldo = New DataColumn("SALDO")
        coSaldo.DataType = System.Type.GetType("System.Double")
        coSaldo.DefaultValue = 0
        FacturasCabeza.Columns.Add(coSaldo)

        coSaldado = New DataColumn("SALDADO")
        coSaldado.DataType = System.Type.GetType("System.Boolean")
        coSaldado.DefaultValue = False
        FacturasCabeza.Columns.Add(coSaldado)

        ' OBSERVACIONES, FORMA_PAGO and VENDEDOR are text at 23 to 25.
        FacturasCabeza.Columns.Add("OBSERVACIONES")
        FacturasCabeza.Columns.Add("FORMA_PAGO")
        FacturasCabeza.Columns.Add("VENDEDOR")

        ' LISTA_PRECIOS has no default here, whereas DEF_DOCTOS gives its column of the same name
        ' a default of 0. An invoice row starts with DBNull.
        coListaPre = New DataColumn("LISTA_PRECIOS")
        coListaPre.DataType = System.Type.GetType("System.Int32")
        FacturasCabeza.Columns.Add(coListaPre)

        ' DESCUENTO2 and DESCUENTO3 exist only when the caller asks for several discounts. Code
        ' that reads them must get tables built with the same flag.
        If VariosDescuentos = True Then
            CoDesc2 = New DataColumn("DESCUENTO2")
            CoDesc2.DataType = Type.GetType("System.Double")
            CoDesc2.DefaultValue = 0
            FacturasCabeza.Columns.Add(CoDesc2)

            CoDesc3 = New DataColumn("DESCUENTO3")
            CoDesc3.DataType = Type.GetType("System.Double")
            CoDesc3.DefaultValue = 0
            FacturasCabeza.Columns.Add(CoDesc3)
        End If

        ' RETENCION is read on every call, not cached like CFDI33. The four retention columns
        ' appear only while it converts to True.
        Retencion = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RETENCION", False)

        ' With VariosDescuentos off, PRET_IVA lands at ordinal 27. With it on, PRET_IVA lands at
        ' 29, after DESCUENTO3.
        If Retencion = True Then

            ' PRET_IVA and PRET_ISR come before RETENCIONIVA and RETENCIONISR. All four default to
            ' 0.
            coPretIVA = New DataColumn("PRET_IVA")
            coPretIVA.DataType = System.Type.GetType("System.Double")
            coPretIVA.DefaultValue = 0
            FacturasCabeza.Columns.Add(coPretIVA)

            coPretISR = New DataColumn("PRET_ISR")
            coPretISR.DataType = System.Type.GetType("System.Double")
            coPretISR.DefaultValue = 0
            FacturasCabeza.Columns.Add(coPretISR)

            coRetIVA = New DataColumn("RETENCIONIVA")
            coRetIVA.DataType = System.Type.GetType("System.Double")
            coRetIVA.DefaultValue = 0
            FacturasCabeza.Columns.Add(coRetIVA)

            coRetISR = New DataColumn("RETENCIONISR")
            coRetISR.DataType = System.Type.GetType("System.Double")
            coRetISR.DefaultValue = 0
            FacturasCabeza.Columns.Add(coRetISR)

        End If

    End Function

    ''' <summary>
    ''' Invoice partidas. VariosDescuentos adds two discount columns; VIDRIOS, read on each call,
    ''' adds the free columns at the end.
    ''' </summary>
    Public Function FacturasPart(Optional ByVal VariosDescuentos As Boolean = False) As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCostoLst As DataColumn
        Dim coPLDesIva As DataColumn
        Dim coDevoluciones As DataColumn
        Dim coRef As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coTipoDoc As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coPrecioSinDesc As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn
        Dim coF11 As DataColumn
        Dim coF12 As DataColumn
        Dim coDesc2 As DataColumn
        Dim coDesc3 As DataColumn
        Dim coAplicoPolitica As DataColumn
        Dim coPrecioPolitica As DataColumn

        ' The fixed part has 25 columns, from IDDOCTO at 0 to PRECIO_POLITICA at 24. The discount
        ' pair and the free columns come after it.
        FacturasPart = New DataTable("FacturasPart")

        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        FacturasPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        FacturasPart.Columns.Add(coF2)

        FacturasPart.Columns.Add("CODIGO")
        FacturasPart.Columns.Add("UMEDIDA")

        ' TIPO_PROCTO is text at ordinal 4, between UMEDIDA and PRECIO_LISTA. CotizacionesPart and
        ' PedidosPart put it last, and Partidas puts it at 1.
        FacturasPart.Columns.Add("TIPO_PROCTO")

        ' PRECIO_LISTA and PRECIO_SIVA are separate Double columns that default to 0. Nothing here
        ' derives one from the other.
        coCostoLst = New DataColumn("PRECIO_LISTA")
        coCostoLst.DataType = System.Type.GetType("System.Double")
        coCostoLst.DefaultValue = 0
        FacturasPart.Columns.Add(coCostoLst)

        coPLDesIva = New DataColumn("PRECIO_SIVA")
        coPLDesIva.DataType = System.Type.GetType("System.Double")
        coPLDesIva.DefaultValue = 0
        FacturasPart.Columns.Add(coPLDesIva)

        ' COSTO comes before CANTIDAD here, at 7 and 8. The variable is reused for PRECIO_CON_DESC
        ' later, as a separate column.
        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        FacturasPart.Columns.Add(coCosto)

        ' CANTIDAD defaults to 0, so a new partida has no quantity until it is set.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        FacturasPart.Columns.Add(coCantidad)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        FacturasPart.Columns.Add(coSubtotalAntesDescuento)

        ' DESCUENTO_PORC at 10 and DESCUENTO at 11 are both Double with default 0. This table
        ' defines no relation between them.
        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        FacturasPart.Columns.Add(coDescuentoPorc)

        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        FacturasPart.Columns.Add(coDescuento)

        coCosto = New DataColumn("PRECIO_CON_DESC")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        FacturasPart.Columns.Add(coCosto)

        ' DESCUENTO_TOTAL is at ordinal 13, after PRECIO_CON_DESC. It is a separate column from
        ' DESCUENTO.
        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        FacturasPart.Columns.Add(coDescuentoMonto)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        FacturasPart.Columns.Add(coSubtotalDespuesDescuento)

        ' IVA_PORC and IEPS_PORC are Double with default 0 here, so a rate such as 0.16 is kept as
        ' given.
        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        FacturasPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        FacturasPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        FacturasPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        FacturasPart.Columns.Add(coIeps)

        ' TOTAL has no default, while the amounts before it default to 0. It stays DBNull until
        ' the caller sets it.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        FacturasPart.Columns.Add(coTotal)

        ' DEVOLUCIONES defaults to 0 and sits at ordinal 20, after TOTAL.
        coDevoluciones = New DataColumn("DEVOLUCIONES")
        coDevoluciones.DataType = System.Type.GetType("System.Double")
        coDevoluciones.DefaultValue = 0
        FacturasPart.Columns.Add(coDevoluciones)

        FacturasPart.Columns.Add("OBSERVACIONES")

        ' Int32 with default 0 here. In PedidosPart and RemisionesPart the REFERENCIA column has
        ' no default and starts as DBNull.
        coRef = New DataColumn("REFERENCIA")
        coRef.DataType = System.Type.GetType("System.Int32")
        coRef.DefaultValue = 0
        FacturasPart.Columns.Add(coRef)

        ' APLICO_POLITICA and PRECIO_POLITICA at 23 and 24 end the fixed part of the layout.
        coAplicoPolitica = New DataColumn("APLICO_POLITICA")
        coAplicoPolitica.DataType = System.Type.GetType("System.Boolean")
        ' CInt(0) is converted to the column's Boolean type, so new rows start with
        ' APLICO_POLITICA False.
        coAplicoPolitica.DefaultValue = CInt(0)
        FacturasPart.Columns.Add(coAplicoPolitica)

        ' PRECIO_POLITICA defaults to 0, so a partida with no policy applied reads 0 there, not
        ' DBNull.
        coPrecioPolitica = New DataColumn("PRECIO_POLITICA")
        coPrecioPolitica.DataType = System.Type.GetType("System.Double")
        coPrecioPolitica.DefaultValue = 0
        FacturasPart.Columns.Add(coPrecioPolitica)

        ' The discount pair lands at 25 and 26 and pushes TXTLIBRE1 from 25 to 27.
        If VariosDescuentos = True Then
            coDesc2 = New DataColumn("DESCUENTO2")
            coDesc2.DataType = Type.GetType("System.Double")
            coDesc2.DefaultValue = 0
            FacturasPart.Columns.Add(coDesc2)

            coDesc3 = New DataColumn("DESCUENTO3")
            coDesc3.DataType = Type.GetType("System.Double")
            coDesc3.DefaultValue = 0
            FacturasPart.Columns.Add(coDesc3)
        End If

        Dim Vidrios As Boolean
        Dim coLibre1 As DataColumn
        Dim coLibre2 As DataColumn
        Dim coLibre3 As DataColumn

        ' Read afresh each time this method runs. The three NUMLIBRE columns exist only while
        ' VIDRIOS converts to True.
        Vidrios = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", False)

        If Vidrios = True Then

            ' The free text columns come first, then the three Double columns, so NUMLIBRE1 is
            ' three places after TXTLIBRE1.
            FacturasPart.Columns.Add("TXTLIBRE1")
            FacturasPart.Columns.Add("TXTLIBRE2")
            FacturasPart.Columns.Add("TXTLIBRE3")

            coLibre1 = New DataColumn("NUMLIBRE1") ' CONTROL DE SAGITAS
            coLibre1.DataType = System.Type.GetType("System.Double")
            coLibre1.DefaultValue = 0
            FacturasPart.Columns.Add(coLibre1)

            coLibre2 = New DataColumn("NUMLIBRE2") ' NUMERO DE SAGITAS UTILIZADAS
            coLibre2.DataType = System.Type.GetType("System.Double")
            coLibre2.DefaultValue = 0
            FacturasPart.Columns.Add(coLibre2)

            coLibre3 = New DataColumn("NUMLIBRE3") ' PRECIO DE LAS SAGITAS
            coLibre3.DataType = System.Type.GetType("System.Double")
            coLibre3.DefaultValue = 0
            FacturasPart.Columns.Add(coLibre3)

        End If

    End Function

    ''' <summary>
    ''' Invoice layout whose tail depends on two arguments and on the CFDI33 switch read at
    ''' construction.
    ''' </summary>
    Public Function CFDI(Optional ByVal VariosDescuentos As Boolean = False, Optional ByVal CamposLibresCFDI As Boolean = False) As DataTable

        Dim coStatus As DataColumn
        Dim coI9 As DataColumn
        Dim coI10 As DataColumn
        Dim coLibreNum1 As DataColumn
        Dim coTotal As DataColumn
        Dim coIVA As DataColumn
        Dim coIEPS As DataColumn
        Dim coDescuento As DataColumn
        Dim coPorcentDescuento As DataColumn
        Dim coFolio As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaV As DataColumn
        Dim coAnoAprob As DataColumn
        Dim coNumAprob As DataColumn
        Dim coRetIva As DataColumn
        Dim coRetIsr As DataColumn
        Dim coPretIva As DataColumn
        Dim coPretIsr As DataColumn
        Dim CoDesc2 As DataColumn
        Dim CoDesc3 As DataColumn
        Dim coBoolean1 As DataColumn
        Dim coBoolean2 As DataColumn
        Dim coLibreTxt1 As DataColumn
        Dim coLibreTxt2 As DataColumn
        Dim coLibreTxt3 As DataColumn
        Dim coLibreTxt4 As DataColumn
        Dim coLibreTxt5 As DataColumn
        Dim coLibreTxt6 As DataColumn
        Dim coLibreNum2 As DataColumn
        Dim coLibreNum3 As DataColumn
        Dim coLibreNum4 As DataColumn
        Dim coMoneda As DataColumn
        Dim coUUIDRel As DataColumn
        Dim coRemanente As DataColumn
        Dim coRegimenResidencia As DataColumn
        Dim coRegimenNoResidencia As DataColumn
        Dim coUsoCFDI As DataColumn
        Dim coRegimenCliente As DataColumn

        ' The base layout has 73 columns, from TipoComprobante at 0 to REMANENTE at 72.
        ' VariosDescuentos adds 2, CamposLibresCFDI 10, and CFDI33 13, for 98 at most.
        CFDI = New DataTable("CFDI")
        ' TipoComprobante and Serie are the only mixed-case names in this table. Name lookup in a
        ' DataTable finds them in any letter case as long as no second column differs only by
        ' case.
        CFDI.Columns.Add("TipoComprobante")
        CFDI.Columns.Add("Serie")

        ' FOLIO is Int32 with no default, at ordinal 2.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        CFDI.Columns.Add(coFolio)

        ' STATUS is Int32 while ST next to it is text. Both columns exist and are set separately.
        coStatus = New DataColumn("STATUS")
        coStatus.DataType = System.Type.GetType("System.Int32")
        CFDI.Columns.Add(coStatus)

        CFDI.Columns.Add("ST")
        ' FECHAHORA is stored as text, while FECHA further down is a typed DateTime. Both exist
        ' side by side.
        CFDI.Columns.Add("FECHAHORA")
        ' CERTIFICADO through SELLODIGITAL are text at ordinals 6 to 11. Long values are kept
        ' whole, because these String columns have no length limit set.
        CFDI.Columns.Add("CERTIFICADO")
        CFDI.Columns.Add("CONDICIONESPAGO")
        CFDI.Columns.Add("METODOPAGO")
        CFDI.Columns.Add("FORMAPAGO")
        CFDI.Columns.Add("CADENAORIGINAL")
        CFDI.Columns.Add("SELLODIGITAL")

        ' The discount and total amounts from PORCENTDESC at 12 to IEPS at 18 default to 0. TOTAL
        ' comes before IEPS in this order.
        coPorcentDescuento = New DataColumn("PORCENTDESC")
        coPorcentDescuento.DataType = System.Type.GetType("System.Double")
        coPorcentDescuento.DefaultValue = 0
        CFDI.Columns.Add(coPorcentDescuento)

        coI9 = New DataColumn("SUBTOTALAD")
        coI9.DataType = System.Type.GetType("System.Double")
        coI9.DefaultValue = 0
        CFDI.Columns.Add(coI9)

        coDescuento = New DataColumn("IMPORTEDESC")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        CFDI.Columns.Add(coDescuento)

        coI10 = New DataColumn("SUBTOTALDD")
        coI10.DataType = System.Type.GetType("System.Double")
        coI10.DefaultValue = 0
        CFDI.Columns.Add(coI10)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        coIVA.DefaultValue = 0
        CFDI.Columns.Add(coIVA)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        coTotal.DefaultValue = 0
        CFDI.Columns.Add(coTotal)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        coIEPS.DefaultValue = 0
        CFDI.Columns.Add(coIEPS)

        ' Twelve receiver columns from RECEPRFC at 19 to RECEPCODPOS at 30, all text.
        CFDI.Columns.Add("RECEPRFC")
        CFDI.Columns.Add("RECEPNOMBRE")
        CFDI.Columns.Add("RECEPCALLE")
        CFDI.Columns.Add("RECEPNUMEXT")
        CFDI.Columns.Add("RECEPNUMINT")
        CFDI.Columns.Add("RECEPCOLONIA")
        CFDI.Columns.Add("RECEPLOCALIDAD")
        CFDI.Columns.Add("RECEPREFERENCIA")
        CFDI.Columns.Add("RECEPMUNICIPIO")
        CFDI.Columns.Add("RECEPESTADO")
        CFDI.Columns.Add("RECEPPAIS")
        CFDI.Columns.Add("RECEPCODPOS")
        ' Ten EXPIDE columns at 31 to 40, all text. CFDI40 has none of them.
        CFDI.Columns.Add("EXPIDECALLE")
        CFDI.Columns.Add("EXPIDENUMEXT")
        CFDI.Columns.Add("EXPIDENUMINT")
        CFDI.Columns.Add("EXPIDECOLONIA")
        CFDI.Columns.Add("EXPIDELOCALIDAD")
        CFDI.Columns.Add("EXPIDEREFERENCIA")
        CFDI.Columns.Add("EXPIDEMUNICIPIO")
        CFDI.Columns.Add("EXPIDEESTADO")
        CFDI.Columns.Add("EXPIDEPAIS")
        CFDI.Columns.Add("EXPIDECODPOS")
        ' Twelve issuer columns, from EMISORRFC at 41 to EMISORCODPOS at 52.
        CFDI.Columns.Add("EMISORRFC")
        CFDI.Columns.Add("EMISORNOMBRE")
        CFDI.Columns.Add("EMISORCALLE")
        CFDI.Columns.Add("EMISORNUMEXT")
        CFDI.Columns.Add("EMISORNUMINT")
        CFDI.Columns.Add("EMISORCOLONIA")
        CFDI.Columns.Add("EMISORLOCALIDAD")
        CFDI.Columns.Add("EMISORREFERENCIA")
        CFDI.Columns.Add("EMISORMUNICIPIO")
        CFDI.Columns.Add("EMISORESTADO")
        CFDI.Columns.Add("EMISORPAIS")
        CFDI.Columns.Add("EMISORCODPOS")

        ' XML through SELLOSAT are text at 53 to 58. The column is spelt CETIFICADOSAT, and it
        ' must be read by that exact name.
        CFDI.Columns.Add("XML")
        CFDI.Columns.Add("UUID")
        CFDI.Columns.Add("FECHATIMBRADO")
        CFDI.Columns.Add("SELLOCFD")
        CFDI.Columns.Add("CETIFICADOSAT")
        CFDI.Columns.Add("SELLOSAT")

        ' The four retention amounts are at 59 to 62 and default to 0. They are present in every
        ' CFDI layout, unlike FacturasCabeza, where RETENCION controls them.
        coRetIVA = New DataColumn("RET_IVA")
        coRetIVA.DataType = System.Type.GetType("System.Double")
        coRetIVA.DefaultValue = 0
        CFDI.Columns.Add(coRetIVA)

        coRetISR = New DataColumn("RET_ISR")
        coRetISR.DataType = System.Type.GetType("System.Double")
        coRetISR.DefaultValue = 0
        CFDI.Columns.Add(coRetISR)

        coPretIVA = New DataColumn("PRET_IVA")
        coPretIVA.DataType = System.Type.GetType("System.Double")
        coPretIVA.DefaultValue = 0
        CFDI.Columns.Add(coPretIVA)

        coPretISR = New DataColumn("PRET_ISR")
        coPretISR.DataType = System.Type.GetType("System.Double")
        coPretISR.DefaultValue = 0
        CFDI.Columns.Add(coPretISR)

        ' ADUANANUMERO, ADUANAFECHA, ADUANANOMBRE and CTAPAGO are text at 63 to 66. ADUANAFECHA is
        ' not a DateTime.
        CFDI.Columns.Add("ADUANANUMERO")
        CFDI.Columns.Add("ADUANAFECHA")
        CFDI.Columns.Add("ADUANANOMBRE")
        CFDI.Columns.Add("CTAPAGO")

        ' FECHA and FECHA_VENC are DateTime with no default, at 67 and 68.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        CFDI.Columns.Add(coFecha)

        coFechaV = New DataColumn("FECHA_VENC")
        coFechaV.DataType = System.Type.GetType("System.DateTime")
        CFDI.Columns.Add(coFechaV)

        ' ANOAPROBACION, NUMAPROBACION and CLIENTE are text at 69 to 71.
        CFDI.Columns.Add("ANOAPROBACION")
        CFDI.Columns.Add("NUMAPROBACION")
        CFDI.Columns.Add("CLIENTE")

        ' REMANENTE defaults to 0 and ends the base layout at ordinal 72.
        coRemanente = New DataColumn("REMANENTE")
        coRemanente.DataType = System.Type.GetType("System.Double")
        coRemanente.DefaultValue = 0
        CFDI.Columns.Add(coRemanente)

        ' DESCUENTO2 and DESCUENTO3 land at 73 and 74, shifting everything after them by two.
        If VariosDescuentos = True Then
            CoDesc2 = New DataColumn("DESCUENTO2")
            CoDesc2.DataType = System.Type.GetType("System.Double")
            CoDesc2.DefaultValue = 0
            CFDI.Columns.Add(CoDesc2)

            CoDesc3 = New DataColumn("DESCUENTO3")
            CoDesc3.DataType = System.Type.GetType("System.Double")
            CoDesc3.DefaultValue = 0
            CFDI.Columns.Add(CoDesc3)
        End If

        ' CamposLibresCFDI is a call argument and is independent of the LIBRES field. LIBRETXT1
        ' and LIBRENUM1 are not in this block; they come with the CFDI33 columns.
        If CamposLibresCFDI = True Then
            ' LIBRETXT2 starts at 73, or at 75 after the discount pair. The ten free columns end
            ' with BOOLEANO1 and BOOLEANO2, which default to False.
            CFDI.Columns.Add("LIBRETXT2")
            CFDI.Columns.Add("LIBRETXT3")
            CFDI.Columns.Add("LIBRETXT4")
            CFDI.Columns.Add("LIBRETXT5")
            CFDI.Columns.Add("LIBRETXT6")

            coLibreNum2 = New DataColumn("LIBRENUM2")
            coLibreNum2.DataType = System.Type.GetType("System.Double")
            coLibreNum2.DefaultValue = 0
            CFDI.Columns.Add(coLibreNum2)

            coLibreNum3 = New DataColumn("LIBRENUM3")
            coLibreNum3.DataType = System.Type.GetType("System.Double")
            coLibreNum3.DefaultValue = 0
            CFDI.Columns.Add(coLibreNum3)

            coLibreNum4 = New DataColumn("LIBRENUM4")
            coLibreNum4.DataType = System.Type.GetType("System.Double")
            coLibreNum4.DefaultValue = 0
            CFDI.Columns.Add(coLibreNum4)

            coBoolean1 = New DataColumn("BOOLEANO1")
            coBoolean1.DataType = System.Type.GetType("System.Boolean")
            coBoolean1.DefaultValue = False
            CFDI.Columns.Add(coBoolean1)

            coBoolean2 = New DataColumn("BOOLEANO2")
            coBoolean2.DataType = System.Type.GetType("System.Boolean")
            coBoolean2.DefaultValue = False
            CFDI.Columns.Add(coBoolean2)
        End If

        ' The LIBRETXT1, USOCFDI … REGIMENCLIENTE block depends on the CFDI33 switch read at
        ' construction. CFDI40 adds the same block unconditionally.
        If CFDI33 Then
            ' LIBRETXT1 is at 73 with no flags on and at 85 with both flags. The thirteen columns
            ' of this block run to REGIMENCLIENTE.
            CFDI.Columns.Add("LIBRETXT1")

            coLibreNum1 = New DataColumn("LIBRENUM1")
            coLibreNum1.DataType = System.Type.GetType("System.Double")
            coLibreNum1.DefaultValue = 0
            CFDI.Columns.Add(coLibreNum1)

            CFDI.Columns.Add("USOCFDI")
            CFDI.Columns.Add("DESCRIPCIONUSOCFDI")
            CFDI.Columns.Add("REGIMEN")
            CFDI.Columns.Add("DESCRIPCIONREGIMEN")
            CFDI.Columns.Add("RFCPROVCERTIF")
            CFDI.Columns.Add("EXPEDIDOEN") ' LUGAR DE EXPEDICION DE LUGAREXPEDICION
            ' REFERENCIA and OBSERVACIONES appear only through this block. With CFDI33 off,
            ' reading them by name throws ArgumentException.
            CFDI.Columns.Add("REFERENCIA")
            CFDI.Columns.Add("OBSERVACIONES")
            CFDI.Columns.Add("MONEDA")
            CFDI.Columns.Add("UUIDRELACIONADO")
            CFDI.Columns.Add("REGIMENCLIENTE")

        End If

    End Function

    ''' <summary>
    ''' Same layout as CFDI, except the CFDI33 block is always present.
    ''' </summary>
    Public Function CFDI40(Optional ByVal VariosDescuentos As Boolean = False, Optional ByVal CamposLibresCFDI As Boolean = False) As DataTable

        Dim coStatus As DataColumn
        Dim coI9 As DataColumn
        Dim coI10 As DataColumn
        Dim coLibreNum1 As DataColumn
        Dim coTotal As DataColumn
        Dim coIVA As DataColumn
        Dim coIEPS As DataColumn
        Dim coDescuento As DataColumn
        Dim coPorcentDescuento As DataColumn
        Dim coFolio As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaV As DataColumn
        Dim coAnoAprob As DataColumn
        Dim coNumAprob As DataColumn
        Dim coRetIva As DataColumn
        Dim coRetIsr As DataColumn
        Dim coPretIva As DataColumn
        Dim coPretIsr As DataColumn
        Dim CoDesc2 As DataColumn
        Dim CoDesc3 As DataColumn
        Dim coBoolean1 As DataColumn
        Dim coBoolean2 As DataColumn
        Dim coLibreTxt1 As DataColumn
        Dim coLibreTxt2 As DataColumn
        Dim coLibreTxt3 As DataColumn
        Dim coLibreTxt4 As DataColumn
        Dim coLibreTxt5 As DataColumn
        Dim coLibreTxt6 As DataColumn
        Dim coLibreNum2 As DataColumn
        Dim coLibreNum3 As DataColumn
        Dim coLibreNum4 As DataColumn
        Dim coMoneda As DataColumn
        Dim coUUIDRel As DataColumn
        Dim coRemanente As DataColumn
        Dim coRegimenResidencia As DataColumn
        Dim coRegimenNoResidencia As DataColumn
        Dim coUsoCFDI As DataColumn
        Dim coRegimenCliente As DataColumn

        ' Named CFDI, like the tables from CFDI and CFDIPart. Only one table with that name fits
        ' in a DataSet.
        CFDI40 = New DataTable("CFDI")
        ' The base layout has 63 columns, from TipoComprobante at 0 to REMANENTE at 62, and the
        ' thirteen-column block is always added. That makes 76 columns with no flags and 88 with
        ' both.
        CFDI40.Columns.Add("TipoComprobante")
        CFDI40.Columns.Add("Serie")

        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        CFDI40.Columns.Add(coFolio)

        ' STATUS is Int32 and ST is text, as in CFDI.
        coStatus = New DataColumn("STATUS")
        coStatus.DataType = System.Type.GetType("System.Int32")
        CFDI40.Columns.Add(coStatus)

        CFDI40.Columns.Add("ST")
        CFDI40.Columns.Add("FECHAHORA")
        CFDI40.Columns.Add("CERTIFICADO")
        CFDI40.Columns.Add("CONDICIONESPAGO")
        CFDI40.Columns.Add("METODOPAGO")
        CFDI40.Columns.Add("FORMAPAGO")
        CFDI40.Columns.Add("CADENAORIGINAL")
        CFDI40.Columns.Add("SELLODIGITAL")

        ' The amounts from PORCENTDESC to IEPS default to 0, in the same order as in CFDI, with
        ' TOTAL before IEPS.
        coPorcentDescuento = New DataColumn("PORCENTDESC")
        coPorcentDescuento.DataType = System.Type.GetType("System.Double")
        coPorcentDescuento.DefaultValue = 0
        CFDI40.Columns.Add(coPorcentDescuento)

        coI9 = New DataColumn("SUBTOTALAD")
        coI9.DataType = System.Type.GetType("System.Double")
        coI9.DefaultValue = 0
        CFDI40.Columns.Add(coI9)

        coDescuento = New DataColumn("IMPORTEDESC")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        CFDI40.Columns.Add(coDescuento)

        coI10 = New DataColumn("SUBTOTALDD")
        coI10.DataType = System.Type.GetType("System.Double")
        coI10.DefaultValue = 0
        CFDI40.Columns.Add(coI10)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        coIVA.DefaultValue = 0
        CFDI40.Columns.Add(coIVA)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        coTotal.DefaultValue = 0
        CFDI40.Columns.Add(coTotal)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        coIEPS.DefaultValue = 0
        CFDI40.Columns.Add(coIEPS)

        ' The receiver columns hold the same positions as in CFDI, 19 to 30.
        CFDI40.Columns.Add("RECEPRFC")
        CFDI40.Columns.Add("RECEPNOMBRE")
        CFDI40.Columns.Add("RECEPCALLE")
        CFDI40.Columns.Add("RECEPNUMEXT")
        CFDI40.Columns.Add("RECEPNUMINT")
        CFDI40.Columns.Add("RECEPCOLONIA")
        CFDI40.Columns.Add("RECEPLOCALIDAD")
        CFDI40.Columns.Add("RECEPREFERENCIA")
        CFDI40.Columns.Add("RECEPMUNICIPIO")
        CFDI40.Columns.Add("RECEPESTADO")
        CFDI40.Columns.Add("RECEPPAIS")
        CFDI40.Columns.Add("RECEPCODPOS")
        ' Unlike CFDI, no EXPIDE columns sit between RECEPCODPOS and EMISORRFC. EMISORRFC is at 31
        ' here rather than 41, and every later ordinal is ten lower than in CFDI.
        CFDI40.Columns.Add("EMISORRFC")
        CFDI40.Columns.Add("EMISORNOMBRE")
        CFDI40.Columns.Add("EMISORCALLE")
        CFDI40.Columns.Add("EMISORNUMEXT")
        CFDI40.Columns.Add("EMISORNUMINT")
        CFDI40.Columns.Add("EMISORCOLONIA")
        CFDI40.Columns.Add("EMISORLOCALIDAD")
        CFDI40.Columns.Add("EMISORREFERENCIA")
        CFDI40.Columns.Add("EMISORMUNICIPIO")
        CFDI40.Columns.Add("EMISORESTADO")
        CFDI40.Columns.Add("EMISORPAIS")
        CFDI40.Columns.Add("EMISORCODPOS")

        ' XML through SELLOSAT sit at 43 to 48, keeping the CETIFICADOSAT spelling.
        CFDI40.Columns.Add("XML")
        CFDI40.Columns.Add("UUID")
        CFDI40.Columns.Add("FECHATIMBRADO")
        CFDI40.Columns.Add("SELLOCFD")
        CFDI40.Columns.Add("CETIFICADOSAT")
        CFDI40.Columns.Add("SELLOSAT")

        ' The four retention amounts sit at 49 to 52 and default to 0.
        coRetIVA = New DataColumn("RET_IVA")
        coRetIVA.DataType = System.Type.GetType("System.Double")
        coRetIVA.DefaultValue = 0
        CFDI40.Columns.Add(coRetIVA)

        coRetISR = New DataColumn("RET_ISR")
        coRetISR.DataType = System.Type.GetType("System.Double")
        coRetISR.DefaultValue = 0
        CFDI40.Columns.Add(coRetISR)

        coPretIVA = New DataColumn("PRET_IVA")
        coPretIVA.DataType = System.Type.GetType("System.Double")
        coPretIVA.DefaultValue = 0
        CFDI40.Columns.Add(coPretIVA)

        coPretISR = New DataColumn("PRET_ISR")
        coPretISR.DataType = System.Type.GetType("System.Double")
        coPretISR.DefaultValue = 0
        CFDI40.Columns.Add(coPretISR)

        CFDI40.Columns.Add("ADUANANUMERO")
        CFDI40.Columns.Add("ADUANAFECHA")
        CFDI40.Columns.Add("ADUANANOMBRE")
        CFDI40.Columns.Add("CTAPAGO")

        ' FECHA and FECHA_VENC are DateTime with no default, at 57 and 58.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        CFDI40.Columns.Add(coFecha)

        coFechaV = New DataColumn("FECHA_VENC")
        coFechaV.DataType = System.Type.GetType("System.DateTime")
        CFDI40.Columns.Add(coFechaV)

        CFDI40.Columns.Add("ANOAPROBACION")
        CFDI40.Columns.Add("NUMAPROBACION")
        CFDI40.Columns.Add("CLIENTE")

        ' REMANENTE ends the base part at ordinal 62, with default 0.
        coRemanente = New DataColumn("REMANENTE")
        coRemanente.DataType = System.Type.GetType("System.Double")
        coRemanente.DefaultValue = 0
        CFDI40.Columns.Add(coRemanente)

        ' The discount pair lands at 63 and 64 when requested.
        If VariosDescuentos = True Then
            CoDesc2 = New DataColumn("DESCUENTO2")
            CoDesc2.DataType = System.Type.GetType("System.Double")
            CoDesc2.DefaultValue = 0
            CFDI40.Columns.Add(CoDesc2)

            CoDesc3 = New DataColumn("DESCUENTO3")
            CoDesc3.DataType = System.Type.GetType("System.Double")
            CoDesc3.DefaultValue = 0
            CFDI40.Columns.Add(CoDesc3)
        End If

        ' Independent of the CFDI33 and LIBRES switches. LIBRETXT1 and LIBRENUM1 are added after
        ' this block in every case.
        If CamposLibresCFDI = True Then
            ' LIBRETXT2 starts at 63, or at 65 after the discount pair.
            CFDI40.Columns.Add("LIBRETXT2")
            CFDI40.Columns.Add("LIBRETXT3")
            CFDI40.Columns.Add("LIBRETXT4")
            CFDI40.Columns.Add("LIBRETXT5")
            CFDI40.Columns.Add("LIBRETXT6")

            coLibreNum2 = New DataColumn("LIBRENUM2")
            coLibreNum2.DataType = System.Type.GetType("System.Double")
            coLibreNum2.DefaultValue = 0
            CFDI40.Columns.Add(coLibreNum2)

            coLibreNum3 = New DataColumn("LIBRENUM3")
            coLibreNum3.DataType = System.Type.GetType("System.Double")
            coLibreNum3.DefaultValue = 0
            CFDI40.Columns.Add(coLibreNum3)

            coLibreNum4 = New DataColumn("LIBRENUM4")
            coLibreNum4.DataType = System.Type.GetType("System.Double")
            coLibreNum4.DefaultValue = 0
            CFDI40.Columns.Add(coLibreNum4)

            coBoolean1 = New DataColumn("BOOLEANO1")
            coBoolean1.DataType = System.Type.GetType("System.Boolean")
            coBoolean1.DefaultValue = False
            CFDI40.Columns.Add(coBoolean1)

            coBoolean2 = New DataColumn("BOOLEANO2")
            coBoolean2.DataType = System.Type.GetType("System.Boolean")
            coBoolean2.DefaultValue = False
            CFDI40.Columns.Add(coBoolean2)
        End If

        ' Unlike CFDI, this layout always carries this block, whatever CFDI33 holds. That puts the
        ' two layouts at different widths when CFDI33 is off.
        CFDI40.Columns.Add("LIBRETXT1")

        ' LIBRENUM1 defaults to 0 and directly follows LIBRETXT1. LIBRETXT1 is at 63 with no flags
        ' and at 75 with both.
        coLibreNum1 = New DataColumn("LIBRENUM1")
        coLibreNum1.DataType = System.Type.GetType("System.Double")
        coLibreNum1.DefaultValue = 0
        CFDI40.Columns.Add(coLibreNum1)

        ' USOCFDI through REGIMENCLIENTE are text and always end this layout. REGIMENCLIENTE is
        ' the last column.
        CFDI40.Columns.Add("USOCFDI")
        CFDI40.Columns.Add("DESCRIPCIONUSOCFDI")
        CFDI40.Columns.Add("REGIMEN")
        CFDI40.Columns.Add("DESCRIPCIONREGIMEN")
        CFDI40.Columns.Add("RFCPROVCERTIF")
        CFDI40.Columns.Add("EXPEDIDOEN") ' LUGAR DE EXPEDICION DE LUGAREXPEDICION
        CFDI40.Columns.Add("REFERENCIA")
        CFDI40.Columns.Add("OBSERVACIONES")
        CFDI40.Columns.Add("MONEDA")
        CFDI40.Columns.Add("UUIDRELACIONADO")
        CFDI40.Columns.Add("REGIMENCLIENTE")

    End Function

    ''' <summary>
    ''' CFDI partidas layout. Only the columns up to IMPORTECD are unconditional.
    ''' </summary>
    Public Function CFDIPart() As DataTable

        Dim coFolio As DataColumn
        Dim coCantidad As DataColumn
        Dim coTipoDoc As DataColumn
        Dim coIVA As DataColumn
        Dim coIeps As DataColumn
        Dim coDescuento As DataColumn
        Dim coPrecioUniSD As DataColumn
        Dim coImporteSD As DataColumn
        Dim coPrecioUniCD As DataColumn
        Dim coImporteCD As DataColumn
        Dim coPorcIva As DataColumn
        Dim coPorcIeps As DataColumn
        Dim coImporteIva As DataColumn
        Dim coImporteIeps As DataColumn
        Dim coDescuentoP As DataColumn
        Dim coNumLibre1 As DataColumn
        Dim coNumLibre2 As DataColumn
        Dim coNumLibre3 As DataColumn


        ' The partidas table also carries the name CFDI, so it cannot share a DataSet with a
        ' header table from CFDI or CFDI40. Rows link to a header only through the Int32 IDCFDI
        ' value.
        CFDIPart = New DataTable("CFDI")

        ' IDCFDI is Int32 with no default, so a partida never linked to a header holds DBNull.
        coFolio = New DataColumn("IDCFDI")
        coFolio.DataType = Type.GetType("System.Int32")
        CFDIPart.Columns.Add(coFolio)

        ' CANTIDAD defaults to 0. UNIDAD and CODIGO after it are text at 2 and 3.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        CFDIPart.Columns.Add(coCantidad)

        CFDIPart.Columns.Add("UNIDAD")
        CFDIPart.Columns.Add("CODIGO")

        ' The column is named IMPUESTO, at ordinal 4, and defaults to 0. A single value is held
        ' per partida.
        coIVA = New DataColumn("IMPUESTO")
        coIVA.DataType = Type.GetType("System.Double")
        coIVA.DefaultValue = 0
        CFDIPart.Columns.Add(coIVA)

        ' DESCRIPCION is text at ordinal 5, between the tax amount and the unit prices.
        CFDIPart.Columns.Add("DESCRIPCION")

        ' The SD columns at 6 and 7 and the CD columns at 8 and 9 all default to 0. Nothing here
        ' derives the CD values from the SD values.
        coPrecioUniSD = New DataColumn("PRECIOUNISD")
        coPrecioUniSD.DataType = Type.GetType("System.Double")
        coPrecioUniSD.DefaultValue = 0
        CFDIPart.Columns.Add(coPrecioUniSD)

        coImporteSD = New DataColumn("IMPORTESD")
        coImporteSD.DataType = Type.GetType("System.Double")
        coImporteSD.DefaultValue = 0
        CFDIPart.Columns.Add(coImporteSD)

        coPrecioUniCD = New DataColumn("PRECIOUNICD")
        coPrecioUniCD.DataType = Type.GetType("System.Double")
        coPrecioUniCD.DefaultValue = 0
        CFDIPart.Columns.Add(coPrecioUniCD)

        coImporteCD = New DataColumn("IMPORTECD")
        coImporteCD.DataType = Type.GetType("System.Double")
        coImporteCD.DefaultValue = 0
        CFDIPart.Columns.Add(coImporteCD)

        ' All of these columns, including the three NUMLIBRE columns, depend only on CFDI33.
        ' VIDRIOS plays no part here, unlike in the other partidas tables.
        If CFDI33 Then
            ' With CFDI33 on, the table grows from 10 to 23 columns, beginning with CLAVEPRODSERV
            ' at 10 and CLAVEUNIDAD at 11.
            CFDIPart.Columns.Add("CLAVEPRODSERV")
            CFDIPart.Columns.Add("CLAVEUNIDAD")

            ' PORC_IVA, PORC_IEPS, IMPORTEIVA and IMPORTEIEPS at 12 to 15 all default to 0. They
            ' are independent of IMPUESTO.
            coPorcIva = New DataColumn("PORC_IVA")
            coPorcIva.DataType = Type.GetType("System.Double")
            coPorcIva.DefaultValue = 0
            CFDIPart.Columns.Add(coPorcIva)

            coPorcIeps = New DataColumn("PORC_IEPS")
            coPorcIeps.DataType = Type.GetType("System.Double")
            coPorcIeps.DefaultValue = 0
            CFDIPart.Columns.Add(coPorcIeps)

            coImporteIva = New DataColumn("IMPORTEIVA")
            coImporteIva.DataType = Type.GetType("System.Double")
            coImporteIva.DefaultValue = 0
            CFDIPart.Columns.Add(coImporteIva)

            coImporteIeps = New DataColumn("IMPORTEIEPS")
            coImporteIeps.DataType = Type.GetType("System.Double")
            coImporteIeps.DefaultValue = 0
            CFDIPart.Columns.Add(coImporteIeps)

            ' DESCUENTO_PORC at 16 defaults to 0. There is no separate discount amount column in
            ' this table.
            coDescuentoP = New DataColumn("DESCUENTO_PORC")
            coDescuentoP.DataType = Type.GetType("System.Double")
            coDescuentoP.DefaultValue = 0
            CFDIPart.Columns.Add(coDescuentoP)

            ' TXTLIBRE1 to TXTLIBRE3 are text at 17 to 19, and NUMLIBRE1 to NUMLIBRE3 are at 20 to
            ' 22.
            CFDIPart.Columns.Add("TXTLIBRE1")
            CFDIPart.Columns.Add("TXTLIBRE2")
            CFDIPart.Columns.Add("TXTLIBRE3")

            coNumLibre1 = New DataColumn("NUMLIBRE1") ' STOCK ACTUAL
            coNumLibre1.DataType = System.Type.GetType("System.Double")
            coNumLibre1.DefaultValue = 0
            CFDIPart.Columns.Add(coNumLibre1)

            coNumLibre2 = New DataColumn("NUMLIBRE2") ' CANTIDAD UTILIZADA
            coNumLibre2.DataType = System.Type.GetType("System.Double")
            coNumLibre2.DefaultValue = 0
            CFDIPart.Columns.Add(coNumLibre2)

            coNumLibre3 = New DataColumn("NUMLIBRE3") ' CANTIDAD SOBRANTE (CORTE)
            coNumLibre3.DataType = System.Type.GetType("System.Double")
            coNumLibre3.DefaultValue = 0
            CFDIPart.Columns.Add(coNumLibre3)
        End If

    End Function

    ''' <summary>
    ''' Quote header. TXTLIBRE1 to TXTLIBRE3 are always present here, with no switch.
    ''' </summary>
    Public Function CotizacionesCabeza() As DataTable

        Dim coDescMonto As DataColumn
        Dim coDescPorc As DataColumn
        Dim coFecha As DataColumn
        Dim coSalAnt As DataColumn
        Dim coSalDesp As DataColumn
        Dim coIEPS As DataColumn
        Dim coIVA As DataColumn
        Dim coFolio As DataColumn
        Dim coTotal As DataColumn
        Dim coListaPre As DataColumn

        ' Twenty columns, from TD at 0 to TXTLIBRE3 at 19. No argument or setting changes them.
        CotizacionesCabeza = New DataTable("COTIZACIONES_CAB")

        CotizacionesCabeza.Columns.Add("TD")
        CotizacionesCabeza.Columns.Add("DOCUMENTO")
        CotizacionesCabeza.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 3.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        CotizacionesCabeza.Columns.Add(coFolio)

        CotizacionesCabeza.Columns.Add("TIPO")
        CotizacionesCabeza.Columns.Add("CLIENTE")
        CotizacionesCabeza.Columns.Add("REFERENCIA")

        ' FECHA is the only date column, with no default. There is no FECHAV in this header.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        CotizacionesCabeza.Columns.Add(coFecha)

        CotizacionesCabeza.Columns.Add("USUARIO")
        CotizacionesCabeza.Columns.Add("STATUS")

        ' The amount columns from SUBTOTAL_ANTES_DESC to TOTAL sit at 10 to 15 and start as
        ' DBNull.
        coSalAnt = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coSalAnt.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coSalAnt)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coDescPorc)

        coDescMonto = New DataColumn("DESCUENTO_MONTO")
        coDescMonto.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coDescMonto)

        coSalDesp = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coSalDesp)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coIEPS)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        CotizacionesCabeza.Columns.Add(coTotal)

        CotizacionesCabeza.Columns.Add("OBSERVACIONES")

        ' LISTA_PRECIOS is Int32 with no default, at 17, after OBSERVACIONES.
        coListaPre = New DataColumn("LISTA_PRECIOS")
        coListaPre.DataType = System.Type.GetType("System.Int32")
        CotizacionesCabeza.Columns.Add(coListaPre)

        CotizacionesCabeza.Columns.Add("TXTLIBRE1")
        CotizacionesCabeza.Columns.Add("TXTLIBRE2")
        CotizacionesCabeza.Columns.Add("TXTLIBRE3")

    End Function

    ''' <summary>
    ''' Quote partidas. TIPO_PROCTO is the last column here.
    ''' </summary>
    Public Function CotizacionesPart() As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCostoLst As DataColumn
        Dim coPLDesIva As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn


        ' Nineteen columns, from IDDOCTO at 0 to TIPO_PROCTO at 18. There is no DEVOLUCIONES or
        ' REFERENCIA column.
        CotizacionesPart = New DataTable("CotizacionesPart")

        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        CotizacionesPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        CotizacionesPart.Columns.Add(coF2)

        CotizacionesPart.Columns.Add("CODIGO")
        CotizacionesPart.Columns.Add("UMEDIDA")

        ' PRECIO_LISTA, PRECIO_SIVA, COSTO and CANTIDAD default to 0, at ordinals 4 to 7.
        coCostoLst = New DataColumn("PRECIO_LISTA")
        coCostoLst.DataType = System.Type.GetType("System.Double")
        coCostoLst.DefaultValue = 0
        CotizacionesPart.Columns.Add(coCostoLst)

        coPLDesIva = New DataColumn("PRECIO_SIVA")
        coPLDesIva.DataType = System.Type.GetType("System.Double")
        coPLDesIva.DefaultValue = 0
        CotizacionesPart.Columns.Add(coPLDesIva)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        CotizacionesPart.Columns.Add(coCosto)

        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        CotizacionesPart.Columns.Add(coCantidad)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        CotizacionesPart.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        CotizacionesPart.Columns.Add(coDescuentoPorc)

        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        CotizacionesPart.Columns.Add(coDescuento)

        ' PRECIO_CON_DESC at 11 defaults to 0 and is separate from PRECIO_LISTA.
        coPrecio = New DataColumn("PRECIO_CON_DESC")
        coPrecio.DataType = System.Type.GetType("System.Double")
        coPrecio.DefaultValue = 0
        CotizacionesPart.Columns.Add(coPrecio)

        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        CotizacionesPart.Columns.Add(coDescuentoMonto)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        CotizacionesPart.Columns.Add(coSubtotalDespuesDescuento)

        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        CotizacionesPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        CotizacionesPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        CotizacionesPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        CotizacionesPart.Columns.Add(coIeps)

        ' TOTAL has no default, unlike the amounts before it.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        CotizacionesPart.Columns.Add(coTotal)

        CotizacionesPart.Columns.Add("OBSERVACIONES")
        CotizacionesPart.Columns.Add("TIPO_PROCTO")

    End Function


    ''' <summary>
    ''' Order header. None of the typed columns has a default.
    ''' </summary>
    Public Function PedidosCabeza() As DataTable

        Dim coDescMonto As DataColumn
        Dim coDescPorc As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaV As DataColumn
        Dim coTotal As DataColumn
        Dim coSalDesp As DataColumn
        Dim coIEPS As DataColumn
        Dim coIVA As DataColumn
        Dim coFolio As DataColumn
        Dim coListaPre As DataColumn

        ' Nineteen columns, from TD at 0 to OBSERVACIONES at 18. FORMA_PAGO and LISTA_PRECIOS come
        ' before OBSERVACIONES here.
        PedidosCabeza = New DataTable("PEDIDOS_CAB")

        PedidosCabeza.Columns.Add("TD")
        PedidosCabeza.Columns.Add("DOCUMENTO")
        PedidosCabeza.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 3.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        PedidosCabeza.Columns.Add(coFolio)

        PedidosCabeza.Columns.Add("TIPO")
        PedidosCabeza.Columns.Add("CLIENTE")
        PedidosCabeza.Columns.Add("REFERENCIA")

        ' FECHA and FECHAV are both DateTime with no default, at 7 and 8.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        PedidosCabeza.Columns.Add(coFecha)

        coFechaV = New DataColumn("FECHAV")
        coFechaV.DataType = System.Type.GetType("System.DateTime")
        PedidosCabeza.Columns.Add(coFechaV)

        PedidosCabeza.Columns.Add("USUARIO")
        PedidosCabeza.Columns.Add("STATUS")

        ' This variable is reused later for TOTAL. Each use creates a new column, so
        ' SUBTOTAL_ANTES_DESC at 11 and TOTAL at 16 are separate.
        coTotal = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coTotal.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coTotal)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coDescPorc)

        coDescMonto = New DataColumn("DESCUENTO_MONTO")
        coDescMonto.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coDescMonto)

        coSalDesp = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coSalDesp)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coIEPS)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        PedidosCabeza.Columns.Add(coTotal)

        ' FORMA_PAGO is text at 17. There is no VENDEDOR column in this header.
        PedidosCabeza.Columns.Add("FORMA_PAGO")

        ' LISTA_PRECIOS is Int32 with no default, at ordinal 17... placed just before
        ' OBSERVACIONES.
        coListaPre = New DataColumn("LISTA_PRECIOS")
        coListaPre.DataType = System.Type.GetType("System.Int32")
        PedidosCabeza.Columns.Add(coListaPre)

        PedidosCabeza.Columns.Add("OBSERVACIONES")

    End Function

    ''' <summary>
    ''' Order partidas. REFERENCIA is Int32 with no default, followed by TIPO_PROCTO.
    ''' </summary>
    Public Function PedidosPart() As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCostoLst As DataColumn
        Dim coPLDesIva As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn
        Dim coReferencia As DataColumn


        ' Twenty columns, from IDDOCTO at 0 to TIPO_PROCTO at 19, with the upper-case table name
        ' PEDIDOSPART.
        PedidosPart = New DataTable("PEDIDOSPART")

        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        PedidosPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        PedidosPart.Columns.Add(coF2)

        PedidosPart.Columns.Add("CODIGO")
        PedidosPart.Columns.Add("UMEDIDA")

        ' The amounts from PRECIO_LISTA to IEPS default to 0, in the same order as
        ' CotizacionesPart.
        coCostoLst = New DataColumn("PRECIO_LISTA")
        coCostoLst.DataType = System.Type.GetType("System.Double")
        coCostoLst.DefaultValue = 0
        PedidosPart.Columns.Add(coCostoLst)

        coPLDesIva = New DataColumn("PRECIO_SIVA")
        coPLDesIva.DataType = System.Type.GetType("System.Double")
        coPLDesIva.DefaultValue = 0
        PedidosPart.Columns.Add(coPLDesIva)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        PedidosPart.Columns.Add(coCosto)

        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        PedidosPart.Columns.Add(coCantidad)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        PedidosPart.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        PedidosPart.Columns.Add(coDescuentoPorc)

        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        PedidosPart.Columns.Add(coDescuento)

        coPrecio = New DataColumn("PRECIO_CON_DESC")
        coPrecio.DataType = System.Type.GetType("System.Double")
        coPrecio.DefaultValue = 0
        PedidosPart.Columns.Add(coPrecio)

        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        PedidosPart.Columns.Add(coDescuentoMonto)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        PedidosPart.Columns.Add(coSubtotalDespuesDescuento)

        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        PedidosPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        PedidosPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        PedidosPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        PedidosPart.Columns.Add(coIeps)

        ' TOTAL has no default and stays DBNull until it is set.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        PedidosPart.Columns.Add(coTotal)

        PedidosPart.Columns.Add("OBSERVACIONES")

        ' REFERENCIA is Int32, so a non-numeric reference such as "F-12" cannot be stored in it.
        coReferencia = New DataColumn("REFERENCIA")
        coReferencia.DataType = System.Type.GetType("System.Int32")
        PedidosPart.Columns.Add(coReferencia)

        ' TIPO_PROCTO is text and is the last column, at ordinal 19.
        PedidosPart.Columns.Add("TIPO_PROCTO")

    End Function


    ''' <summary>
    ''' Delivery note header. CARGOS, ABONOS, SALDO and SALDADO have defaults; the other amounts
    ''' start as DBNull.
    ''' </summary>
    Public Function RemisionesCabeza() As DataTable

        Dim coCpa As DataColumn
        Dim coDescMonto As DataColumn
        Dim coDescPorc As DataColumn
        Dim coFecha As DataColumn
        Dim coFechaV As DataColumn
        Dim coSalAnt As DataColumn
        Dim coSalDesp As DataColumn
        Dim coIEPS As DataColumn
        Dim coIVA As DataColumn
        Dim coFolio As DataColumn
        Dim coAbonos As DataColumn
        Dim coSaldo As DataColumn
        Dim coSaldado As DataColumn
        Dim coListaPre As DataColumn

        ' Thirty columns, from TD at 0 to TXTLIBRE3 at 29. No argument or setting changes them.
        RemisionesCabeza = New DataTable("REMISIONESCAB")

        RemisionesCabeza.Columns.Add("TD")
        RemisionesCabeza.Columns.Add("DOCUMENTO")
        RemisionesCabeza.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 3.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        RemisionesCabeza.Columns.Add(coFolio)

        RemisionesCabeza.Columns.Add("TIPO")
        RemisionesCabeza.Columns.Add("CLIENTE")
        RemisionesCabeza.Columns.Add("REFERENCIA")

        ' AFECTA_CXC is at ordinal 7 and defaults to False, as in the invoice header.
        coCpa = New DataColumn("AFECTA_CXC")
        coCpa.DataType = System.Type.GetType("System.Boolean")
        coCpa.DefaultValue = False
        RemisionesCabeza.Columns.Add(coCpa)

        ' FECHA and FECHAV are DateTime with no default, at 8 and 9.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        RemisionesCabeza.Columns.Add(coFecha)

        coFechaV = New DataColumn("FECHAV")
        coFechaV.DataType = System.Type.GetType("System.DateTime")
        RemisionesCabeza.Columns.Add(coFechaV)

        RemisionesCabeza.Columns.Add("USUARIO")
        RemisionesCabeza.Columns.Add("STATUS")

        ' The amounts from SUBTOTAL_ANTES_DESC to IEPS sit at 12 to 17, with no default.
        coSalAnt = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coSalAnt.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coSalAnt)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coDescPorc)

        coDescMonto = New DataColumn("DESCUENTO_MONTO")
        coDescMonto.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coDescMonto)

        coSalDesp = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coSalDesp)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coIEPS)

        ' coSalDesp is pointed at a new column, so TOTAL is separate from SUBTOTAL_DESP_DESC.
        coSalDesp = New DataColumn("TOTAL")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        RemisionesCabeza.Columns.Add(coSalDesp)

        ' The same variable is used for CARGOS and ABONOS, each time a new column. Both default to
        ' 0.
        coAbonos = New DataColumn("CARGOS")
        coAbonos.DataType = System.Type.GetType("System.Double")
        coAbonos.DefaultValue = 0
        RemisionesCabeza.Columns.Add(coAbonos)

        coAbonos = New DataColumn("ABONOS")
        coAbonos.DataType = System.Type.GetType("System.Double")
        coAbonos.DefaultValue = 0
        RemisionesCabeza.Columns.Add(coAbonos)

        ' SALDO defaults to 0 and is not computed from CARGOS and ABONOS here.
        coSaldo = New DataColumn("SALDO")
        coSaldo.DataType = System.Type.GetType("System.Double")
        coSaldo.DefaultValue = 0
        RemisionesCabeza.Columns.Add(coSaldo)

        coSaldado = New DataColumn("SALDADO")
        coSaldado.DataType = System.Type.GetType("System.Boolean")
        coSaldado.DefaultValue = False
        RemisionesCabeza.Columns.Add(coSaldado)

        ' OBSERVACIONES, FORMA_PAGO and VENDEDOR are text at 23 to 25, the same positions as in
        ' the invoice header.
        RemisionesCabeza.Columns.Add("OBSERVACIONES")
        RemisionesCabeza.Columns.Add("FORMA_PAGO")
        RemisionesCabeza.Columns.Add("VENDEDOR")

        ' LISTA_PRECIOS is Int32 with no default, at ordinal 26.
        coListaPre = New DataColumn("LISTA_PRECIOS")
        coListaPre.DataType = System.Type.GetType("System.Int32")
        RemisionesCabeza.Columns.Add(coListaPre)

        ' TXTLIBRE1 to TXTLIBRE3 are always present here, at 27 to 29, whatever VIDRIOS holds.
        RemisionesCabeza.Columns.Add("TXTLIBRE1")
        RemisionesCabeza.Columns.Add("TXTLIBRE2")
        RemisionesCabeza.Columns.Add("TXTLIBRE3")

    End Function

    ''' <summary>
    ''' Delivery note partidas. Policy columns are always present; the free columns depend on
    ''' VIDRIOS, read on each call.
    ''' </summary>
    Public Function RemisionesPart() As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCostoLst As DataColumn
        Dim coPLDesIva As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn
        Dim coDevoluciones As DataColumn
        Dim coReferencia As DataColumn
        Dim coAplicoPolitica As DataColumn

        Dim coPrecioPolitica As DataColumn

        ' The fixed part has 25 columns, from IDDOCTO at 0 to PRECIO_POLITICA at 24, in the same
        ' order as FacturasPart. There is no discount pair here.
        RemisionesPart = New DataTable("RemisionesPart")

        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        RemisionesPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        RemisionesPart.Columns.Add(coF2)

        RemisionesPart.Columns.Add("CODIGO")
        RemisionesPart.Columns.Add("UMEDIDA")
        ' TIPO_PROCTO is text at ordinal 4, as in FacturasPart.
        RemisionesPart.Columns.Add("TIPO_PROCTO")

        ' The amounts from PRECIO_LISTA to IEPS default to 0, at ordinals 5 to 18.
        coCostoLst = New DataColumn("PRECIO_LISTA")
        coCostoLst.DataType = System.Type.GetType("System.Double")
        coCostoLst.DefaultValue = 0
        RemisionesPart.Columns.Add(coCostoLst)

        coPLDesIva = New DataColumn("PRECIO_SIVA")
        coPLDesIva.DataType = System.Type.GetType("System.Double")
        coPLDesIva.DefaultValue = 0
        RemisionesPart.Columns.Add(coPLDesIva)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        RemisionesPart.Columns.Add(coCosto)

        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        RemisionesPart.Columns.Add(coCantidad)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        RemisionesPart.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        RemisionesPart.Columns.Add(coDescuentoPorc)

        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        RemisionesPart.Columns.Add(coDescuento)

        coPrecio = New DataColumn("PRECIO_CON_DESC")
        coPrecio.DataType = System.Type.GetType("System.Double")
        coPrecio.DefaultValue = 0
        RemisionesPart.Columns.Add(coPrecio)

        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        RemisionesPart.Columns.Add(coDescuentoMonto)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        RemisionesPart.Columns.Add(coSubtotalDespuesDescuento)

        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        RemisionesPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        RemisionesPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        RemisionesPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        RemisionesPart.Columns.Add(coIeps)

        ' TOTAL has no default, at ordinal 19.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        RemisionesPart.Columns.Add(coTotal)

        ' DEVOLUCIONES defaults to 0, at ordinal 20.
        coDevoluciones = New DataColumn("DEVOLUCIONES")
        coDevoluciones.DataType = System.Type.GetType("System.Double")
        coDevoluciones.DefaultValue = 0
        RemisionesPart.Columns.Add(coDevoluciones)

        ' OBSERVACIONES at 21 is text and comes before REFERENCIA at 22.
        RemisionesPart.Columns.Add("OBSERVACIONES")

        ' REFERENCIA is Int32 with no default here, so a new partida holds DBNull in it.
        coReferencia = New DataColumn("REFERENCIA")
        coReferencia.DataType = System.Type.GetType("System.Int32")
        RemisionesPart.Columns.Add(coReferencia)

        coAplicoPolitica = New DataColumn("APLICO_POLITICA")
        coAplicoPolitica.DataType = System.Type.GetType("System.Boolean")
        ' The Integer default is converted to Boolean, so the column starts as False.
        coAplicoPolitica.DefaultValue = CInt(0)
        RemisionesPart.Columns.Add(coAplicoPolitica)

        ' PRECIO_POLITICA defaults to 0 and ends the fixed part at ordinal 24.
        coPrecioPolitica = New DataColumn("PRECIO_POLITICA")
        coPrecioPolitica.DataType = System.Type.GetType("System.Double")
        coPrecioPolitica.DefaultValue = 0
        RemisionesPart.Columns.Add(coPrecioPolitica)

        Dim Vidrios As Boolean
        Dim coLibre1 As DataColumn
        Dim coLibre2 As DataColumn
        Dim coLibre3 As DataColumn

        ' Read on each call. The value must convert to Boolean by the same rules as the
        ' constructor's switches, or the assignment throws InvalidCastException.
        Vidrios = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", False)

        If Vidrios = True Then

            ' With VIDRIOS on, TXTLIBRE1 is at 25 and NUMLIBRE3 ends the table at 30.
            RemisionesPart.Columns.Add("TXTLIBRE1")
            RemisionesPart.Columns.Add("TXTLIBRE2")
            RemisionesPart.Columns.Add("TXTLIBRE3")

            coLibre1 = New DataColumn("NUMLIBRE1") ' CONTROL DE SAGITAS
            coLibre1.DataType = System.Type.GetType("System.Double")
            coLibre1.DefaultValue = 0
            RemisionesPart.Columns.Add(coLibre1)

            coLibre2 = New DataColumn("NUMLIBRE2") ' NUMERO DE SAGITAS UTILIZADAS
            coLibre2.DataType = System.Type.GetType("System.Double")
            coLibre2.DefaultValue = 0
            RemisionesPart.Columns.Add(coLibre2)

            coLibre3 = New DataColumn("NUMLIBRE3") ' PRECIO DE LAS SAGITAS
            coLibre3.DataType = System.Type.GetType("System.Double")
            coLibre3.DefaultValue = 0
            RemisionesPart.Columns.Add(coLibre3)

        End If

    End Function

    ''' <summary>
    ''' Purchase return header. AFECTA_CXP is the last column here, while ComprasCabeza places it
    ''' right after REFERENCIA_PROV.
    ''' </summary>
    Public Function DevolucionesCompraCabeza() As DataTable

        Dim coDescMonto As DataColumn
        Dim coDescPorc As DataColumn
        Dim coCpa As DataColumn
        Dim coFecha As DataColumn
        Dim coSalAnt As DataColumn
        Dim coSalDesp As DataColumn
        Dim coIEPS As DataColumn
        Dim coIVA As DataColumn
        Dim coFolio As DataColumn
        Dim coTotal As DataColumn

        ' Same table name as ComprasCabeza and OrdenesCompraCabeza. A DataSet holds only one table
        ' per name.
        DevolucionesCompraCabeza = New DataTable("COMPRASCAB")

        ' Seventeen columns, from TD at 0 to AFECTA_CXP at 16. There is no FECHAV, REFERENCIA_PROV
        ' or balance column.
        DevolucionesCompraCabeza.Columns.Add("TD")
        DevolucionesCompraCabeza.Columns.Add("DOCUMENTO")
        DevolucionesCompraCabeza.Columns.Add("SERIE")

        ' FOLIO is Int32 with no default, at ordinal 3.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        DevolucionesCompraCabeza.Columns.Add(coFolio)

        DevolucionesCompraCabeza.Columns.Add("TIPO")
        DevolucionesCompraCabeza.Columns.Add("PROVEEDOR")
        DevolucionesCompraCabeza.Columns.Add("REFERENCIA")

        ' FECHA is the only date in this header, with no default.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        DevolucionesCompraCabeza.Columns.Add(coFecha)

        DevolucionesCompraCabeza.Columns.Add("USUARIO")
        DevolucionesCompraCabeza.Columns.Add("STATUS")

        ' The amount columns from SUBTOTAL_ANTES_DESC to TOTAL sit at 9 to 15 and start as DBNull.
        coSalAnt = New DataColumn("SUBTOTAL_ANTES_DESC") ' SUBTOTAL
        coSalAnt.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coSalAnt)

        coDescPorc = New DataColumn("DESCUENTO_PORC")
        coDescPorc.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coDescPorc)

        coDescMonto = New DataColumn("DESCUENTO_MONTO")
        coDescMonto.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coDescMonto)

        coSalDesp = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDesp.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coSalDesp)

        coIVA = New DataColumn("IVA")
        coIVA.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coIVA)

        coIEPS = New DataColumn("IEPS")
        coIEPS.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coIEPS)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        DevolucionesCompraCabeza.Columns.Add(coTotal)

        DevolucionesCompraCabeza.Columns.Add("OBSERVACIONES")

        ' AFECTA_CXP defaults to False, so a new return does not affect payables until it is set.
        coCpa = New DataColumn("AFECTA_CXP")
        coCpa.DataType = System.Type.GetType("System.Boolean")
        coCpa.DefaultValue = False
        DevolucionesCompraCabeza.Columns.Add(coCpa)

    End Function

    ''' <summary>
    ''' Purchase return partidas, with the same column order as ComprasPart minus DEVOLUCIONES and
    ''' the optional columns.
    ''' </summary>
    Public Function DevolucionesComprasPart() As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn

        ' Eighteen columns, from IDDOCTO at 0 to OBSERVACIONES at 17, under the table name
        ' DevolucionesComprasPart.
        DevolucionesComprasPart = New DataTable("DevolucionesComprasPart")

        coF1 = New DataColumn("IDDOCTO")
        coF1.DataType = System.Type.GetType("System.Int32")
        DevolucionesComprasPart.Columns.Add(coF1)

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        DevolucionesComprasPart.Columns.Add(coF2)

        DevolucionesComprasPart.Columns.Add("CODIGO")
        DevolucionesComprasPart.Columns.Add("UMEDIDA")

        ' CANTIDAD and COSTO default to 0, at 4 and 5.
        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        coCantidad.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coCantidad)

        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coCosto)

        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalAntesDescuento.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        coDescuentoPorc.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coDescuentoPorc)

        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        coDescuento.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coDescuento)

        ' COSTO_CON_DESC at 9 is a separate column from COSTO; the variable is pointed at a new
        ' object.
        coCosto = New DataColumn("COSTO_CON_DESC")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coCosto)

        coDescuentoMonto = New DataColumn("DESCUENTO_TOTAL")
        coDescuentoMonto.DataType = System.Type.GetType("System.Double")
        coDescuentoMonto.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coDescuentoMonto)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        coSubtotalDespuesDescuento.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coSubtotalDespuesDescuento)

        coIvaPorc = New DataColumn("IVA_PORC")
        coIvaPorc.DataType = System.Type.GetType("System.Double")
        coIvaPorc.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coIvaPorc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        coIva.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coIva)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Double")
        coIepsPorc.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coIepsPorc)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        coIeps.DefaultValue = 0
        DevolucionesComprasPart.Columns.Add(coIeps)

        ' TOTAL has no default and stays DBNull until it is set.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        DevolucionesComprasPart.Columns.Add(coTotal)

        DevolucionesComprasPart.Columns.Add("OBSERVACIONES")

    End Function

    ''' <summary>
    ''' Sale ticket header. None of the amounts has a default; DOCTO_VENTA and VENDEDOR are String
    ''' columns with a default.
    ''' </summary>
    Public Function Cabeza() As DataTable

        ' The table is created before the column variables are declared. That order is allowed,
        ' because the return variable exists from the start of the function.
        Cabeza = New DataTable("Cabeza")

        Dim coFolio As DataColumn
        Dim coFecha As DataColumn
        Dim coHora As DataColumn
        Dim coCaja As DataColumn
        Dim coDescuentoP As DataColumn
        Dim coDescuento As DataColumn
        Dim coIeps As DataColumn
        Dim coIva As DataColumn
        Dim coTotal As DataColumn
        Dim coSalDespDesc As DataColumn
        Dim coSalAntDesc As DataColumn
        Dim coFacturado As DataColumn
        Dim coCantidad As DataColumn
        Dim coPrecio As DataColumn
        Dim coDoctoVenta As DataColumn
        Dim coVendedor As DataColumn

        ' FOLIO is Int32 with no default, at ordinal 0. TIPO after it is text.
        coFolio = New DataColumn("FOLIO")
        coFolio.DataType = System.Type.GetType("System.Int32")
        Cabeza.Columns.Add(coFolio)

        Cabeza.Columns.Add("TIPO")

        ' FECHA and HORA are both DateTime with no default, so a ticket holds DBNull in both until
        ' they are set.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        Cabeza.Columns.Add(coFecha)

        ' HORA is a DateTime too, so the time of day is stored together with a date part.
        coHora = New DataColumn("HORA")
        coHora.DataType = System.Type.GetType("System.DateTime")
        Cabeza.Columns.Add(coHora)

        ' CAJA is Int32 with no default, so a register number such as "02" is stored as 2.
        coCaja = New DataColumn("CAJA")
        coCaja.DataType = System.Type.GetType("System.Int32")
        Cabeza.Columns.Add(coCaja)

        ' SUCURSAL, USUARIO and STATUS are text at ordinals 5 to 7.
        Cabeza.Columns.Add("SUCURSAL")
        Cabeza.Columns.Add("USUARIO")
        Cabeza.Columns.Add("STATUS")

        coFacturado = New DataColumn("FACTURADO")
        coFacturado.DataType = System.Type.GetType("System.Boolean")
        ' The 0 default is converted to False for this Boolean column. CORTEZ below follows the
        ' same rule.
        coFacturado.DefaultValue = 0
        Cabeza.Columns.Add(coFacturado)

        ' FACTURA is text, separate from the Boolean FACTURADO before it.
        Cabeza.Columns.Add("FACTURA")

        ' The variable is reused, but a fresh DataColumn is created, so FACTURADO and CORTEZ stay
        ' separate columns.
        coFacturado = New DataColumn("CORTEZ")
        coFacturado.DataType = System.Type.GetType("System.Boolean")
        coFacturado.DefaultValue = 0
        Cabeza.Columns.Add(coFacturado)

        ' The amounts from SUBTOTAL_ANTES_DESC to TOTAL sit at 11 to 17, with no default.
        coSalAntDesc = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSalAntDesc.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coSalAntDesc)

        coDescuentoP = New DataColumn("DESCUENTO_PORC")
        coDescuentoP.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coDescuentoP)

        coDescuento = New DataColumn("DESCUENTO_MONTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coDescuento)

        coSalDespDesc = New DataColumn("SUBTOTAL_DESP_DESC")
        coSalDespDesc.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coSalDespDesc)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coIva)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coIeps)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coTotal)

        ' TOTALANTESDESC and TOTALPRECIO1 reuse existing variables but are new columns, at 18 and
        ' 19.
        coSalAntDesc = New DataColumn("TOTALANTESDESC")
        coSalAntDesc.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coSalAntDesc)

        coSalDespDesc = New DataColumn("TOTALPRECIO1")
        coSalDespDesc.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coSalDespDesc)

        ' The columns are named PAGO and CAMBIO, at 20 and 21, whatever the variables are called.
        ' Neither has a default, and CAMBIO is not computed from PAGO here.
        coCantidad = New DataColumn("PAGO")
        coCantidad.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coCantidad)

        coPrecio = New DataColumn("CAMBIO")
        coPrecio.DataType = System.Type.GetType("System.Double")
        Cabeza.Columns.Add(coPrecio)

        ' REFERENCIA, CLIENTE, OBSERVACIONES and FORMA_PAGO are text at 22 to 25.
        Cabeza.Columns.Add("REFERENCIA")
        Cabeza.Columns.Add("CLIENTE")
        Cabeza.Columns.Add("OBSERVACIONES")
        Cabeza.Columns.Add("FORMA_PAGO")

        ' DOCTO_VENTA and VENDEDOR are the last two columns, at 26 and 27. Their "" default means
        ' a new ticket reads an empty string there, not DBNull.
        coDoctoVenta = New DataColumn("DOCTO_VENTA")
        coDoctoVenta.DataType = System.Type.GetType("System.String")
        coDoctoVenta.DefaultValue = ""
        Cabeza.Columns.Add(coDoctoVenta)

        coVendedor = New DataColumn("VENDEDOR")
        coVendedor.DataType = System.Type.GetType("System.String")
        coVendedor.DefaultValue = ""
        Cabeza.Columns.Add(coVendedor)

    End Function

    ''' <summary>
    ''' Sale ticket partidas. TallaColor and ComodinPOS each add one text column.
    ''' </summary>
    Public Function Partidas(Optional TallaColor As Boolean = False, Optional ComodinPOS As Boolean = False) As DataTable

        Dim coF1 As DataColumn
        Dim coF2 As DataColumn
        Dim coCostoLst As DataColumn
        Dim coPLDesIva As DataColumn
        Dim coPrecioPol As DataColumn
        Dim coAplicoPolitica As DataColumn
        Dim coCantidad As DataColumn
        Dim coCosto As DataColumn
        Dim coPrecio As DataColumn
        Dim coNumPartida As DataColumn
        Dim coSubtotalAntesDescuento As DataColumn
        Dim coDescuento As DataColumn
        Dim coDescuentoMonto As DataColumn
        Dim coDescuentoPorc As DataColumn
        Dim coSubtotalDespuesDescuento As DataColumn
        Dim coIvaPorc As DataColumn
        Dim coIva As DataColumn
        Dim coIepsPorc As DataColumn
        Dim coIeps As DataColumn
        Dim coTotal As DataColumn
        Dim coDescuentoU As DataColumn

        ' The fixed part has 24 columns, from IDVENTA at 0 to COSTO at 23. OBSERVACIONES comes
        ' next at 24, or at 25 with TALLACOLOR.
        Partidas = New DataTable("Partidas")

        ' The key column here is IDVENTA, while the other partidas tables use IDDOCTO.
        coF1 = New DataColumn("IDVENTA")
        coF1.DataType = System.Type.GetType("System.Int32")
        Partidas.Columns.Add(coF1)

        ' TIPO_PROCTO is text at ordinal 1, ahead of NUM_PARTIDA at 2.
        Partidas.Columns.Add("TIPO_PROCTO")

        coF2 = New DataColumn("NUM_PARTIDA")
        coF2.DataType = System.Type.GetType("System.Int32")
        Partidas.Columns.Add(coF2)

        ' CODIGO is text at ordinal 3. There is no UMEDIDA near it here; UMEDIDA comes much later,
        ' at 20.
        Partidas.Columns.Add("CODIGO")

        ' Apart from PRECIO_POLITICA, APLICO_POLITICA and COSTO, the numeric columns in this table
        ' have no default and start as DBNull.
        coCostoLst = New DataColumn("PRECIO_LISTA")
        coCostoLst.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coCostoLst)

        coPLDesIva = New DataColumn("PRECIO_SIVA")
        coPLDesIva.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coPLDesIva)

        coCantidad = New DataColumn("CANTIDAD")
        coCantidad.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coCantidad)

        coIvaPorc = New DataColumn("IVA_PORC")
        ' In this table IVA_PORC and IEPS_PORC are Int32, while every other partidas table stores
        ' them as Double. A value is rounded to a whole number when stored: 16 stays 16, 0.16
        ' becomes 0, and 10.5 becomes 10, because halves round to the even neighbour.
        coIvaPorc.DataType = System.Type.GetType("System.Int32")
        Partidas.Columns.Add(coIvaPorc)

        coIepsPorc = New DataColumn("IEPS_PORC")
        coIepsPorc.DataType = System.Type.GetType("System.Int32")
        Partidas.Columns.Add(coIepsPorc)

        ' SUBTOTAL_ANTES_DESC and DESCUENTO_PORC sit at 9 and 10, after the two Int32 rates.
        coSubtotalAntesDescuento = New DataColumn("SUBTOTAL_ANTES_DESC")
        coSubtotalAntesDescuento.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coSubtotalAntesDescuento)

        coDescuentoPorc = New DataColumn("DESCUENTO_PORC")
        coDescuentoPorc.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coDescuentoPorc)

        ' DESCUENTO_UNI at 11 is a column that no other partidas table has. It sits before
        ' PRECIO_CON_DESC.
        coDescuentoU = New DataColumn("DESCUENTO_UNI")
        coDescuentoU.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coDescuentoU)

        coPrecio = New DataColumn("PRECIO_CON_DESC")
        coPrecio.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coPrecio)

        ' DESCUENTO at 13 comes after PRECIO_CON_DESC here, the reverse of the order in the other
        ' partidas tables.
        coDescuento = New DataColumn("DESCUENTO")
        coDescuento.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coDescuento)

        coSubtotalDespuesDescuento = New DataColumn("SUBTOTAL_DESP_DESC")
        coSubtotalDespuesDescuento.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coSubtotalDespuesDescuento)

        coIva = New DataColumn("IVA")
        coIva.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coIva)

        coIeps = New DataColumn("IEPS")
        coIeps.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coIeps)

        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coTotal)

        ' PRECIO1 reuses the variable of PRECIO_CON_DESC but is a new column, at ordinal 18, with
        ' no default.
        coPrecio = New DataColumn("PRECIO1")
        coPrecio.DataType = System.Type.GetType("System.Double")
        Partidas.Columns.Add(coPrecio)

        ' PRECIO_POLITICA defaults to 0, at ordinal 19.
        coPrecioPol = New DataColumn("PRECIO_POLITICA")
        coPrecioPol.DataType = System.Type.GetType("System.Double")
        coPrecioPol.DefaultValue = 0
        Partidas.Columns.Add(coPrecioPol)

        ' UMEDIDA and AUX are text at 20 and 21.
        Partidas.Columns.Add("UMEDIDA")
        Partidas.Columns.Add("AUX")

        coAplicoPolitica = New DataColumn("APLICO_POLITICA")
        coAplicoPolitica.DataType = System.Type.GetType("System.Boolean")
        ' The 0 default becomes False, because DataColumn converts defaults to the column's
        ' Boolean type.
        coAplicoPolitica.DefaultValue = 0
        Partidas.Columns.Add(coAplicoPolitica)

        ' COSTO defaults to 0 and ends the fixed part, at ordinal 23.
        coCosto = New DataColumn("COSTO")
        coCosto.DataType = System.Type.GetType("System.Double")
        coCosto.DefaultValue = 0
        Partidas.Columns.Add(coCosto)

        ' TALLACOLOR sits before OBSERVACIONES when present, so the ordinal of OBSERVACIONES
        ' depends on this flag.
        If TallaColor = True Then
            ' With TallaColor, TALLACOLOR is text at 24 and OBSERVACIONES moves to 25.
            Partidas.Columns.Add("TALLACOLOR")
        End If

        Partidas.Columns.Add("OBSERVACIONES")

        ' DESCRIPCION, when present, is always the last column.
        If ComodinPOS = True Then
            ' DESCRIPCION is at 25 without TallaColor and at 26 with it.
            Partidas.Columns.Add("DESCRIPCION")
        End If

    End Function

    ''' <summary>
    ''' Cash cut layout. No typed column has a default.
    ''' </summary>
    Public Function TablaCorteZ() As DataTable

        Dim coFecha As DataColumn
        Dim coHora As DataColumn
        Dim coCaja As DataColumn
        Dim coFolioIni As DataColumn
        Dim coFolioFin As DataColumn
        Dim coTotal As DataColumn

        ' Ten columns, from FECHA at 0 to FIN at 9. None of the typed columns starts with a value.
        TablaCorteZ = New DataTable("CORTEZ")

        ' FECHA and HORA are separate DateTime columns with no default, at 0 and 1.
        coFecha = New DataColumn("FECHA")
        coFecha.DataType = System.Type.GetType("System.DateTime")
        TablaCorteZ.Columns.Add(coFecha)

        coHora = New DataColumn("HORA")
        coHora.DataType = System.Type.GetType("System.DateTime")
        TablaCorteZ.Columns.Add(coHora)

        ' USUARIO is text at ordinal 2.
        TablaCorteZ.Columns.Add("USUARIO")

        ' CAJA is Int32 with no default, at ordinal 3.
        coCaja = New DataColumn("CAJA")
        coCaja.DataType = System.Type.GetType("System.Int32")
        TablaCorteZ.Columns.Add(coCaja)

        ' FOLIOINI and FOLIOFIN are Int32, while INICIO and FIN at the end are text columns.
        coFolioIni = New DataColumn("FOLIOINI")
        coFolioIni.DataType = System.Type.GetType("System.Int32")
        TablaCorteZ.Columns.Add(coFolioIni)

        coFolioFin = New DataColumn("FOLIOFIN")
        coFolioFin.DataType = System.Type.GetType("System.Int32")
        TablaCorteZ.Columns.Add(coFolioFin)

        ' The column is named MONTO, whatever its variable is called. It is Double with no
        ' default, at ordinal 6.
        coTotal = New DataColumn("MONTO")
        coTotal.DataType = System.Type.GetType("System.Double")
        TablaCorteZ.Columns.Add(coTotal)

        ' TIPO, INICIO and FIN are text at 7 to 9.
        TablaCorteZ.Columns.Add("TIPO")
        TablaCorteZ.Columns.Add("INICIO")
        TablaCorteZ.Columns.Add("FIN")

    End Function

    ''' <summary>
    ''' Route layout. TOTAL and SALDO default to 0; every other column is text.
    ''' </summary>
    Public Function Rutas() As DataTable

        Dim coTotal As DataColumn
        Dim coSaldo As DataColumn

        ' Named PAGOS, the same as the table from Pagos. The two cannot live in one DataSet.
        Rutas = New DataTable("PAGOS")
        ' FECHA, HORA_SALIDA and HORA_LLEGADA are all text here, not DateTime.
        Rutas.Columns.Add("FECHA")
        ' CHOFER to STATUS are text at ordinals 1 to 7, after FECHA at 0. They are not linked to
        ' any other table.
        Rutas.Columns.Add("CHOFER")
        Rutas.Columns.Add("VEHICULO")
        Rutas.Columns.Add("SUPERVISOR")
        Rutas.Columns.Add("HORA_SALIDA")
        Rutas.Columns.Add("HORA_LLEGADA")
        Rutas.Columns.Add("RUTA")
        Rutas.Columns.Add("STATUS")

        ' TOTAL and SALDO at 8 and 9 default to 0. SALDO is not computed from TOTAL here.
        coTotal = New DataColumn("TOTAL")
        coTotal.DataType = System.Type.GetType("System.Double")
        coTotal.DefaultValue = 0
        Rutas.Columns.Add(coTotal)

        coSaldo = New DataColumn("SALDO")
        coSaldo.DataType = System.Type.GetType("System.Double")
        coSaldo.DefaultValue = 0
        Rutas.Columns.Add(coSaldo)

    End Function

    ''' <summary>
    ''' Returns text. Every caller in this class assigns the result straight to a Boolean, relying
    ''' on Visual Basic's implicit conversion. A new ClsIni is created on each call, so each builder
    ''' that checks a switch goes through the settings again.
    ''' </summary>
    Public Function ObtenerDatosIni( _
                    ByVal Archivo As String, _
                    ByVal Seccion As String, _
                    ByVal Campo As String, _
                    ByVal ValorDeft As String _
             ) As String

        ' A new ClsIni is created for each lookup, and the file name is set before reading.
        Dim ArchivoIni As New ClsIni
        ArchivoIni.FileName = Archivo
        ' The section, key and default are passed straight through as text. Whatever GetString
        ' returns becomes this method's String result, which the Boolean callers then convert.
        ObtenerDatosIni = ArchivoIni.GetString(Seccion, Campo, ValorDeft)
        ' The local reference is cleared once the value has been read.
        ArchivoIni = Nothing

    End Function

    ''' <summary>
    ''' The value is written as text. A Boolean passed in becomes "True" or "False", which the
    ''' readers in this class convert back.
    ''' </summary>
    Public Sub EscribirDatosIni( _
                   ByVal Archivo As String, _
                   ByVal Seccion As String, _
                   ByVal Campo As String, _
                   ByVal Valor As String)

        ' As in ObtenerDatosIni, each write uses its own ClsIni with the file name set first.
        Dim ArchivoIni As New ClsIni
        ArchivoIni.FileName = Archivo
        ' The section, key and value are passed straight to WriteString as text.
        ArchivoIni.WriteString(Seccion, Campo, Valor)
        ArchivoIni = Nothing

    End Sub


    ''' <summary>
    ''' Takes no arguments and builds the folder from the location of this library each time it is
    ''' called.
    ''' </summary>
    Public Function AppPath() As String

        Dim Ruta As String
        ' Location is the file of the assembly that holds this class, not necessarily the running
        ' program's executable. Conf.ini is therefore looked up beside this library.
        Ruta = System.Reflection.Assembly.GetExecutingAssembly.Location().ToString
        ' The folder of that file, with no trailing separator, which is why callers add "\Conf.ini".
        AppPath = System.IO.Path.GetDirectoryName(Ruta)

    End Function

    ''' <summary>
    ''' Reads the two switches that TablaInventario, CFDI and CFDIPart consult. The default is
    ''' handed over as the text False, because the parameter is a String.
    ''' </summary>
    Public Sub New()
        ' CFDI33 and LIBRES are read only here, when the object is built. Every layout this
        ' instance builds later follows these values, even if Conf.ini changes meanwhile; a new
        ' instance is needed to pick up a change. The returned text goes through Visual Basic's
        ' string-to-Boolean rules. "True" or "False" in any letter case works, and so does a
        ' number, where zero is False and any other number is True. Any other text raises
        ' InvalidCastException inside the constructor.
        CFDI33 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)
        ' LIBRES follows the same conversion as CFDI33 on the line above. If it fails, New throws
        ' after CFDI33 has already been set, and the caller gets the exception instead of an
        ' object.
        Libres = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LIBRES", False)
    End Sub
End Class
