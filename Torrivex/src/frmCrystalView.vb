' Loads a Crystal report layout from a file, fills it from a DataTable and shows it in this form's
' viewer.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmCrystalView


    Public Sub Generate(ByVal Data As DataTable, ByVal docName As String)
        If IsNothing(Data) Then Exit Sub

        Dim Doc As New ReportDocument
        Doc.Load(docName)
        Doc.SetDataSource(Data)
        Me.DotMatrixViewer.ReportSource = Doc

    End Sub

End Class
