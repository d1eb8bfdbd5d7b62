' Adds a row to the VENDEDORES table, or edits an existing one, through a small form. The caller
' sets Editar and Clave before showing the form, and Load then runs Cargar, which fetches the row
' by CLAVE in edit mode. Aceptar validates both fields, builds a one-row table and sends it to
' Grabar for a new seller or to Modificar for an existing one. Nuevo clears the fields for another
' entry.
Imports clsConexiones

Public Class frmUsuarios
#Region "Declaraciones"
  ''' <summary>
  ''' Must be set before the form loads, because Cargar reads it only once, from the Load event.
  ''' </summary>
  Public Editar As Boolean
  ''' <summary>
  ''' Key of the seller to fetch, used only by Cargar when Editar is True.
  ''' </summary>
  Public Clave As String
#End Region

  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub

  Private Sub Cargar()
    If Editar Then
      Dim Tabla As New DataTable
      Dim oConn As New clsConexiones.clsConexiones
      Dim sQlConNT As New SqlClient.SqlConnection
      ' If the connection fails, loading ends with no message and the fields are left untouched.
      If Not oConn.Conexion(sQlConNT) Then
        Exit Sub
      End If
      Tabla = oConn.Leer("VENDEDORES", "CLAVE", Clave, sQlConNT, "", "", "", "", "")
      sQlConNT.Close()
      ' With no matching row, the fields stay as they were and txtClave stays editable.
      If Tabla.Rows.Count > 0 Then
        Dim r_Fila As DataRow
        r_Fila = Tabla.Rows.Item(0)
        txtClave.Texto = CStr(r_Fila.Item("CLAVE"))
        ' Locking the key keeps txtClave.Texto equal to the loaded key, which Aceptar passes to
        ' Modificar to pick the row to update.
        txtClave.Enabled = False
        txtDescripcion.Texto = CStr(r_Fila.Item("NOMBRE"))
      End If
    End If
  End Sub

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    If txtClave.Texto = "" Then
      modPOS.Mensaje.Mensaje("No has especificado la clave del vendendor.", "", True, False, True)
      txtClave.Enfoca()
      Exit Sub
    End If

    If txtDescripcion.Texto = "" Then
      modPOS.Mensaje.Mensaje("No has especificado el nombre del vendendor.", "", True, False, True)
      txtDescripcion.Enfoca()
      Exit Sub
    End If

    Dim Conxn As New clsConexiones.clsConexiones
    Dim SqlConn As New SqlClient.SqlConnection

    If Not Conxn.Conexion(SqlConn) Then
      Exit Sub
    End If

    Dim cClases As New clsCrearTablas.clsCrearTablas
    Dim Tabla As DataTable
    Tabla = cClases.TablaVendedores(Editar)

    Dim r_Fila As DataRow
    r_Fila = Tabla.NewRow

    ' For edits, CLAVE is left out of the row and the key reaches Modificar as its match value
    ' instead. Every save writes COMISION as 0.
    If Not Editar Then
      r_Fila("CLAVE") = txtClave.Texto
    End If
    r_Fila("NOMBRE") = txtDescripcion.Texto
    r_Fila("COMISION") = 0

    Tabla.Rows.Add(r_Fila)

    Dim iError As Integer = 0

    If Not Editar Then
      iError = Conxn.Grabar("VENDEDORES", Tabla, SqlConn)
    Else
      iError = Conxn.Modificar(Tabla, "VENDEDORES", "CLAVE", txtClave.Texto, SqlConn, True, True)
    End If

    SqlConn.Close()
    cClases = Nothing

    ' Only a positive result from Grabar or Modificar gets a message and disables Aceptar;
    ' otherwise Aceptar stays enabled.
    If iError > 0 Then
      btnAceptar.Enabled = False
      If Editar Then
        MsgBox("Vendedor editado con éxito")
      Else
        MsgBox("Vendedor registrado con éxito")
        ' Only a successful insert enables Nuevo. Nuevo then clears both fields and enables
        ' Aceptar again.
        btnNuevo.Enabled = True
      End If
    End If
  End Sub

  Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
    txtClave.Texto = ""
    txtDescripcion.Texto = ""
    txtClave.Focus()
    btnAceptar.Enabled = True
    btnNuevo.Enabled = False
  End Sub

  Private Sub frmVendedores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    ' Enter is swallowed and replaced with a Tab, so it moves focus to the next control.
    If e.KeyChar = ChrW(Keys.Return) Then
      e.Handled = True
      SendKeys.Send("{TAB}")
    End If
  End Sub

  Private Sub frmVendedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.Cargar()
  End Sub

  Private Sub Label3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label3.Click

  End Sub

  Private Sub btnImagen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImagen.Click

  End Sub

  Private Sub Img1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Img1.Click

  End Sub
End Class
