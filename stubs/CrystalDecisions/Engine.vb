' Stand-in for Crystal Reports' CrystalDecisions.CrystalReports.Engine (an outside report renderer no registry
' serves). Nothing is rendered: a ReportDocument keeps the template file name that Load gives it and the tables
' that SetDataSource gives it, and ExportToDisk writes those rows as plain tab-separated text (whatever the format
' asked for). A template that holds an XML schema (DataSet.WriteXmlSchema) gives the report's table layout
' (Database.Tables(n).Fields); a missing or other .rpt file is accepted and has no layout of its own.
Imports System.ComponentModel
Imports System.IO
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Inherits Component

        Private _fileName As String
        Private _layout As DataSet
        Private ReadOnly _tables As New List(Of DataTable)
        Private ReadOnly _definition As New ReportDefinition()

        ''' <summary>Raised when SetDataSource gives new data, so a viewer showing this report shows it.</summary>
        Friend Event DataChanged As EventHandler

        Friend ReadOnly Property FileName As String
            Get
                Return _fileName
            End Get
        End Property

        Friend ReadOnly Property Tables As List(Of DataTable)
            Get
                Return _tables
            End Get
        End Property

        Public Sub Load(ByVal filename As String)
            _fileName = filename
            _layout = Nothing
            If File.Exists(filename) Then
                Try
                    Dim layout As New DataSet()
                    layout.ReadXmlSchema(filename)
                    _layout = layout
                Catch ex As Exception
                    _layout = Nothing
                End Try
            End If
        End Sub

        ''' <summary>True from Load until Close.</summary>
        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return _fileName IsNot Nothing
            End Get
        End Property

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            _tables.Clear()
            If dataTable IsNot Nothing Then _tables.Add(dataTable)
            RaiseEvent DataChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            _tables.Clear()
            If dataSet IsNot Nothing Then _tables.AddRange(dataSet.Tables.Cast(Of DataTable)())
            RaiseEvent DataChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The template's tables when it holds a schema, else the tables of the data given.</summary>
        Public ReadOnly Property Database As Database
            Get
                If _layout IsNot Nothing AndAlso _layout.Tables.Count > 0 Then Return New Database(_layout.Tables.Cast(Of DataTable)())
                Return New Database(_tables)
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return _definition
            End Get
        End Property

        ''' <summary>Writes the report's rows to the file as tab-separated text: a header line of column names,
        ''' then one line a row; tables after the first follow a blank line.</summary>
        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            Using writer As New StreamWriter(fileName, False)
                For i As Integer = 0 To _tables.Count - 1
                    If i > 0 Then writer.WriteLine()
                    Dim table As DataTable = _tables(i)
                    writer.WriteLine(String.Join(vbTab, table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
                    For Each row As DataRow In table.Rows
                        If row.RowState = DataRowState.Deleted Then Continue For
                        writer.WriteLine(String.Join(vbTab, row.ItemArray.Select(Function(v) Convert.ToString(v))))
                    Next
                Next
            End Using
        End Sub

        ''' <summary>No printer is driven by this stand-in: the call does nothing.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
        End Sub

        ''' <summary>Lets go of the template and the data.</summary>
        Public Sub Close()
            _fileName = Nothing
            _layout = Nothing
            _tables.Clear()
        End Sub
    End Class

    ''' <summary>A report compiled into the program; the program's subclass names its embedded template.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class Section
    End Class

    Public Class Database
        Private ReadOnly _tables As New List(Of Table)

        Friend Sub New(ByVal tables As IEnumerable(Of DataTable))
            For Each t As DataTable In tables
                _tables.Add(New Table(t))
            Next
        End Sub

        Public ReadOnly Property Tables As List(Of Table)
            Get
                Return _tables
            End Get
        End Property
    End Class

    Public Class Table
        Private ReadOnly _fields As New DatabaseFieldDefinitions()

        Friend Sub New(ByVal table As DataTable)
            For Each c As DataColumn In table.Columns
                _fields.Add(New DatabaseFieldDefinition(c.ColumnName, DatabaseFieldDefinition.ValueTypeOf(c.DataType)))
            Next
        End Sub

        Public ReadOnly Property Fields As DatabaseFieldDefinitions
            Get
                Return _fields
            End Get
        End Property
    End Class

    Public Class DatabaseFieldDefinitions
        Inherits List(Of DatabaseFieldDefinition)
    End Class

    Public Class DatabaseFieldDefinition
        Private ReadOnly _name As String
        Private ReadOnly _valueType As FieldValueType

        Friend Sub New(ByVal name As String, ByVal valueType As FieldValueType)
            _name = name
            _valueType = valueType
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property ValueType As FieldValueType
            Get
                Return _valueType
            End Get
        End Property

        Friend Shared Function ValueTypeOf(ByVal type As Type) As FieldValueType
            Select Case Type.GetTypeCode(type)
                Case TypeCode.Int16, TypeCode.Byte, TypeCode.SByte : Return FieldValueType.Int16sField
                Case TypeCode.Int32, TypeCode.UInt16 : Return FieldValueType.Int32sField
                Case TypeCode.Int64, TypeCode.UInt32, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Return FieldValueType.NumberField
                Case TypeCode.Boolean : Return FieldValueType.BooleanField
                Case TypeCode.DateTime : Return FieldValueType.DateTimeField
                Case TypeCode.String : Return FieldValueType.StringField
            End Select
            If type Is GetType(Byte()) Then Return FieldValueType.BlobField
            Return FieldValueType.UnknownField
        End Function
    End Class
End Namespace
