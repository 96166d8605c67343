''' <summary>
''' Wraps a single loosely typed value so that a stored setting can be used directly as a String,
''' Boolean, Integer or DataTable, and compared or combined with literals. The conversions and
''' operators read the value late-bound. The Boolean conversion and the Boolean equality operator
''' replace parsable text with an actual Boolean.
''' </summary>
Public Class Setting


    ''' <summary>
    ''' Declared without a type, so it holds whatever Object was passed in, usually the text read
    ''' from storage.
    ''' </summary>
    Public value

    Public Sub New(ByVal p1)

        value = p1

    End Sub
    'widening conversions to commonly used vb.net data types
    'any place where a conversion is available inside vb.net will now be available to the object 
    Public Shared Widening Operator CType(ByVal p1 As Setting) As DataTable
        Return p1.value
    End Operator

    Public Shared Widening Operator CType(ByVal p1 As String) As Setting
        Return New Setting(p1)
    End Operator

    Public Shared Widening Operator CType(ByVal p1 As Setting) As String
        Return p1.value
    End Operator

    Public Shared Widening Operator CType(ByVal p1 As Setting) As Boolean
        Dim bool As Boolean = False
        ' Text such as "True" or "false" is parsed and stored back as a Boolean, so later reads
        ' see the converted value.
        If Boolean.TryParse(p1.value, bool) Then
            p1.value = bool
            Return p1.value
        End If
        ' Numeric text is converted late-bound, so "0" yields False and any other number, such as
        ' "3", yields True.
        If IsNumeric(p1.value) Then
            Return p1.value
        End If
        Return False
    End Operator

    Public Shared Widening Operator CType(ByVal p1 As Setting) As Integer
        Try
            ' CInt rounds halves to even, so "2.5" gives 2; text that cannot convert, such as
            ' "abc" or "", gives 0 instead of throwing.
            Return CInt(p1.value)
        Catch
            Return 0
        End Try
    End Operator
    Public Shared Operator /(ByVal setting As Setting, ByVal number As Integer) As Integer
        If IsNumeric(setting.value) Then
            ' The division is done in Double and rounded on return, so "7" / 2 gives 3.5, which
            ' becomes 4.
            Return setting.value / number
        End If
        Return 0
    End Operator

    Public Shared Operator +(ByVal setting As Setting, ByVal number As Integer) As Integer
        If IsNumeric(setting.value) Then
            Return setting.value + number
        End If
        Return 0
    End Operator

    Public Shared Operator =(ByVal setting As Setting, ByVal number As Integer) As Boolean
        If IsNumeric(setting.value) Then
            ' Compared as Double, so a value of "3.0" equals 3.
            If CDbl(setting.value) = number Then
                Return True
            End If
        End If
        Return False
    End Operator
    Public Shared Operator <>(ByVal setting As Setting, ByVal number As Integer) As Boolean
        If IsNumeric(setting.value) Then
            If CDbl(setting.value) = number Then
                Return False
            End If
        End If
        Return True
    End Operator

    Public Shared Operator =(ByVal setting As Setting, ByVal word As String) As Boolean
        If setting.value.ToString = word Then
            Return True
        End If
        Return False
    End Operator

    Public Shared Operator <>(ByVal setting As Setting, ByVal word As String) As Boolean
        If setting.value.ToString = word Then
            Return False
        End If
        Return True
    End Operator

    Public Shared Operator =(ByVal setting As Setting, ByVal bool As Boolean) As Boolean
        Dim Bool2 As Boolean = False
        If Boolean.TryParse(setting.value, Bool2) Then
            ' Unlike the inequality operator below, equality stores the parsed Boolean back into
            ' the value.
            setting.value = Bool2
            If bool = setting.value Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Operator

    Public Shared Operator <>(ByVal setting As Setting, ByVal bool As Boolean) As Boolean
        Dim convert As Boolean = False
        ' Text that is not a Boolean, including an empty value, counts as unequal to both True and
        ' False.
        If Boolean.TryParse(setting.value.ToString, convert) Then
            If bool <> setting.value Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Operator
    Public Shared Operator &(ByVal setting As Setting, ByVal word As String) As String
        ' Goes through the String conversion, so the value is joined as its text.
        Return CStr(setting) & word
    End Operator

    Public Function Split(ByVal p1 As String)
        Return value.ToString.Split(p1)
    End Function
    Public Overrides Function ToString() As String
        Return value.ToString
    End Function
End Class
