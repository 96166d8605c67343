' Decides whether a transaction time falls outside business hours and whether a billing category
' is outside a fixed set. The time check combines an hour rule, a weekend rule and a lookup in the
' holiday table through cnn, and any rule can set the result to True. The category check is a
' separate, pure comparison.
Imports VelviDex

Partial Public Class frmEVBENORInvoicing
    Inherits System.Windows.Forms.Form

#Region " After Hours Check "
    Private Function IsAfterHours(ByVal transDate As Date) As Boolean
        Dim rtrnValue As Boolean = False
        Try
            'define business hours
            If transDate.Hour < 7 Or transDate.Hour > 16 Then rtrnValue = True
            If transDate.DayOfWeek = DayOfWeek.Saturday Or transDate.DayOfWeek = DayOfWeek.Sunday Then rtrnValue = True

            ' Month and day are not zero-padded, and only rows stored at midnight of that day
            ' match.
            Dim strDate = " HolidayDate = '" & transDate.Year & "-" & _
                                transDate.Month & "-" & transDate.Day & "  00:00:00'"
            Dim sql As String = "select * from tbAdmin_Holidays where " & strDate
            Dim holidays As DataTable = cnn.SelectTable(sql, True, False)
            ' Exactly one matching row marks a holiday; zero or several rows leave the earlier
            ' result unchanged.
            If holidays.Rows.Count = 1 Then rtrnValue = True

            Return rtrnValue
        Catch ex As Exception
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "IsAfterHours: System was unable to complete the operation", "ERROR IN IsAfterHours")
            End If
            ' Any failure, including the holiday lookup, returns the hour and weekend result
            ' determined so far.
            Return rtrnValue
        Finally

        End Try
    End Function

    Private Function IsBillingCategory(ByVal billingCat As Integer) As Boolean
        ' Only these eight values return False; every other value, including negatives, returns
        ' True.
        If billingCat = 0 Or _
           billingCat = 12 Or _
           billingCat = 3 Or _
           billingCat = 16 Or _
           billingCat = 14 Or _
           billingCat = 4 Or _
           billingCat = 6 Or _
           billingCat = 21 Then
            Return False
        Else
            Return True
        End If
    End Function
#End Region
End Class
