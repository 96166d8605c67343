Option Explicit On

Imports System.ComponentModel
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Enterprise
Imports CrystalDecisions.Shared

''' <summary>
''' Typed wrapper around the Cyvivo.rpt report compiled into this assembly. Creating it loads that
''' embedded layout rather than a file on disk.
''' </summary>
Public Class Cyvivo
    Inherits ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The setter ignores assigned values, so the resource name cannot be redirected at run time.
    ''' </summary>
    Public Overloads Overrides Property ResourceName() As String
        Get
            Return "Cyvivo.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overloads Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' This qualified name is used to find the embedded report, so it must change if the report
    ''' file or its namespace is renamed.
    ''' </summary>
    Public Overloads Overrides Property FullResourceName() As String
        Get
            Return "Torrivex.Cyvivo.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    <Browsable(False), _
  DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section indices follow the order of sections in the report definition. Adding or
            ' reordering sections in the designer shifts them.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), _
  DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), _
  DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), _
  DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), _
  DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class

''' <summary>
''' Cache-aware factory for Cyvivo. Each CreateReport call builds a fresh report instance.
''' </summary>
<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCyvivo
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overloads Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overloads Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The setter is ignored, so the timeout is always the library default.
    ''' </summary>
    Public Overloads Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' Do nothing
        End Set
    End Property

    Public Overloads Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As Cyvivo = New Cyvivo()
        ' Passing Site keeps the new report in the same container as this component.
        rpt.Site = Site
        Return rpt
    End Function

    Public Overloads Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        'The key will default to the request string if null is returned.
        'To customize the key, place logic here to return a string based on the RequestContext, which 
        'can be accessed via the request parameter.  RequestContext.ReportSource will return the
        'ReportDocument or the report name, and RequestContext.Locale, RequestContext.ParameterFields
        'and RequestContext.ReportPath can also be used to create the key. 

        Return key
    End Function
End Class
