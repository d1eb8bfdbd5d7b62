' The ReportClass base loads the layout from the embedded resource that the overridden properties
' name, and every other member reaches into that loaded definition by position. Nothing here reads
' or filters data. Each section and parameter index therefore has to match the order the .rpt file
' itself keeps. Editing the layout, for example adding a section or reordering parameters, makes
' these properties return different objects without any compile error.
Option Strict Off
Option Explicit On

' Typed layout class of the RemisionBelmelia.rpt delivery note, in the shape of its siblings RemisionNordera,
' RemisionAltalix ... (the cached wrapper CachedRemisionBelmelia builds it).

Public Class RemisionBelmelia
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    
    ''' <summary>
    ''' The constructor only runs the base constructor; the layout comes from the resource named by
    ''' the properties below.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' ResourceName is the bare file name, and its setter ignores assignments, so the name cannot
    ''' be redirected at run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "RemisionBelmelia.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' NewGenerator is fixed at True; like the other overridden properties, any value assigned to
    ''' it is discarded.
    ''' </summary>
    Public Overrides Property NewGenerator() As [Boolean]
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' FullResourceName is the project's root namespace plus the file name. If either the namespace
    ''' or the .rpt file name changes, this string must be changed to match the embedded resource.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "RenreRo.net.RemisionBelmelia.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' There are seven sections, fetched by index 0 to 6 in the order the designer lists them. The
    ''' attributes hide them from the property grid and from designer serialization.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    
    ''' <summary>
    ''' Parameters are fetched by position: 0 is EMPRESA, 1 is TITULO and 2 is PERIODO. If a
    ''' parameter is inserted in the .rpt ahead of these, each property returns its neighbour.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_EMPRESA() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_TITULO() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_PERIODO() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
End Class
