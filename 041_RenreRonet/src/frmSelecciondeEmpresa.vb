''' <summary>
''' Lists companies from the EMPRESA1, EMPRESA2, … sections of Empresas.ini. When one is chosen by
''' double-click or Accept, it copies that company's RFC and database to Conf.ini, writes a
''' connection string and the company name there, and closes. New opens frmEmpresa and reloads the
''' list if that form reports Ok. Finalizar decides whether Close ends the application or only this
''' form.
''' </summary>
Public Class frmSelecciondeEmpresa
    Dim i As Double = 1
    Public Finalizar As Boolean = True

    Private Sub frmSelecciondeEmpresa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CargaEmpresas()

    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click

        Dim frm As New frmEmpresa
        frm.ShowDialog()

        If frm.Ok = True Then
            CargaEmpresas()
        End If

    End Sub

    Private Sub EligeEmpresa()
        Dim BD As String, servidor As String, contra As String
        Dim StrCnn As String
        Dim empresa As String
        Dim numemp As Integer
        Dim integrada As String

        ' The list position maps to a section number, so item 0 reads EMPRESA1. This holds only
        ' because CargaEmpresas adds sections in order.
        numemp = lstEmpresa.SelectedIndex + 1
        empresa = lstEmpresa.Text
        ' RFC is assigned before the empty-name check, so it changes even when the method exits
        ' early.
        RFC = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" & Trim(numemp), "RFC", "")

        If empresa = "" Then
            MsgBox("No se especifico el nombre de la empresa.")
            Exit Sub
        End If
        BD = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" & Trim(numemp), "BDS", "")
        servidor = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" & Trim(numemp), "SERVIDOR", "")
        contra = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" & Trim(numemp), "CONTRA", "")
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", RFC)
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "BDS", BD)

        integrada = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INTEGRADA", "")

        ' The connection uses the fixed login sa with the password stored in that company's
        ' section.
        StrCnn = "SERVER=" & servidor & ";database=" & BD & "; User ID=sa; Password=" & contra & ";"
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADENACONEXION", StrCnn)
        ' The name is stored with a leading space.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", " " & empresa)
        Me.Close()
    End Sub

    Private Sub lstEmpresa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEmpresa.DoubleClick

        If lstEmpresa.SelectedIndex = -1 Then Exit Sub

        EligeEmpresa()

    End Sub

    Private Sub CargaEmpresas()
        Dim empresa As String
        Dim i As Integer = 1

        lstEmpresa.Items.Clear()
        empresa = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" & Trim(i), "NOMBRE", "")
        ' Loading stops at the first section without NOMBRE, so a gap in numbering hides every
        ' company after it. The loop rereads EMPRESA1, and its last pass reads the empty section
        ' and adds nothing.
        While Len(empresa) > 0
            empresa = ObtenerDatosIni(AppPath() & "\Empresas.ini", "EMPRESA" & Trim(i), "NOMBRE", "")
            If Len(empresa) > 0 Then
                lstEmpresa.Items.Add(empresa)
            End If
            i = i + 1
        End While
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If lstEmpresa.SelectedIndex = -1 Then
            MsgBox("Debes seleccionar la Empresa a la que deseas entrar.")
            lstEmpresa.Select()
            Exit Sub
        End If

        EligeEmpresa()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        If Finalizar = True Then
            End
        Else
            Me.Close()
        End If
    End Sub

    Private Sub lstEmpresa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEmpresa.SelectedIndexChanged

    End Sub
End Class
