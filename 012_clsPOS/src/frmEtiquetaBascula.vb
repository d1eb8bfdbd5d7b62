' Edits the scale-label settings kept in the BASCULA section of Conf.ini in the application
' folder. On load, each control is filled from its key. Accept writes every control back,
' confirms, and closes the form. Close discards any edits. The two radio buttons decide whether
' PRECIO is stored as True or False, and they relabel the digit field to match.
Option Explicit On
Public Class frmEtiquetaBascula

    Private Sub frmEtiquetaBascula_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        txtCodigoI.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOI", "")
        txtCodigoF.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOF", "")
        txtPInicial.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOI", "")
        txtPFinal.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOF", "")
        chkValor.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "VALOR", False)
        txtDigitosIniciales.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOSINICIALES", "")
        ' When precio is True and radPrecio was not already checked, setting Checked raises
        ' radPrecio_CheckedChanged, which relabels lblLeer at load time.
        Dim precio As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "PRECIO", False)
        radPrecio.Checked = precio
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As System.EventArgs) Handles btnAceptar.Click
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOI", txtCodigoI.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOF", txtCodigoF.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOI", txtPInicial.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOF", txtPFinal.Texto)
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOSINICIALES", txtDigitosIniciales.Texto)
        ' CStr of a Boolean writes "True" or "False", the same text that the load handler reads
        ' back into Checked.
        EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "VALOR", CStr(chkValor.Checked))
        ' If neither radio button is checked, PRECIO is not written and keeps its previous value
        ' in the file.
        If radPeso.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "PRECIO", CStr(False))
        ElseIf radPrecio.Checked = True Then
            EscribirDatosIni(AppPath() & "\Conf.ini", "BASCULA", "PRECIO", CStr(True))
        End If
        Mensaje.Mensaje("Configuración de etiqueta de bascula registrada con éxito", "", True, False, True)
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each radio handler acts only when its own button becomes checked, so the unchecking of the
    ''' other button never overwrites lblLeer.
    ''' </summary>
    Private Sub radPeso_CheckedChanged(sender As Object, e As System.EventArgs) Handles radPeso.CheckedChanged
        If radPeso.Checked = True Then
            lblLeer.Text = "Digitos del peso"
        End If
    End Sub

    Private Sub radPrecio_CheckedChanged(sender As Object, e As System.EventArgs) Handles radPrecio.CheckedChanged
        If radPrecio.Checked = True Then
            lblLeer.Text = "Digitos del precio"
        End If
    End Sub

    Private Sub chkValor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkValor.CheckedChanged
    End Sub
End Class
