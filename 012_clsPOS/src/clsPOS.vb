''' <summary>
''' Opens the point-of-sale windows: each method creates a form and shows it, either modeless with
''' Show or blocking with ShowDialog. The form chosen for the main touch screen, the cuts and the
''' parameters depends on boolean keys in the DATOS section of Conf.ini, which are read at each
''' call, so editing the file changes the next call. ID, Cancelar and the edit flag must be set
''' before Mostrar or Mostrar2018, which copy them into the new sale form. CorteY, CorteZ and
''' CorteQuanolia refuse to run while the form held in formPos is open, unless they are called with
''' Interno set.
''' </summary>
Public Class clsPOS
    ''' <summary>
    ''' Record number handed to the sale form, used only when editing or cancelling.
    ''' </summary>
    Property ID() As Long
        Get
            Return varID
        End Get
        Set(value As Long)
            varID = value
        End Set
    End Property

    ''' <summary>
    ''' Copied into the sale form by Mostrar and Mostrar2018; when true, those methods also pass ID.
    ''' </summary>
    Property Cancelar() As Boolean
        Get
            Return varCancelar
        End Get
        Set(value As Boolean)
            varCancelar = value
        End Set
    End Property

    ''' <summary>
    ''' Example: COMANDA False, SYSALOR2 False, TOUCH1366 False and TOUCH2018 True opens
    ''' frmPosTouch2 into formPosTouch2018.
    ''' </summary>
    Sub PosTouch()
        Dim Sysalor2 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SYSALOR2", False)
        Dim Comanda As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA", False)
        ' COMANDA takes precedence: when set, the table screens open and the SYSALOR2 and touch
        ' flags are ignored.
        If Comanda Then
            Dim Comanda2 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA2", False)
            ' COMANDA2 true opens frmMesas2, otherwise frmMesas opens.
            If Not Comanda2 Then
                formMesas = New frmMesas
                formMesas.Show()
            ElseIf Comanda2 Then
                formMesas2 = New frmMesas2
                formMesas2.Show()
            End If
        Else


            If Not Sysalor2 Then
                ' The variable TOUCH1336 holds the key TOUCH1366. It is tested first, so it wins
                ' when both touch keys are true.
                Dim TOUCH1336 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH1366", False)
                Dim TOUCH2018 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH2018", False)
                If TOUCH1336 Then
                    formPosTouch1366 = New frmPosTouch1366
                    formPosTouch1366.Show()

                ElseIf TOUCH2018 Then

                    formPosTouch2018 = New frmPosTouch2
                    formPosTouch2018.Show()
                Else
                    formPosTouch = New frmPosTouch
                    formPosTouch.Show()
                End If
            Else

                formPosTouch2 = New frmSysalor2
                formPosTouch2.Show()
            End If

        End If

    End Sub
    Sub Gartevik()
        Dim formGartevik = New frmEmpresa
        formGartevik.Show()
    End Sub

    Sub Pedidos()
        ' Reassigning the shared variable does not close an earlier instance; that window stays
        ' open but is no longer referenced here.
        formPedidos = New frmPedidos2
        formPedidos.Show()
    End Sub

    Sub Selrolin()
        formSelrolin = New frmPOSSelrolin
        formSelrolin.Show()
    End Sub
    Sub Bridaza()
        form19Hnos = New frm19Hnos
        form19Hnos.Show()
    End Sub

    Sub Zalnovik()
        formZalnovik = New frmZalnovik()
        formZalnovik.Show()
    End Sub

    Sub Listado()
        frmlstPOS = New frmListadoNotas
        frmlstPOS.Show()
    End Sub

    Sub Eliminadas()
        Dim formEliminadas = New frmListadoCancelados
        formEliminadas.Show()
    End Sub

    Sub Resumen()
        Dim formResumen = New frmReporteXDias
        formResumen.Show()
    End Sub

    Sub Ingresos()
        Dim formIngresos = New frmListadoIngresos
        formIngresos.Show()
        ' Clearing the local does not close the window, since a shown modeless form stays in
        ' Application.OpenForms until the user closes it.
        formIngresos = Nothing
    End Sub

    Sub Mostrar2018()
        formPos2024 = New frmPOS2024
        formPos2024.Editar = varEditar
        formPos2024.Cancelar = varCancelar
        ' ID is passed only for an edit or cancel, so for a new sale the form's ID keeps whatever
        ' it starts with.
        If varEditar = True Or varCancelar = True Then
            formPos2024.ID = varID
        End If
        formPos2024.Show()
    End Sub

    Sub Mostrar()
        formPos = New frmPOS
        formPos.Editar = varEditar
        formPos.Cancelar = varCancelar
        If varEditar = True Or varCancelar = True Then
            formPos.ID = varID
        End If
        formPos.Show()
    End Sub

    Sub ReporteCorteZ()
        Dim formHistorial = New frmHistoriaCorteZ()
        formHistorial.Show()
        formHistorial = Nothing
    End Sub

    Sub Politicas()
        Dim formPoliticas = New frmPoliticasOferta
        formPoliticas.Show()
        formPoliticas = Nothing
    End Sub

    Sub Politicas2021()
        Dim formPoliticas2021 = New frmPoliticasOferta2021
        formPoliticas2021.Show()
        formPoliticas2021 = Nothing
    End Sub

    ''' <summary>
    ''' Matches by Name, not by instance, so any open form with the same Name counts. The Boolean
    ''' comes back boxed as Object and callers compare it to True. Myform.Name is read without a
    ''' check, so callers test IsNothing first and rely on AndAlso to skip the call.
    ''' </summary>
    Function EstaAbierto(ByVal Myform As Form) As Object
        Dim IsAbierto As Boolean = False
        IsAbierto = False
        For Each f As Form In Application.OpenForms
            If Trim(f.Name) = Trim(Myform.Name) Then IsAbierto = True
        Next
        Return IsAbierto
    End Function

    Sub CorteY(Optional Interno As Boolean = False)
        ' Interno skips the guard. The guard looks only at formPos, so a window opened through
        ' Mostrar2018 into formPos2024 does not block.
        If Not Interno Then
            If Not IsNothing(formPos) AndAlso EstaAbierto(formPos) = True Then
                MsgBox("Primero debes cerrar el Punto de Venta")
                Exit Sub
            End If
        End If

        Dim Quanolia As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)
        Dim Altalix As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTALIX", False)
        ' QUANOLIA wins over ALTALIX. The Quanolia and default cut forms receive no Y/Z flag
        ' here, so CorteY and CorteZ open them identically.
        If Quanolia Then
            Dim formCorte As New frmCorteQuanolia
            formCorte.Show()
            formCorte = Nothing
        ElseIf Altalix Then
            Dim formCorte As New frmCorteAltalix
            ' The CORTEZ flag is the only difference from CorteZ: False here and True there.
            formCorte.CORTEZ = False
            formCorte.Show()
        Else
            Dim formCorte As New frmCorteZ
            formCorte.Show()
            formCorte = Nothing
        End If
    End Sub

    Sub CorteZ(Optional Interno As Boolean = False)
        If Not Interno Then
            If Not IsNothing(formPos) AndAlso EstaAbierto(formPos) = True Then
                MsgBox("Primero debes cerrar el Punto de Venta")
                Exit Sub
            End If
        End If


        ' This is the same selection as CorteY, so only the Altalix branch behaves differently.
        Dim Quanolia As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)
        Dim Altalix As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTALIX", False)
        If Quanolia Then
            Dim formCorte As New frmCorteQuanolia
            formCorte.Show()
            formCorte = Nothing
        ElseIf Altalix Then
            Dim formCorte As New frmCorteAltalix
            formCorte.CORTEZ = True
            formCorte.Show()
        Else
            Dim formCorte As New frmCorteZ
            formCorte.Show()
            formCorte = Nothing
        End If


    End Sub
    Sub CorteY2020()
        Dim formCorteCOVID19 = New frmCorteY2020()
        ' ShowDialog blocks the caller until this window closes.
        formCorteCOVID19.ShowDialog()
    End Sub
    Sub CorteY2019()
        Dim formCorte = New frmCorteY2019()
        formCorte.ShowDialog()
    End Sub


    Sub CorteZ2019()
        Dim formCorte = New frmCorteZ2019
        formCorte.ShowDialog()
    End Sub

    ''' <summary>
    ''' Skips Conf.ini and the formPos guard; the caller decides between Y and Z.
    ''' </summary>
    Sub CorteAltalix(ByVal CorteZ As Boolean)
        Dim formCorte = New frmCorteAltalix
        formCorte.CORTEZ = CorteZ
        formCorte.ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses the same guard as CorteY, but it opens the Quanolia form whatever the QUANOLIA key
    ''' says.
    ''' </summary>
    Sub CorteQuanolia(Optional Interno As Boolean = False)
        If Not Interno Then
            If Not IsNothing(formPos) AndAlso EstaAbierto(formPos) = True Then
                MsgBox("Primero debes cerrar el Punto de Venta")
                Exit Sub
            End If
        End If
        Dim formCorte = New frmCorteQuanolia()
        formCorte.Show()
        formCorte = Nothing
    End Sub

    Sub CorteFinal()
        Dim formCorteFinal = New frmCorteFinal()
        formCorteFinal.Show()
        formCorteFinal = Nothing
    End Sub

    Sub Parametros()
        Dim Imprime2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
        ' Exit Sub keeps the default parameters form from opening as well.
        If Imprime2020 Then
            Dim formParametros = New frmParametrosPOS2020
            formParametros.Show()
            formParametros = Nothing
            Exit Sub
        End If
        Dim formParamNew = New frmParametrosPOS
        formParamNew.Show()
        formParamNew = Nothing
    End Sub

    Sub ParametrosModal()
        Dim formParam = New frmParametrosPOS
        formParam.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' the dialog returns.
        formParam.Dispose()
        formParam = Nothing
    End Sub

    ''' <summary>
    ''' Each new clsPOS calls DatosINI and then CargarDatosEmpresa before any of its methods can
    ''' run.
    ''' </summary>
    Sub New()
        DatosINI()
        CargarDatosEmpresa()
    End Sub


End Class
