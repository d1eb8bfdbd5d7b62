' Searches receivable movements joined to their customers and shows the matches in a grid. On
' load, the concept combo is filled from Conceptos_CxC, and the Concepto array is kept parallel to
' it so that a combo index gives the concept code. The search button gathers one filter per filled
' field through MeteCondicion, appends the result to a fixed query and binds it to gridCxC.
' Pressing Enter on the form acts like Tab.
Imports System.Data.SqlClient
Public Class frmBuscarMovs

    Private Condicion As String = ""
    ''' <summary>
    ''' Index 0 is blank to match the empty combo item, and index i holds the code for the
    ''' description at combo index i.
    ''' </summary>
    Private Concepto() As String

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Cleared so filters from the previous search are not carried over.
        Condicion = ""
        Dim SQLstring As String = "SELECT     dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CXC.REFERENCIA, dbo.CXC.DOCUMENTO, dbo.CXC.TCARGO, " & _
                                  "dbo.CXC.TABONO, dbo.CXC.MOVIMIENTO  FROM         dbo.CLIENTES INNER JOIN   dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE"

        If Len(txtDocumento.Texto) > 0 Then
            ' Doubling single quotes keeps the typed text inside the SQL literal.
            MeteCondicion("CXC.DOCUMENTO='" & Replace(txtDocumento.Texto, "'", "''") & "'")
        End If

        If Len(txtReferencia.Texto) > 0 Then
            MeteCondicion("CXC.REFERENCIA='" & Replace(txtReferencia.Texto, "'", "''") & "'")
        End If

        If cboConcepto.SelectedIndex > 0 Then
            If Len(txtFolioConcepto.Texto) = 0 Then
                MeteCondicion("CXC.CONCEPTO = '" & Replace(Concepto(cboConcepto.SelectedIndex), "'", "''") & "'")
            Else
                ' The folio filter only applies together with a concept, and Val reads the leading
                ' number, so "12a" gives 12.
                MeteCondicion("CXC.CONCEPTO = '" & Replace(Concepto(cboConcepto.SelectedIndex), "'", "''") & "' AND CXC.FOLIO_CONCEPTO=" & Val(txtFolioConcepto.Texto))
            End If
        End If
        ' With no filter set, nothing is queried.
        If Len(Condicion) = 0 Then Exit Sub


        SQLstring += Condicion
        Dim cnnR As New clsConexiones.clsConexiones
        Dim DatosR As New DataTable
        Dim cnn0 As New SqlConnection

        Try
        Call cnnR.Conexion(cnn0)
        DatosR = cnnR.LeerSQL(SQLstring, cnn0)
        gridCxC.DataSource = DatosR
        gridCxC.Refresh()
        Finally
        cnn0.Close()
        End Try
    End Sub

    Private Sub MeteCondicion(ByVal Texto As String)
        ' The first condition gets WHERE and later ones get AND, so document plus reference gives
        ' " WHERE ...DOCUMENTO=... AND ...REFERENCIA=...".
        If Len(Condicion) > 0 Then
            Condicion += " AND "
        Else
            Condicion += " WHERE "
        End If
        Condicion += Texto
    End Sub

    Private Sub cboConcepto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConcepto.SelectedIndexChanged
        ' Index 0 is the blank "no concept" item, so the folio field stays disabled for it.
        If cboConcepto.SelectedIndex > 0 Then
            lblFolioConcepto.Enabled = True
            txtFolioConcepto.Enabled = True
        Else
            lblFolioConcepto.Enabled = False
            txtFolioConcepto.Enabled = False
        End If
    End Sub

    Private Sub frmBuscarMovs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmBuscarMovs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cnnR As New clsConexiones.clsConexiones
        Dim DatosR As New DataTable
        Dim cnn0 As New SqlConnection

        Try
        Call cnnR.Conexion(cnn0)
        DatosR = cnnR.LeerSQL("Select Concepto, Descripcion from Conceptos_CxC order by Concepto", cnn0)
        cboConcepto.Items.Clear()
        cboConcepto.Items.Add("")
        ReDim Preserve Concepto(0)
        Concepto(0) = ""
        Dim i As Integer = 1
        For Each UnConcepto As DataRow In DatosR.Rows
            cboConcepto.Items.Add(UnConcepto.Item(1))
            ' The array grows by one per row, keeping i equal to the combo index just added.
            ReDim Preserve Concepto(i)
            Concepto(i) = CStr(UnConcepto.Item(0))
            i += 1
        Next
        Finally
        ' The connection is closed even when the read throws.
        cnn0.Close()
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
