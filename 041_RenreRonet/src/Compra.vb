''' <summary>
''' Binds a Crystal Reports layout that is embedded in the assembly to a typed class, so callers can
''' reach its sections and parameters through properties instead of raw indexes. The engine finds
''' the layout through the resource-name properties. Their setters discard writes, so those values
''' are fixed. Each section and parameter property looks up its object by position in the loaded
''' definition. A maintainer must keep these indexes in the same order as the .rpt file, because
''' reordering sections or parameters there changes what each property returns.
''' </summary>
Public Class Compra
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

	Public Overrides Property ResourceName() As String
		Get
			' This is the short name of the embedded layout, and FullResourceName gives the same
			' file with its namespace prefix.
			Return "Compra.rpt"
		End Get
        Set
            'Do nothing
        End Set
	End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set
            'Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' This must match the manifest name of the embedded .rpt, which is the root namespace
            ' plus the file name. If either changes, the report can no longer be located until
            ' this string is updated.
            Return "RenreRo.net.Compra.rpt"
        End Get
        Set
            'Do nothing
        End Set
	End Property

	''' <summary>
	''' Browsable(False) hides the property from the property grid, and Hidden stops the designer
	''' from serializing it, because its value comes from the loaded layout rather than from
	''' settings.
	''' </summary>
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Parameter_EMPRESA() As CrystalDecisions.Shared.IParameterField
		Get
			' Parameters are fetched by position, so 0, 1 and 2 map to EMPRESA, TITULO and PERIODO
			' only while the .rpt declares them in that order.
			Return Me.DataDefinition.ParameterFields(0)
		End Get
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Parameter_TITULO() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(1)
		End Get
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Parameter_PERIODO() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(2)
		End Get
	End Property

End Class
