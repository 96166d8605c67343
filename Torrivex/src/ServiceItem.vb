''' <summary>
''' Holds a read-only ID, name and billing category ID that only the constructor sets. ToString
''' returns the name, so controls that show items through ToString, such as list boxes, display the
''' name.
''' </summary>
Public Class ServiceItem

    Private _ID As Integer
    Private _Name As String
    Private _billingcategoryID As Integer

    Public ReadOnly Property ID As Integer
        Get
            Return _ID
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property BillingCategoryID As Integer
        Get
            Return _billingcategoryID
        End Get
    End Property

    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal billingcategoryID As Integer)
        _ID = ID
        _Name = Name
        _billingcategoryID = billingcategoryID
    End Sub

    Public Overrides Function ToString() As String
        Return _Name
    End Function

End Class
