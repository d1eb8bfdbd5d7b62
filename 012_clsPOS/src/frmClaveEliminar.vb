''' <summary>
''' Asks for a master key before a line item is edited or deleted, and checks it against the DATOS
''' section of Ticket.ini in the application folder. The Editar flag, set by the caller before the
''' form is shown, chooses both the captions set on load and whether the EDITAR or the ELIMINAR key
''' is compared.
''' </summary>
Public Class frmClaveEliminar

    ''' <summary>
    ''' Callers read Ok; Cerrar closes with DialogResult.Cancel, Aceptar closes only on the right key.
    ''' </summary>
    Public Ok As Boolean = False
    Public Editar As Boolean = False

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim Rest As String


        Dim Variable As String

        ' Editar=True compares the input against DATOS/EDITAR, otherwise against DATOS/ELIMINAR.
        If Editar = True Then
            Variable = "EDITAR"
        Else
            Variable = "ELIMINAR"
        End If

        ' A blank entry is refused before the file is read, and the form stays open.
        If Len(txtEliminar.Text) = 0 Then
            MsgBox("No has especificado la clave para " + UCase(Variable) + " partida.")
            txtEliminar.Focus()
            Exit Sub
        End If
        Dim IniFile As String
        IniFile = modPOS.AppPath()
        IniFile = IniFile + "\Ticket.ini"


        Rest = modPOS.ObtenerDatosIni(IniFile, "DATOS", Variable, "")

        ' The comparison is exact, so a mismatch keeps the form open with Ok unchanged.
        If Rest <> txtEliminar.Text Then
            MsgBox("La clave para " + UCase(Variable) + " partida es incorrecta.")
            txtEliminar.Focus()
            Exit Sub
        End If
        Ok = True
        Me.Close()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub frmClaveEliminar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Editar = True Then
            Me.Text = "Clave Maestra para Editar Partida"
            Me.Label8.Text = "Clave Maestra para Editar Partida"
        End If


    End Sub


End Class
