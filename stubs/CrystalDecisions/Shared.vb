' Stand-in for Crystal Reports' CrystalDecisions.Shared types (an outside report renderer no registry serves):
' only the export format names, the options type and the request context that the program names.
Namespace CrystalDecisions.[Shared]
    Public Enum ExportFormatType
        PortableDocFormat
        ExcelRecord
    End Enum

    ''' <summary>Named only in a ToolboxBitmap attribute.</summary>
    Public Class ExportOptions
    End Class

    ''' <summary>Named only as the parameter type of ICachedReport.GetCustomizedCacheKey.</summary>
    Public Class RequestContext
    End Class

    ''' <summary>The type of a report field, as DatabaseFieldDefinition.ValueType gives it.</summary>
    Public Enum FieldValueType
        UnknownField
        Int16sField
        Int32sField
        NumberField
        BooleanField
        DateTimeField
        StringField
        BlobField
    End Enum
End Namespace
