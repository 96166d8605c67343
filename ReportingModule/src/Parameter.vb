''' <summary>
''' Holds one report parameter: its ID and name, its kind, the prompt for the user, a query with ID
''' and name column names, and the chosen Value with a separate DisplayValue. Factory.GetParameter
''' fills everything except the two values, and ParameterForm sets those once the user confirms.
''' </summary>
Public Class Parameter

#Region "Properties"

    Private className As String
    Private classType As TypeofParam
    Private classValue As String
    Private classID As Integer
    Private classPrompt As String
    Private classQuery As String
    Private classIDColumn As String
    Private classNameColumn As String

    Public Property ID() As Integer
        Get
            Return classID
        End Get
        Set(ByVal Value As Integer)
            classID = Value
        End Set
    End Property

    Public Property name() As String
        Get
            Return className
        End Get

        Set(ByVal Value As String)
            className = Value
        End Set
    End Property

    ''' <summary>
    ''' Factory.GetParameter only ever stores one of the four TypeofParam members here.
    ''' </summary>
    Public Property type() As TypeofParam
        Get
            Return classType

        End Get
        Set(ByVal Value As TypeofParam)
            classType = Value
        End Set
    End Property

    ''' <summary>
    ''' Value is a string for every parameter type. Dates are stored as yyyy-MM-dd, the form both
    ''' databases compare dates in.
    ''' </summary>
    Public Property Value() As String
        Get
            Return classValue
        End Get
        Set(ByVal Value As String)
            classValue = Value
        End Set


    End Property

    ''' <summary>
    ''' Differs from Value only for combo-box choices, where Value holds the item's ID and
    ''' DisplayValue its name. For dates and text boxes both hold the same text.
    ''' </summary>
    Private _DisplayValue As String
    Public Property DisplayValue() As String
        Get
            Return _DisplayValue
        End Get
        Set(ByVal Value As String)
            _DisplayValue = Value
        End Set


    End Property

    Public Property Prompt() As String
        Get
            Return classPrompt
        End Get
        Set(ByVal Value As String)
            classPrompt = Value
        End Set
    End Property

    Public Property Query() As String
        Get
            Return classQuery
        End Get
        Set(ByVal Value As String)
            classQuery = Value
        End Set
    End Property

    Public Property IDColumn() As String
        Get
            Return classIDColumn
        End Get
        Set(ByVal Value As String)
            classIDColumn = Value
        End Set
    End Property

    Public Property NameColumn() As String
        Get
            Return classNameColumn
        End Get
        Set(ByVal Value As String)
            classNameColumn = Value
        End Set
    End Property

    ''' <summary>
    ''' Numbering starts at 1, so an unset type field (0) is none of these.
    ''' </summary>
    Public Enum TypeofParam
        PDate = 1
        PInteger = 2
        PString = 3
        PDropDown = 4

    End Enum
    Public Enum ControlType
        DateTimePicker = 1
        Textbox = 2
        DropDownList = 3
    End Enum


#End Region

End Class
