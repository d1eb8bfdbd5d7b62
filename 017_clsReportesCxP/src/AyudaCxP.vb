' Lets the user choose a Crystal Reports .rpt file path for a print format and stores it in
' Formatos.ini under the FORMATOS section, keyed by Seccion. The caller must set Seccion before
' showing frmRuta, then read Ok and RutaFormato after it closes. modCxP holds shared filter forms,
' the user name and the message object, plus helpers that sum payments from the CxP table and
' return today's date.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Globalization.CultureInfo
Imports clsIni
Public Class frmRuta
    ''' <summary>
    ''' Stays False unless the user accepts a non-empty path, so closing with btnCerrar reads as
    ''' cancelled.
    ''' </summary>
    Public Ok As Boolean
    Public RutaFormato As String
    ''' <summary>
    ''' Key inside the FORMATOS section; both Load and Aceptar use it, so it must be set first.
    ''' </summary>
    Public Seccion As String
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(Me.txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("No has especifado la ruta del formato de Impresión", "", True, False, True)
            Me.txtFormato.Enfoca()
        Else
            ' Saving here means the next load with the same Seccion shows this path.
            EscribirDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", Seccion, Me.txtFormato.Texto)
            Me.RutaFormato = Me.txtFormato.Texto
            Me.Ok = True
            Me.Close()
        End If
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim dialog As New OpenFileDialog
        dialog.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        dialog.Multiselect = False
        ' Allows typing the name of a file that does not exist yet.
        dialog.CheckFileExists = False
        dialog.Title = "Selección del archivo"
        dialog.ShowDialog()
        ' Cancelling leaves FileName empty, so the current text is kept.
        If Not dialog.FileName = "" Then
            Dim obtenerNOMBREDELARCHIVO As String = dialog.FileName
            Me.txtFormato.Texto = obtenerNOMBREDELARCHIVO
        End If
        dialog = Nothing
    End Sub

    Private Sub frmRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "FORMATOS", Seccion, "")
    End Sub
End Class
Module modCxP
    Public FEdo As frmFiltroEstadoCuenta
    Public FCobGen As frmFiltroPagosGeneral
    Public FList As frmFiltroMovimientosCxP
    Public FRes As frmFiltroResumenCxP


    Public GlobalUsuario As String


    Public Mensaje As New clsMensaje.clsMensaje
    Public Function DameAbonos(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection, ByVal Proveedor As String, ByVal Referencia As String, ByVal Fecha As String) As Double
        DameAbonos = 0
        Dim tbl As New DataTable
        ' Sums detail rows (DETALLE=1) with status 'A' up to and including Fecha; doubling
        ' apostrophes keeps values with quotes inside their string literals.
        tbl = cls.LeerSQL("Select sum(movimiento) from CxP where Proveedor='" & Replace(Proveedor, "'", "''") & "' AND STATUS='A' AND REFERENCIA='" & Replace(Referencia, "'", "''") & "' AND DETALLE=1 AND FECHA<='" & Replace(Fecha, "'", "''") & "'", cnx)
        ' SUM over no matching rows gives NULL, so the result stays 0.
        If Not tbl(0)(0) Is DBNull.Value Then DameAbonos = DameAbonos + tbl(0)(0)
    End Function
    Public Function DameAbonosEdo(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection, ByVal Proveedor As String, ByVal Referencia As String, ByVal FechaIni As String, ByVal FechaFin As String) As Double
        DameAbonosEdo = 0
        Dim tbl As New DataTable
        ' BETWEEN includes both FechaIni and FechaFin.
        tbl = cls.LeerSQL("Select sum(movimiento) from cxp where proveedor='" & Replace(Proveedor, "'", "''") & "' AND STATUS='A' AND REFERENCIA='" & Replace(Referencia, "'", "''") & "' AND DETALLE=1 AND FECHA BETWEEN '" & Replace(FechaIni, "'", "''") & "' AND '" & Replace(FechaFin, "'", "''") & "'", cnx)
        If Not tbl(0)(0) Is DBNull.Value Then DameAbonosEdo = DameAbonosEdo + tbl(0)(0)
    End Function
    Public Function DameFecha() As Date
        Dim FS As Date = Date.Today
        Dim DIA As String
        Dim MES As String
        Dim ANO As String
        DIA = FS.Day.ToString       'Devuelve el Día 
        MES = FS.Month.ToString     'Devuelve el Mes 
        ANO = FS.Year.ToString      'Devuelve el Año 
        ANO = ANO.Substring(2, 2)
        If DIA.Length = 1 Then DIA = "0" & DIA
        If MES.Length = 1 Then MES = "0" & MES
        ' Padding does not change the numbers, e.g. "5" becomes "05" and CInt gives 5, so the
        ' result equals Date.Today.
        Return New Date(FS.Year, CInt(MES), CInt(DIA))
    End Function
End Module
