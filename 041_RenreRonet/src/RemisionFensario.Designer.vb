Option Strict On
Option Explicit On

Public Class RemisionFensario
  Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
  
  Public Overrides Property ResourceName() As String
    Get
      Return "RemisionFensario.rpt"
    End Get
    Set
      'Do nothing
    End Set
  End Property
  
  Public Overrides Property NewGenerator() As Boolean
    Get
      Return true
    End Get
    Set
      'Do nothing
    End Set
  End Property
  
  Public Overrides Property FullResourceName() As String
    Get
      Return "RenreRo.net.RemisionFensario.rpt"
    End Get
    Set
      'Do nothing
    End Set
  End Property
  
'<summary>
'CrystalReport section getter
'</summary>
  <System.ComponentModel.Browsable(false),  _
  System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(0)
    End Get
  End Property
  
'<summary>
'CrystalReport section getter
'</summary>
  <System.ComponentModel.Browsable(false),  _
  System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(1)
    End Get
  End Property
  
'<summary>
'CrystalReport section getter
'</summary>
  <System.ComponentModel.Browsable(false),  _
  System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(2)
    End Get
  End Property
  
'<summary>
'CrystalReport section getter
'</summary>
  <System.ComponentModel.Browsable(false),  _
  System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(3)
    End Get
  End Property
  
'<summary>
'CrystalReport section getter
'</summary>
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
  System.ComponentModel.Browsable(false)>  _
  Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(4)
    End Get
  End Property
  
  '<summary>
  'CrystalReport report parameter EMPRESA getter
  '</summary>
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
  System.ComponentModel.Browsable(false)>  _
  Public ReadOnly Property Parameter_EMPRESA() As CrystalDecisions.Shared.IParameterField
    Get
      Return Me.DataDefinition.ParameterFields(0)
    End Get
  End Property
  
  '<summary>
  'CrystalReport report parameter TITULO getter
  '</summary>
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
  System.ComponentModel.Browsable(false)>  _
  Public ReadOnly Property Parameter_TITULO() As CrystalDecisions.Shared.IParameterField
    Get
      Return Me.DataDefinition.ParameterFields(1)
    End Get
  End Property
  
  '<summary>
  'CrystalReport report parameter PERIODO getter
  '</summary>
  <System.ComponentModel.Browsable(false),  _
  System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public ReadOnly Property Parameter_PERIODO() As CrystalDecisions.Shared.IParameterField
    Get
      Return Me.DataDefinition.ParameterFields(2)
    End Get
  End Property
  
End Class

<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions),"report.bmp")>  _
Public Class CachedRemisionFensario
    Inherits System.ComponentModel.Component
	Implements CrystalDecisions.ReportSource.ICachedReport
	
	Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
		Get
			Return true
		End Get
		Set
		End Set
    End Property
	
	Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
		Get
			Return false
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
		Get
			Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
		Dim rptDoc As RemisionFensario = New RemisionFensario()

		rptDoc.Site = Site

		Return rptDoc
    End Function
	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
		Dim key As String = Nothing

		Return key
    End Function

End Class
