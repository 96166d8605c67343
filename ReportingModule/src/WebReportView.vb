Imports VelviDex

Imports System.IO
Imports System.Data.Odbc

''' <summary>
''' Report behaviour implementation for a web report, produces the reports output
''' </summary>
''' <remarks>production has been change to add the session ID of the user</remarks>
Public Class WebReportView
Implements IReportBehaviour
    Private classReport As IReport
    Private classODBCCconnectionString As String
    Private classSessionID As String
    Private classServerRoot As String

    Public Property ServerRoot() As String
        Get
            Return classServerRoot
        End Get
        Set(ByVal Value As String)
            classServerRoot = Value
        End Set
    End Property
    ''' <summary>
    ''' connection string for production
    ''' </summary>
    Public Property ODBCCconnectionString() As String
        Get
            Return classODBCCconnectionString
        End Get
        Set(ByVal Value As String)
            classODBCCconnectionString = Value
        End Set
    End Property


    ''' <summary>
    ''' Report to be produced
    ''' </summary>
    Public Property report() As IReport
        Get
            Return classReport
        End Get
        Set(ByVal Value As IReport)
            classReport = Value
        End Set
    End Property
    ''' <summary>
    ''' The session ID of the user
    ''' </summary>
    Public Property SessionID() As String
        Get
            Return classSessionID
        End Get
        Set(ByVal Value As String)
            classSessionID = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a new folder, returns true if it already exists
    ''' </summary>
    Private Function CreateSubDirectory(ByVal ParentPath As String, ByVal NewSubDirectory As String) As Boolean

        Dim ParentDirectory As New DirectoryInfo(ParentPath)
        Try
            ParentDirectory.CreateSubdirectory(NewSubDirectory)
            Return True
        Catch

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Report behaviour for the web report, opens an ODBC connection,
    ''' populates a dataset and outputs an .xml file
    ''' </summary>
    Public Function Produce() As Boolean Implements IReportBehaviour.Produce

        Dim ODBCConn As Odbc.OdbcConnection = New OdbcConnection(ODBCCconnectionString)
        ODBCConn.Open()
        Try


        Dim ODBCCommand As New OdbcCommand
        Dim adapter As OdbcDataAdapter
        ODBCCommand.Connection = ODBCConn
        ODBCCommand.CommandText = report.Query
        adapter = New OdbcDataAdapter(ODBCCommand)
        Dim reportSet As DataSet = New DataSet("dataroot")
        adapter.Fill(reportSet)
        reportSet.Tables(0).TableName = report.QueryName
        If File.Exists(ServerRoot & SessionID & "\" & report.File & ".xml") Then
            File.Delete(ServerRoot & SessionID & "\" & report.File & ".xml")

        End If
        CreateSubDirectory(ServerRoot, SessionID)

        reportSet.WriteXml(ServerRoot & SessionID & "\" & report.File & ".xml")
        Finally
            ODBCConn.Close()
        End Try
        Return True
    End Function


End Class
