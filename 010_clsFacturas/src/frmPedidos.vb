' Declares the frmPedidos form's disposal override, its event-bound controls and print document, a
' block of private and public state fields, and a constructor that calls InitializeComponent.
Imports clsFacturas.clsMovimientos
Imports clsFacturas.clsDoctoVenta
Imports clsFacturas.clsProductos
Imports clsFacturas.clsConsultas

Imports System.Net.Dns
Imports System.Data.SqlClient
Imports clsFacturas.clsMinv

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPedidos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Form disposal run even if disposing the component container
        ' throws.
        Try
            ' Components are released only on explicit disposal (disposing True) and only when the
            ' container exists; finalization skips them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these members'
    ''' events.
    ''' </summary>
    Friend WithEvents btnExtras As System.Windows.Forms.Button
    Friend WithEvents imgSync As System.Windows.Forms.PictureBox
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

  ''' <summary>
  ''' A VB upper bound of 10 gives eleven slots, indices 0 through 10, each Nothing until assigned.
  ''' </summary>
  Private Doctos(10) As Documentos
  Private IniciarEdicion As Boolean
  Private DesctoAnterior As Double
  Private Renglon As Integer
  Private Columna As Integer
  ''' <summary>
  ''' Booleans default to False anyway, so these initializers only make the starting state explicit.
  ''' </summary>
  Private PV As Boolean = False
  Private ID As Long

  Private PrecioPOS As Boolean
  Private CapturarDesctoCabeza As Boolean = False
  Private CapturarDesctoPartidas As Boolean = False
  Private CapturaIVA As Boolean = False
  Private AfectaCtoPromedio As Boolean = False
  Private AfectaUltCosto As Boolean = False
  Private CapturaVendedor As Boolean = False
  Private SePuedeCancelar As Boolean
  Private PRECIO_CABEZA As Boolean
  Private MODIFICAR_PRECIOS As Boolean
  Private LISTA_PRECIOS As Integer

  ''' <summary>
  ''' Public fields let a caller set these values directly on the form instance.
  ''' </summary>
  Public Editar As Boolean
  Public Cancelar As Boolean
  Public Concepto As String
  Public Serie As String
  Public Folio As Long
  Public Tipo As String
  Public Familia As String
  Public strTipo As String
  Private strEnlace As String

  Private RengloPrecios As Integer
  Private strCodigoPrecios As String
  Private strDescripcionPrecios As String

  Private IDP As Long

  ''' <summary>
  ''' InitializeComponent runs first so the designer-built controls exist before anything else
  ''' touches them.
  ''' </summary>
  Public Sub New()
      InitializeComponent()
  End Sub

End Class
