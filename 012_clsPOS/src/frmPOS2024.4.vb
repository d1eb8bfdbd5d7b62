' Compares the date in txtFecha with the FECHA of the CABEZAS row with the highest ID, and returns
' True only when the entered date is earlier.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Text
Imports System.IO.Ports

Imports btnPedidos2
Imports btnComanda
Imports btnPedidos
Imports BigText
Imports ExtControls

Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports clsFiltroVistas.clsFiltroVistas
Imports clsMensaje.clsMensaje

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form


    Private Function ErrorFecha() As Boolean
        ErrorFecha = False
        Dim Co As New clsConexiones.clsConexiones
        Dim sqlcon As New SqlConnection

        Co.Conexion(sqlcon)
        Dim Dt As New DataTable
        Try
            ' The newest row by ID is used, not the latest date.
            Dt = Co.LeerSQL("SELECT TOP 1 FECHA FROM CABEZAS ORDER BY ID DESC", sqlcon)
        Finally
            ' Closes the connection even when the read throws; the exception still propagates.
            sqlcon.Close()
        End Try

        ' An empty table leaves the result False. Equal dates also give False because the
        ' comparison is strict.
        If Dt.Rows.Count = 1 Then
            If txtFecha.Fecha < CDate(Dt.Rows(0).Item(0)) Then
                ErrorFecha = True
            End If
        End If


    End Function

End Class
