Imports System.Reflection

''' <summary>
''' Edits the server (DB*) and documents (DocumentsDB*) database settings and saves them back to the loaded
''' settings.dat. WasDatabaseChanged / WasDatabaseDocsChanged tell the main menu to reconnect.
''' </summary>
Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Shared m_DefInstance As frmOptions
    Private ReadOnly OptionNames() As String = {"DBServer", "DBPort", "DBName", "DBUsername", "DBPassword",
        "DocumentsDBServer", "DocumentsDBPort", "DocumentsDBName", "DocumentsDBUsername", "DocumentsDBPassword"}
    Private ReadOnly Fields As New Dictionary(Of String, TextBox)
    Friend WithEvents cmdSave As New Button
    Friend WithEvents cmdCancel As New Button
    Public WasDatabaseChanged As Boolean
    Public WasDatabaseDocsChanged As Boolean

    Public Shared ReadOnly Property DefInstance As frmOptions
        Get
            If m_DefInstance Is Nothing OrElse m_DefInstance.IsDisposed Then m_DefInstance = New frmOptions
            Return m_DefInstance
        End Get
    End Property

    Public Sub New()
        Text = "System Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, OptionNames.Length * 26 + 50)
        For i As Integer = 0 To OptionNames.Length - 1
            Dim lbl As New Label With {.Text = OptionNames(i), .Location = New Point(10, 13 + i * 26), .Size = New Size(140, 20)}
            Dim txt As New TextBox With {.Name = OptionNames(i), .Location = New Point(150, 10 + i * 26), .Size = New Size(200, 20),
                                         .UseSystemPasswordChar = OptionNames(i).EndsWith("Password")}
            Fields.Add(OptionNames(i), txt)
            Controls.AddRange(New Control() {lbl, txt})
        Next
        cmdSave.SetBounds(194, ClientSize.Height - 35, 75, 25)
        cmdSave.Text = "Save"
        cmdCancel.SetBounds(275, ClientSize.Height - 35, 75, 25)
        cmdCancel.Text = "Cancel"
        Controls.AddRange(New Control() {cmdSave, cmdCancel})
        AcceptButton = cmdSave
        CancelButton = cmdCancel
    End Sub

    Private Function SettingField(ByVal name As String) As FieldInfo
        Return GetType(VelviDex.Settings).GetField(name)
    End Function

    ''' <summary>Each showing starts from the current settings with nothing changed.</summary>
    Private Sub frmOptions_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        WasDatabaseChanged = False
        WasDatabaseDocsChanged = False
        For Each name As String In OptionNames
            Fields(name).Text = Convert.ToString(SettingField(name).GetValue(Nothing))
        Next
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        For Each name As String In OptionNames
            If Fields(name).Text <> Convert.ToString(SettingField(name).GetValue(Nothing)) Then
                SettingField(name).SetValue(Nothing, New VelviDex.Setting(Fields(name).Text))
                If name.StartsWith("Documents") Then WasDatabaseDocsChanged = True Else WasDatabaseChanged = True
            End If
        Next
        If (WasDatabaseChanged OrElse WasDatabaseDocsChanged) AndAlso Not AppSettings.Save() Then
            MsgBox("The settings could not be saved to settings.dat.", MsgBoxStyle.Exclamation, "SYSTEM OPTIONS")
        End If
        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class
