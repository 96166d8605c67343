''' <summary>
''' Wraps the outcome of a database call: a success flag, an untyped result, an error code and a
''' message. The widening CType operators let a DBResult be assigned straight to DataTable, DataSet,
''' String, Boolean, Long or Integer by converting result, and the conversion throws if result holds
''' an incompatible value. The +, &gt;, &lt;, = and &lt;&gt; operators with an Integer first test
''' result with IsNumeric. If it is numeric they compute late-bound, so a result of "7" plus 1 gives
''' 8. Otherwise they yield 0 or False, which means a non-numeric result is neither equal nor
''' unequal to any number.
''' </summary>
Public Class DBResult
    Public success As Boolean = False
    Public result = Nothing
    Public errorCode As Integer = 0
    Public errorMessage As String = String.Empty
    Sub New()

    End Sub
    Public Shared Widening Operator CType(p1 As DBResult) As DataTable
        Return CType(p1.result, DataTable)
    End Operator
    Public Shared Widening Operator CType(p1 As DBResult) As DataSet
        Return CType(p1.result, DataSet)
    End Operator
    Public Shared Widening Operator CType(p1 As DBResult) As String
        Return CType(p1.result, String)
    End Operator
    Public Shared Widening Operator CType(p1 As DBResult) As Boolean
        Return CType(p1.result, Boolean)
    End Operator
    Public Shared Widening Operator CType(p1 As DBResult) As Long
        Return CType(p1.result, Long)
    End Operator
    Public Shared Widening Operator CType(p1 As DBResult) As Integer
        Return CType(p1.result, Integer)
    End Operator


    Public Shared Operator +(ByVal MySQLres As DBResult, ByVal number As Integer)
        If IsNumeric(MySQLres.result) Then
            Return MySQLres.result + number
        Else
            Return 0
        End If
    End Operator
    Public Shared Operator >(ByVal MySQLres As DBResult, ByVal number As Integer)
        If IsNumeric(MySQLres.result) Then
            Return MySQLres.result > number
        Else
            Return False
        End If
    End Operator
    Public Shared Operator <(ByVal MySQLres As DBResult, ByVal number As Integer)
        If IsNumeric(MySQLres.result) Then
            Return MySQLres.result < number
        Else
            Return False
        End If
    End Operator
    Public Shared Operator =(ByVal MySQLres As DBResult, ByVal number As Integer)
        If IsNumeric(MySQLres.result) Then
            Return MySQLres.result = number
        Else
            Return False
        End If
    End Operator
    Public Shared Operator <>(ByVal MySQLres As DBResult, ByVal number As Integer)
        If IsNumeric(MySQLres.result) Then
            Return MySQLres.result <> number
        Else
            Return False
        End If
    End Operator
End Class
