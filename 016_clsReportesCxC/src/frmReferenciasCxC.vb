' A picker form that lists one customer's receivable documents from dbo.CXC and hands back the
' reference the user chooses. The caller sets Cliente and the two flags before showing the form,
' because Load reads them to build the query. Accept or a double-click stores the current row's
' REFERENCIA and sets Ok before closing, so the caller checks Ok first and then reads Referencia.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Public Class frmReferenciasCxC
  Public Cliente As String
  ''' <summary>
  ''' Ok stays False when the form is closed with Cerrar or with no row selected.
  ''' </summary>
  Public Ok As Boolean
  Public Referencia As String
  ''' <summary>
  ''' When True, lists documents with a negative SALDO instead of unsettled charges.
  ''' </summary>
  Public Excendente As Boolean = False
  Public AAplicarExcendente As Boolean = False


  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub

  Private Sub Refrescada()
    Dim mvarSQL As String
    ' Doubling single quotes keeps the name inside the SQL literal, so O'Neil becomes O''Neil.
    Dim mvarCliente As String = Replace(Cliente, "'", "''")

    If Excendente = False Then
      mvarSQL = "SELECT     TOP (100) PERCENT REFERENCIA, FECHA, FECHA_VENC,  CARGO, ABONO, SALDO  " & _
                  " FROM dbo.CXC WHERE SALDADO = 0 AND CLIENTE='" & mvarCliente & "' AND TCARGO=1 AND CABEZA=1 AND STATUS='A' ORDER BY ID"

    ElseIf Excendente = True Then
      mvarSQL = "SELECT     TOP (100) PERCENT REFERENCIA, FECHA, FECHA_VENC,  CARGO, ABONO, SALDO  " & _
                  " FROM dbo.CXC WHERE  CLIENTE='" & mvarCliente & "' AND SALDO<0 AND CABEZA=1 AND STATUS='A' ORDER BY ID"

    End If
    ' This check runs last, so it replaces either earlier query and wins over Excendente.
    If AAplicarExcendente = True Then
      mvarSQL = "SELECT     TOP (100) PERCENT REFERENCIA, FECHA, FECHA_VENC,  CARGO, ABONO, SALDO  " & _
                  " FROM dbo.CXC WHERE  CLIENTE='" & mvarCliente & "' AND SALDO>0 AND CABEZA=1 AND STATUS='A' ORDER BY ID"

    End If

    Dim mvarDatos As New DataTable
    Dim mvarObjetoConexiones As New clsConexiones.clsConexiones
    Dim mvarConecSQL As New SqlClient.SqlConnection

    ' If no connection is obtained, the form stays open with an empty, unformatted grid.
    If Not mvarObjetoConexiones.Conexion(mvarConecSQL) Then
      Exit Sub
    End If

    mvarDatos = mvarObjetoConexiones.LeerSQL(mvarSQL, mvarConecSQL)
    Grid.DataSource = mvarDatos
    Grid.Refresh()
    mvarConecSQL.Close()

    ' The columns exist only after binding, so formatting must follow the DataSource assignment.
    With Grid
      .Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
      .Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
      .Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
      .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
      .Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
    End With


  End Sub

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    Regresar()
  End Sub

  Private Sub Regresar()
    ' With no current row, the form stays open and Referencia is left unchanged.
    If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index = -1 Then
      Exit Sub
    End If
    Referencia = CStr(Grid(Grid.Columns("REFERENCIA").Index, Grid.CurrentRow.Index).Value)

    Ok = True
    Me.Close()
  End Sub

  Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
    Regresar()

  End Sub

  Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

  End Sub

  Private Sub frmReferenciasCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    txtCliente.Texto = Cliente
    Refrescada()
  End Sub
End Class
