' Loads the ALMACEN documents from DEF_DOCTOS and lets the user pick one entry concept and one
' exit concept. On Load, each row goes to the entry or exit combo according to its AFECTA_INV
' sign, and its CLAVE is kept in a parallel array. The combos are then preselected from the
' concept texts saved in Conf.ini under section ES. On Aceptar, the public Entrada and Salida
' receive the document keys, not the concept texts, and Ok becomes True.
Imports clsConexiones.clsConexiones.stConstantesGenerales
Imports System.Data
Imports System.Data.SqlClient
Imports clsMensaje.Mensaje
Public Class frmSeleccionConceptos
    ''' <summary>
    ''' Parallel to cboEntrada.Items: item i of the combo has its CLAVE at DocumentoPos(i).
    ''' DocumentoNeg works the same way for cboSalida.
    ''' </summary>
    Private DocumentoPos() As String
    Private DocumentoNeg() As String
    Public Ok As Boolean = False
    Public Entrada As String
    Public Salida As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub frmSeleccionConceptos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oConn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If oConn.Conexion(Cnn) = False Then
            Exit Sub
        End If
        Dim Tabla As New DataTable
        Tabla = oConn.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE TIPO='ALMACEN' AND FAMILIA='ALMACEN' ORDER BY CLAVE", Cnn)
        Cnn.Close()
        Dim i As Integer = 0
        Dim t As Integer = 0
        For Each R As DataRow In Tabla.Rows
            ' Rows whose AFECTA_INV is 1 become entry options and rows with -1 become exit
            ' options. Any other value is skipped and appears in neither combo.
            If R("AFECTA_INV") = 1 Then
                Me.cboEntrada.Items.Add(R("CONCEPTO"))
                ReDim Preserve DocumentoPos(i)
                DocumentoPos(i) = R("CLAVE")
                i += 1
            ElseIf R("AFECTA_INV") = -1 Then
                Me.cboSalida.Items.Add(R("CONCEPTO"))
                ReDim Preserve DocumentoNeg(t)
                DocumentoNeg(t) = R("CLAVE")
                t += 1
            Else
            End If
        Next
        ' These locals shadow the public Entrada and Salida. They hold the saved concept texts,
        ' which are used only to preselect the combos.
        Dim Entrada As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "ES", "ENTRADA", "")
        Dim Salida As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "ES", "SALIDA", "")
        If Len(Entrada) > 0 Then BuscaEnCombo(Me.cboEntrada, Entrada)
        If Len(Salida) > 0 Then BuscaEnCombo(Me.cboSalida, Salida)
    End Sub

    ''' <summary>
    ''' Selects the first item that equals Buscar exactly. If no item matches, the current selection
    ''' is left as it was.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For i As Integer = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items.Item(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(cboEntrada.Text) = 0 Then
            MsgBox("Debe especificar el concepto de entrada al almácen.")
            cboEntrada.Select()
        ElseIf Len(cboSalida.Text) = 0 Then
            MsgBox("Debe especificar el concepto de salida al almácen.")
            cboSalida.Select()
        Else
            ' SelectedIndex maps back through the parallel arrays. For example, choosing the third
            ' exit concept yields DocumentoNeg(2).
            Entrada = DocumentoPos(cboEntrada.SelectedIndex)
            Salida = DocumentoNeg(cboSalida.SelectedIndex)
            Ok = True
            Me.Close()
            ' The concept text is stored rather than the key, so that BuscaEnCombo can reselect it
            ' by text on the next Load.
            EscribirDatosIni(AppPath() & "\Conf.ini", "ES", "ENTRADA", cboEntrada.Text)
            EscribirDatosIni(AppPath() & "\Conf.ini", "ES", "SALIDA", cboSalida.Text)
        End If
    End Sub
End Class
