''' <summary>
''' Chooses the entry and exit document types of the unit conversions; they are kept in Conf.ini [CONVERSIONES]
''' ENTRADA and SALIDA (frmListadoAlmacen asks for them before the first conversion, process CONV).
''' </summary>
Public Class frmConceptosConversion
    Inherits System.Windows.Forms.Form
    Friend WithEvents cboEntrada As New System.Windows.Forms.ComboBox
    Friend WithEvents cboSalida As New System.Windows.Forms.ComboBox
    Friend WithEvents btnAceptar As New System.Windows.Forms.Button

    Public Sub New()
        ' The labels are local because nothing reads them after layout.
        Dim lblEntrada As New System.Windows.Forms.Label, lblSalida As New System.Windows.Forms.Label
        lblEntrada.SetBounds(12, 14, 80, 20) : lblEntrada.Text = "Entrada"
        lblSalida.SetBounds(12, 44, 80, 20) : lblSalida.Text = "Salida"
        ' DropDownList lets Text hold only a loaded key, so the INI can only receive a CLAVE read
        ' from DEF_DOCTOS.
        cboEntrada.SetBounds(100, 12, 200, 20) : cboEntrada.DropDownStyle = ComboBoxStyle.DropDownList
        cboSalida.SetBounds(100, 42, 200, 20) : cboSalida.DropDownStyle = ComboBoxStyle.DropDownList
        btnAceptar.SetBounds(220, 76, 80, 26) : btnAceptar.Text = "Aceptar"
        Me.ClientSize = New System.Drawing.Size(312, 112)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblEntrada, lblSalida, cboEntrada, cboSalida, btnAceptar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conceptos de conversión"
    End Sub

    Private Sub frmConceptosConversion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        ' With no connection both lists stay empty, so Aceptar can only refuse and the INI is left
        ' untouched.
        If Not con.Conexion(cn) Then Exit Sub
        ' One query fills both lists with the same keys, so nothing stops the same document from
        ' being chosen as entry and exit.
        For Each Row As DataRow In con.LeerSQL("SELECT CLAVE FROM DEF_DOCTOS WHERE TIPO = 'ALMACEN' ORDER BY CLAVE", cn).Rows
            cboEntrada.Items.Add(Row("CLAVE"))
            cboSalida.Items.Add(Row("CLAVE"))
        Next
        cn.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Or evaluates both sides; either list left unset blocks saving, so the two keys are
        ' always written together.
        If cboEntrada.SelectedIndex = -1 Or cboSalida.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debes elegir el documento de entrada y el de salida.", "", True, False, True)
            Exit Sub
        End If
        EscribirDatosIni(AppPath() & "\Conf.ini", "CONVERSIONES", "ENTRADA", cboEntrada.Text)
        EscribirDatosIni(AppPath() & "\Conf.ini", "CONVERSIONES", "SALIDA", cboSalida.Text)
        ' Closing by the title bar instead writes nothing, leaving whatever keys the INI held
        ' before.
        Me.Close()
    End Sub
End Class
