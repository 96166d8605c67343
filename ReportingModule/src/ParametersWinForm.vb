Imports VelviDex

Imports MySql.Data.MySqlClient

''' <summary>
''' Screen builder implementation for the web based report
''' </summary>
Public Class ParametersWinForm
Implements IGetParameters
    ''' <summary>
    ''' Width and height applied to every generated input control; labels use their own fixed 275 by
    ''' 20 size.
    ''' </summary>
    Private Const controlSizeX As Integer = 120
    Private Const controlSizeY As Integer = 12
    ''' <summary>
    ''' Dialog built fresh on each call to getParameterValues and disposed before it returns.
    ''' </summary>
    Private form As ParameterForm
    Private classReport As IReport

    ''' <summary>
    ''' Assigned Report object
    ''' </summary>
    Public Property Report() As IReport
        Get
            Return classReport
        End Get
        Set(ByVal value As IReport)
            classReport = value
        End Set
    End Property

    ''' <summary>
    ''' Dynamically builds form based on required parameters
    ''' </summary>
    Public Function getParameterValues() As Boolean Implements IGetParameters.getParameterValues
        Try
            ' With no parameters, no dialog is shown and the call reports success straight away.
            If Report.Parameters.Count > 0 Then
                form = New ParameterForm
                form.Report = classReport


                '---------------------------------------------

                Dim aParameter As Parameter
                Dim topMargin As Integer = 10
                Dim leftMargin As Integer = 10
                    ' Each parameter takes a 60-pixel band: label at the band's top, input 30
                    ' pixels below, so the third parameter's label sits at y=130 and its input at
                    ' y=160.
                    For Each aParameter In Report.Parameters


                        Dim aLabel As New Label
                        aLabel.Text = aParameter.Prompt
                        aLabel.Location = New System.Drawing.Point(leftMargin, topMargin)
                        aLabel.Size = New System.Drawing.Size(275, 20)
                        form.Group.Controls.Add(aLabel)

                        'is it type date
                        If aParameter.type = Parameter.TypeofParam.PDate Then
                            Dim aDateTime As DateTimePicker = New DateTimePicker
                            aDateTime.Location = New Point(leftMargin, topMargin + 30)
                            aDateTime.Size = New System.Drawing.Size(controlSizeX, controlSizeY)
                            ' Input controls are named from the parameter ID, giving each one a
                            ' distinct, predictable name within the group.
                            aDateTime.Name = "Parameter" & aParameter.ID
                            form.Group.Controls.Add(aDateTime)

                        End If


                        'is it type string
                        If aParameter.type = Parameter.TypeofParam.PInteger Or aParameter.type = Parameter.TypeofParam.PString Then
                            Dim aText As TextBox = New TextBox
                            aText.Location = New Point(leftMargin, topMargin + 30)
                            aText.Size = New System.Drawing.Size(controlSizeX, controlSizeY)
                            aText.Name = "Parameter" & aParameter.ID
                            form.Group.Controls.Add(aText)
                        End If


                        If aParameter.type = Parameter.TypeofParam.PDropDown Then
                            Dim aCB As ComboBox = New ComboBox
                            aCB.Location = New Point(leftMargin, topMargin + 30)
                            aCB.Size = New System.Drawing.Size(controlSizeX, controlSizeY)
                            aCB.Name = "Parameter" & aParameter.ID 'new name issuse
                            ' The combo is filled from the database before it is added to the
                            ' form, so a failed query leaves an empty or partly filled list rather
                            ' than aborting the form.
                            PopulateCombo(aCB, aParameter.Query, aParameter.IDColumn, aParameter.NameColumn)
                            form.Group.Controls.Add(aCB)
                        End If

                        topMargin = topMargin + 60
                    Next

                '-------------------------------------
                form.ShowDialog()
                form.Activate()
                ' Successfull is read before Dispose, since the dialog's result must be captured
                ' while the form still exists.
                If form.Successfull = True Then
                    form.Dispose()
                    Return True
                Else
                    form.Dispose()
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ' Errors are shown only in reportError debug mode, but the method returns False in
            ' every failure case.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "getParameterValues: System was unable to complete the operation", "ERROR IN getParameterValues")
            End If
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Runs the given SQL and adds one cbItem per row of the first result table, taking the ID and
    ''' display text from the named columns.
    ''' </summary>
    Public Sub PopulateCombo(ByRef cb As ComboBox, ByVal SQL As String, ByVal Id As String, ByVal Name As String)
        Dim cn As New MySqlConnection("Server=" & Settings.DBServer & ";Port=" & Settings.DBPort & ";Database=" & Settings.DBName & ";Uid=" & Settings.DBUsername & ";Pwd=" & Settings.DBPassword & ";")


        Try
            Dim cmd1 As MySqlCommand
            Dim da As MySqlDataAdapter
            Dim ds As DataSet
            cmd1 = New MySqlCommand(SQL, cn)
            da = New MySqlDataAdapter(cmd1)
            ds = New DataSet(SQL)
            ' The data adapter opens and closes the connection itself, so no explicit Open or
            ' Close is needed.
            da.Fill(ds)
            Dim cbList As cbItem
            For Each row As DataRow In ds.Tables(0).Rows()
                cbList = New cbItem
                cbList.ID = row.Item(Id)
                cbList.name = row.Item(Name)
                cb.Items.Add(cbList)
            Next

        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "PopulateCombo: System was unable to complete the operation", "ERROR IN PopulateCombo")
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Combo entry pairing a hidden ID with display text; ToString makes the ComboBox show only the
    ''' name.
    ''' </summary>
    Public Class cbItem
        Public ID As String
        Public name As String
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

End Class
