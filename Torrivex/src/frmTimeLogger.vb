' Shows a strip of Day panels, one per date, that the user pages a day back or forward. Load fills
' the shared ServiceItems from the database, creates the shared TaskList, then adds four panels
' from today. Each button moves StartDay one day, drops a panel at one end and adds one or two at
' the other, with extra steps around the current day. Exceptions in these handlers go to
' U2Error.DisplayError instead of propagating.
Imports MySql.Data.MySqlClient

Public Class frmTimeLogger
    ''' <summary>
    ''' Date of the leftmost panel as btnPast uses it; btnFuture also moves it but builds new panels
    ''' from the last panel's date instead.
    ''' </summary>
    Private StartDay As Date
    Public Shared TaskList As Tasks
    Public Shared ServiceItems As New List(Of ServiceItem)

    ''' <summary>
    ''' Today with its quarter-hour slots, then the next three days with their tasks only (four panels fill the
    ''' strip, as btnPast/btnFuture keep it). Days start at midnight, which TimeManager's blocks count from. The
    ''' service items come first: each drawn time log looks its own up in them.
    ''' </summary>
    Private Sub frmTimeLogger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadServiceItems()
        TaskList = New Tasks
        StartDay = Today
        For i As Integer = 0 To 3
            FlowLayoutPanel1.Controls.Add(New Day(StartDay.AddDays(i)))
        Next
    End Sub
    Private Sub btnPast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPast.Click
        Try
            StartDay = StartDay.AddDays(-1)

            Dim NewDay As New Day(StartDay)
            Dim DeadDay As Day = FlowLayoutPanel1.Controls(FlowLayoutPanel1.Controls.Count - 1)
            FlowLayoutPanel1.Controls.RemoveAt(FlowLayoutPanel1.Controls.Count - 1)

            ' Example from the four panels Load makes: StartDay becomes yesterday and the removed
            ' panel is today+3, which is after Now, so today+2 goes too and the strip becomes
            ' yesterday, today, today+1.
            If StartDay < Now And DeadDay.MyDate > Now Then
                'if then also remove current date
                FlowLayoutPanel1.Controls.RemoveAt(FlowLayoutPanel1.Controls.Count - 1)
            End If
            FlowLayoutPanel1.Controls.Add(NewDay)
            ' Add appends at the end, so the new earliest day is moved to the front.
            FlowLayoutPanel1.Controls.SetChildIndex(NewDay, 0)

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub
    Private Sub btnFuture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuture.Click
        Try
            StartDay = StartDay.AddDays(1)
            Dim firstDay As Day = FlowLayoutPanel1.Controls(0)
            Dim lastDay As Day = FlowLayoutPanel1.Controls(FlowLayoutPanel1.Controls.Count - 1)

            If firstDay.MyDate > Now Then
                Dim NewDay As New Day(lastDay.MyDate.AddDays(1))
                FlowLayoutPanel1.Controls.Add(NewDay)
            Else
                'if you are already in the past
                Dim NewDay As New Day(lastDay.MyDate.AddDays(1))
                FlowLayoutPanel1.Controls.Add(NewDay)

                'conditionally add one more
                If lastDay.MyDate.AddDays(1) > Now Then
                    Dim NewToday As New Day(lastDay.MyDate.AddDays(2))
                    FlowLayoutPanel1.Controls.Add(NewToday)
                End If
            End If
            FlowLayoutPanel1.Controls.RemoveAt(0)

        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

    Private Sub LoadServiceItems()
        ' Cleared first so a reload does not duplicate entries; if the query or a row fails, the
        ' items added before the failure stay and the error is only displayed.
        ServiceItems.Clear()
        Try
            ' The inner join keeps only fields that have billing rows, giving one item per
            ' matching billing row.
            Dim CommandText As String = "Select " & _
                                        "tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID," & _
                                        "`DisplayText`," & _
                                        "BillingCategoryID " & _
                                        "from " & _
                                        "tbAdmin_PrimaryDetailFields inner join tbAdmin_DetailsBilling " & _
                                        "on tbAdmin_DetailsBilling.PrimaryDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID " & _
                                        "where tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID<>3"

            Dim dt As DataTable = cnn.SelectTable(CommandText, True, False)

            For Each dr As DataRow In dt.Rows
                Dim si As New ServiceItem(dr.Item("PrimaryDetailsFieldID"), dr.Item("DisplayText"), dr.Item("BillingCategoryID"))
                ServiceItems.Add(si)
            Next
        Catch ex As Exception
            U2Error.DisplayError(ex)
        End Try
    End Sub

End Class
