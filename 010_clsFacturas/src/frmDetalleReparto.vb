' The caller sets one of Factura, Remision or Merma, plus Codigos and Observaciones, before the
' form is shown. Load parses Codigos, reads the lines of the TRANSITO document whose folio Folio
' extracts, and lists only those codes. Aceptar queues one clsMinv line for each row with quantity
' above zero. It then posts them all with SalidaAtomica in one transaction. Ok is set only when
' that returns 1.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
''' <summary>
''' Records what a delivery run (TRANSITO document) brought back: an invoice, a delivery note or a
''' write-off. Each line leaves stock through clsMinv with TIPO_DOCTO FACT, REM or MERMA and
''' BOD_DESTINO "T" plus the run's folio, the rows frmFinalizarReparto totals.
''' </summary>
Public Class frmDetalleReparto
    Public Factura As Boolean
    Public Remision As Boolean
    Public Merma As Boolean
    ' Quoted, comma-separated product codes, e.g. 'A1', 'O''B'.
    Public Codigos As String = ""
    ' "TRANSITO-" plus the run's folio.
    Public Observaciones As String = ""
    Public Ok As Boolean

    ''' <summary>
    ''' Cuts the "TRANSITO-" prefix by position. For example, "TRANSITO-125" gives "125", the text
    ''' after the first 9 characters.
    ''' </summary>
    Private Function Folio() As String
        Return Mid(Observaciones, Len("TRANSITO-") + 1)
    End Function

    Private Sub frmDetalleReparto_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim lista As New List(Of String)
        ' Each match is one quoted item that may contain doubled quotes. For example, 'A1', 'O''B'
        ' gives A1 and, after the Replace, O'B.
        For Each m As Match In Regex.Matches(Codigos, "'((?:[^']|'')*)'")
            lista.Add(Replace(m.Groups(1).Value, "''", "'"))
        Next
        ' Merma is tested first and Remision second, so Merma wins when several flags are set.
        ' With no flag set the form works as Factura.
        If Merma Then
            Me.Text = "Merma"
        ElseIf Remision Then
            Me.Text = "Remisión"
        Else
            Me.Text = "Factura"
        End If
        ' A write-off has no customer, so the box is disabled and Aceptar does not require it.
        txtCliente.Enabled = Not Merma
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnSQL As New SqlConnection
        Dim dt As New DataTable
        cnn.Conexion(cnnSQL)
        Dim cmd As New SqlCommand("SELECT P.CODIGO, I.DESCRIPCION, P.CANTIDAD FROM DOCTOS_PART P INNER JOIN DOCTOS_CAB C ON P.IDDOCTO = C.ID " &
                                  " INNER JOIN INVENTARIO I ON I.CODIGO = P.CODIGO WHERE C.DOCUMENTO = N'TRANSITO' AND C.FOLIO = @Folio ORDER BY I.DESCRIPCION", cnnSQL)
        ' Val and then CLng turn a folio that is not numeric into 0 instead of an exception.
        cmd.Parameters.AddWithValue("@Folio", CLng(Val(Folio())))
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dt)
        cnnSQL.Close()
        For Each r As DataRow In dt.Rows
            ' Only the run's lines whose code is in the parsed list are shown. The other lines of
            ' the run are left out.
            If lista.Contains(Convert.ToString(r("CODIGO"))) Then
                Grid.Rows.Add(r("CODIGO"), r("DESCRIPCION"), r("CANTIDAD"))
            End If
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If Not Merma And Trim(txtCliente.Text) = "" Then
            Mensaje.Mensaje("Captura el cliente.", "", True, False, True)
            Exit Sub
        End If
        ' FACT and F are the defaults. Remision is tested before Merma here as well, so this order
        ' differs from the order used for the caption.
        Dim Documento As String = "FACT"
        Dim TD As String = "F"
        If Remision Then
            Documento = "REM"
            TD = "R"
        ElseIf Merma Then
            Documento = "MERMA"
            TD = "M"
        End If
        Dim mini As New clsMinv.clsMinv
        mini.Inicializa(False, True)
        For i = 0 To Grid.Rows.Count - 1
            ' Rows with a blank or zero quantity queue nothing.
            If Val(Convert.ToString(Grid("CANTIDAD", i).Value)) > 0 Then
                mini.AddPartida(TD, Grid("CODIGO", i).Value, Val(Convert.ToString(Grid("CANTIDAD", i).Value)), 0, 0, Today, Trim(txtCliente.Text), "", GlobalUsuario, "", Documento, CLng(Val(Folio())), False, True, "MATRIZ", "T" & Folio())
            End If
        Next
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnSQL As New SqlConnection
        cnn.Conexion(cnnSQL)
        Dim t As SqlTransaction = cnnSQL.BeginTransaction
        ' Only a result of 1 commits and closes. Any other result rolls back and keeps the form
        ' open with Ok False.
        If mini.SalidaAtomica(Today, CLng(Val(Folio())), cnnSQL, t, False) = 1 Then
            t.Commit()
            Ok = True
            Me.Close()
        Else
            t.Rollback()
        End If
        cnnSQL.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
