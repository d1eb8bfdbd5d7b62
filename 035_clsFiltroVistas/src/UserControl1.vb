''' <summary>
''' Lets a user build one filter condition on a single field: the host sets Campo and TipoCampo, the
''' user picks a criterion from cboFiltro and enters one or two values or a true/false choice, and
''' the host reads Criterio, Valor and Valor2. Setting TipoCampo runs Configura, which sets up the
''' input boxes for that type, refills the criteria list and selects its blank first item. Criterion
''' changes, option changes and the input boxes' txtLostFocus events each run RegresaValores.
''' RegresaValores copies the screen into the backing fields, so the properties show the state as of
''' the last such call.
''' </summary>
Public Class UserControl1
    ''' <summary>
    ''' Backing fields for the public properties. RegresaValores also overwrites auxCriterio,
    ''' auxValor and auxValor2, so a value set through a property lasts only until the next event
    ''' that runs it.
    ''' </summary>
    Private auxCampo As String
    Private auxTipoCampo As TCampo
    Private auxValor As String
    Private auxValor2 As String
    Private auxCriterio As String

    ''' <summary>
    ''' Each name in the second group has the same number as one in the first, so TipoCampo =
    ''' tcFecha takes exactly the same branches as Fecha everywhere below.
    ''' </summary>
    Public Enum TCampo
        Cadena = 1
        Numero = 2
        Fecha = 3
        Booleano = 4
        ' The same types under the names 013 frmSmartView uses.
        tcCaracter = 1
        tcNumerico = 2
        tcFecha = 3
        tcLogico = 4
    End Enum

    Public Property Campo() As String
        Set(ByVal value As String)
            auxCampo = value
            ' Campo is only shown in lblCampo; no other code here reads it.
            lblCampo.Text = auxCampo
        End Set
        Get
            Return auxCampo
        End Get
    End Property

    Public Property TipoCampo() As TCampo
        Set(ByVal value As TCampo)
            auxTipoCampo = value
            ' Assigning this again, even with the same type, rebuilds the list and sets the
            ' criterion back to the blank item.
            Configura()
        End Set
        Get
            Return auxTipoCampo
        End Get
    End Property

    Public Property Valor() As String
        Set(ByVal value As String)
            auxValor = value
        End Set
        Get
            Return auxValor
        End Get
    End Property

    Public Property Criterio() As String
        Set(ByVal value As String)
            auxCriterio = value
        End Set
        Get
            Return auxCriterio
        End Get
    End Property

    Public Property Valor2() As String
        Set(ByVal value As String)
            auxValor2 = value
        End Set
        Get
            Return auxValor2
        End Get
    End Property

    ''' <summary>
    ''' Hides the true/false options, then sets the boxes' mode and starting value and refills
    ''' cboFiltro for the current type. For a number outside the four types, cboFiltro is left as it
    ''' was. Items.Clear leaves no selection, so the final SelectedIndex = 0 raises
    ''' SelectedIndexChanged. Its handler then hides both boxes and runs RegresaValores before
    ''' Configura returns.
    ''' </summary>
    Private Sub Configura()
        optVerdadero.Visible = False
        optFalso.Visible = False
        txtInicial.Visible = True
        If auxTipoCampo = TCampo.Cadena Then
            ' configurando control de entrada
            txtInicial.ButtonVisible = False
            txtFinal.ButtonVisible = False
            txtFinal.Visible = False

            ' configurando caja de texto
            txtInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
            txtInicial.Texto = ""

            ' Configurando combobox
            With cboFiltro
                .Items.Clear()
                .Items.Add("")
                .Items.Add("Que comience con")
                .Items.Add("Que contenga")
                .Items.Add("Que sea igual a")
                .DropDownStyle = ComboBoxStyle.DropDownList
                .SelectedIndex = 0
            End With
        Else
            ' Both boxes start at the current date. Whether txtFinal shows is left to the
            ' selection handler, which shows it only for item 4, Periodo Comprendido.
            If auxTipoCampo = TCampo.Fecha Then
                ' configura los controles de entrada
                txtInicial.ButtonVisible = True
                txtFinal.ButtonVisible = True

                ' configurando caja de texto
                txtInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
                txtFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha

                txtInicial.Fecha = Date.Now()
                txtFinal.Fecha = Date.Now()

                With cboFiltro
                    .Items.Clear()
                    .Items.Add("")
                    .Items.Add("Igual a")
                    .Items.Add("Mayor o Igual a")
                    .Items.Add("Menor o Igual a")
                    .Items.Add("Periodo Comprendido")
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .SelectedIndex = 0
                End With

            Else
                ' Item 6, En el rango de, is the only number criterion that later shows txtFinal
                ' for the upper bound.
                If auxTipoCampo = TCampo.Numero Then
                    ' configura los controles de entrada
                    txtInicial.ButtonVisible = False
                    txtFinal.ButtonVisible = False

                    ' configurando caja de texto
                    txtInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
                    txtInicial.Valor = 0
                    txtFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numeros
                    txtFinal.Valor = 0
                    txtFinal.Visible = False

                    ' Configurando combobox
                    With cboFiltro
                        .Items.Clear()
                        .Items.Add("")
                        .Items.Add("Igual a")
                        .Items.Add("Mayor a")
                        .Items.Add("Mayor o Igual a")
                        .Items.Add("Menor a")
                        .Items.Add("Menor o Igual a")
                        .Items.Add("En el rango de")
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .SelectedIndex = 0
                    End With
                Else
                    ' No text box is used for this type. The options stay hidden until a criterion
                    ' other than the blank item is chosen.
                    If auxTipoCampo = TCampo.Booleano Then
                        ' configura los controles de entrada
                        txtInicial.Visible = False
                        txtFinal.Visible = False
                        optVerdadero.Visible = False
                        optFalso.Visible = False

                        ' Configurando combobox
                        With cboFiltro
                            .Items.Clear()
                            .Items.Add("")
                            .Items.Add("Sea Igual a")
                            .DropDownStyle = ComboBoxStyle.DropDownList
                            .SelectedIndex = 0
                        End With
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cboFiltro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiltro.SelectedIndexChanged
        ' Item 0 is the blank entry for every type, so it hides both boxes. Any other item shows
        ' txtInicial, except for Booleano. For example, Numero item 6 shows both boxes, while item
        ' 2 shows only txtInicial.
        If cboFiltro.SelectedIndex = 0 Then
            txtInicial.Visible = False
            txtFinal.Visible = False
        Else
            If auxTipoCampo <> TCampo.Booleano Then
                txtInicial.Visible = True
            End If
        End If

        If auxTipoCampo = TCampo.Numero Then
            If cboFiltro.SelectedIndex = 6 Then
                txtFinal.Visible = True
            Else
                txtFinal.Visible = False
            End If
        Else
            If auxTipoCampo = TCampo.Fecha Then
                If cboFiltro.SelectedIndex = 4 Then
                    txtFinal.Visible = True
                Else
                    txtFinal.Visible = False
                End If
            Else
                If auxTipoCampo = TCampo.Booleano Then
                    If cboFiltro.SelectedIndex = 0 Then
                        optVerdadero.Visible = False
                        optFalso.Visible = False
                    Else
                        optVerdadero.Visible = True
                        optFalso.Visible = True
                    End If
                End If
            End If
        End If

        ' Runs after visibility is settled, so Criterio takes the newly chosen item's text at once
        ' rather than waiting for a lost-focus event.
        RegresaValores()

    End Sub

    ''' <summary>
    ''' Public so the host can refresh the properties before reading them. Criterio takes the item
    ''' text, e.g. "Que contenga", and is blank for item 0. Valor2 is written only for Fecha and
    ''' Numero and keeps its last value for the other types.
    ''' </summary>
    Public Sub RegresaValores()
        auxCriterio = cboFiltro.Text
        If auxTipoCampo = TCampo.Booleano Then
            ' si es boolean
            If cboFiltro.SelectedIndex > 0 Then
                If optVerdadero.Checked Then
                    auxValor = "1"
                Else
                    If optFalso.Checked Then
                        auxValor = "0"
                    End If
                End If
            Else
                auxValor = ""
            End If
        Else
            If auxTipoCampo = TCampo.Cadena Then
                auxValor = txtInicial.Texto
            Else
                If auxTipoCampo = TCampo.Fecha Then
                    ' CStr formats both dates with the current culture, so anyone parsing Valor
                    ' and Valor2 needs that culture. Both are filled even when only one date is
                    ' used.
                    auxValor = CStr(txtInicial.Fecha)
                    auxValor2 = CStr(txtFinal.Fecha)
                Else
                    If auxTipoCampo = TCampo.Numero Then
                        ' Valor2 is filled even while txtFinal is hidden. It then holds txtFinal's
                        ' last value, 0 right after Configura, for single-value criteria.
                        auxValor = CStr(txtInicial.Valor)
                        auxValor2 = CStr(txtFinal.Valor)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub optNoI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RegresaValores()
    End Sub

    Private Sub optVerdadero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVerdadero.CheckedChanged
        RegresaValores()
    End Sub


    Private Sub optFalso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFalso.CheckedChanged
        RegresaValores()
    End Sub

    Private Sub txtInicial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInicial.Load

    End Sub

    ''' <summary>
    ''' Typed text reaches Valor only through this event, a criterion or option change, or a direct
    ''' RegresaValores call. Reading the properties before any of these returns the earlier value.
    ''' </summary>
    Private Sub txtInicial_txtLostFocus() Handles txtInicial.txtLostFocus
        RegresaValores()
    End Sub

    ''' <summary>
    ''' The upper bound reaches Valor2 the same way, when this event fires on txtFinal.
    ''' </summary>
    Private Sub txtFinal_txtLostFocus() Handles txtFinal.txtLostFocus
        RegresaValores()
    End Sub

    Private Sub txtFinal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFinal.Load

    End Sub

    Private Sub UserControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
