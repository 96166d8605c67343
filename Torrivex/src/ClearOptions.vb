''' <summary>
''' Wraps one row's image file, billing category ID and description, read once in the constructor;
''' ToString returns the description, so list controls holding these objects show it.
''' </summary>
Public Class ClearOptions
    Dim _ImageFile As String
    Dim _BillingCategoryID As Integer
    Dim _Description As String

    Public Sub New(ByVal Row As DataRow)
        _ImageFile = Row.Item("ImageFile")
        _BillingCategoryID = Row.Item("BillingCategoryID")
        _Description = Row.Item("Description")
    End Sub

    Public ReadOnly Property ImageFile() As String
        Get
            Return _ImageFile
        End Get
    End Property

    Public ReadOnly Property BillingCategoryID() As Integer
        Get
            Return _BillingCategoryID
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _Description
    End Function
End Class
