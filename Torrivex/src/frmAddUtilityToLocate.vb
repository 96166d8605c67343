Imports VelviDex.CodeConstructionTools

Friend Class frmAddUtilityToLocate
    Inherits System.Windows.Forms.Form

    '
    ' The default instance of a Visual Basic 6.0 Form...
    ' Allows access to the form using the default instance syntax.
    '
    Private Shared m_vb6FormDefInstance As frmAddUtilityToLocate
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmAddUtilityToLocate
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag makes New register this instance as the default even when it is not the
                ' start-up form.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAddUtilityToLocate()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmAddUtilityToLocate)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when there is no managed entry point; the exception is
                ' ignored and no default instance is set here.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch ex As Exception
                End Try

            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Dim primaryID As Long
    Public SelectedUtilities As New List(Of ComboItem)
    Private utilityName As String
    Private utilityID As Short
    Private cancelled As Boolean
    Private mCancelled As Boolean
    Public WriteOnly Property SetPrimaryID() As Long
        Set(ByVal Value As Long)
            primaryID = Value
        End Set
    End Property

    Public ReadOnly Property GetUtilityID() As Short
        Get
            GetUtilityID = utilityID
        End Get
    End Property
    Public ReadOnly Property GetUtilityName() As String
        Get
            GetUtilityName = utilityName
        End Get
    End Property
    ''' <summary>
    ''' cancelled is Boolean but returned as Short, so callers see -1 for True and 0 for False.
    ''' </summary>
    Public ReadOnly Property WasCancelled() As Short
        Get
            Return cancelled
        End Get
    End Property

    Function UpdateUtilityChoices() As Boolean

        Try


            Dim strSQL As String
            Dim tTable As DataTable

            ' Lists unarchived utilities that are UtilityID 173, not yet on this record, or on it
            ' and already invoiced; SetPrimaryID must be set first or primaryID stays 0.
            strSQL = " SELECT tbAdmin_Utilities.UtilityID, tbAdmin_Utilities.UtilityName" _
                  & " FROM tbAdmin_Utilities where Archived = 0 and ( UtilityID=173 or (UtilityID not in (SELECT UtilityID" _
                  & " FROM tbCompletions_AuxiliaryDetails" _
                  & " WHERE PrimaryID = " & primaryID & ")) or (UtilityID in (SELECT UtilityID FROM tbCompletions_AuxiliaryDetails" _
                  & " WHERE PrimaryID = " & primaryID & " and isInvoiced = 1))) order by UtilityName "


            tTable = cnn.SelectTable(strSQL, True, False)
            ' Cleared before the empty check, so a False return leaves the list empty.
            cboCustomer.Items.Clear()
            If tTable.Rows.Count < 1 Then
                MsgBox("No more utilities to add")
                Return False
            End If

            Dim cItem As ComboItem
            For Each tRow As DataRow In tTable.Rows
                cItem = New ComboItem
                'ID is the utility ID 
                cItem.ID = tRow.Item("UtilityID")
                'Name is the utility name
                cItem.Name = tRow.Item("UtilityName")
                cboCustomer.Items.Add(cItem)
            Next
            ' Preselects the first row, so Add without any other choice returns that utility.
            cboCustomer.SelectedIndex = 0
            Return True

        Catch ex As Exception
            ' Outside debug mode 1 errors are swallowed and only the False return shows them.
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "UpdateUtilityChoices: System was unable to complete the operation", "ERROR IN frmCompletions.cmdAddUtility_Click")
            End If
            Return False


        End Try

    End Function

    Private Sub cmdAddUtility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUtility.Click
        Try
            'if there are any selected items, we will need to loop through and get all the names and Ids and add them to the list 
            For Each item As ComboItem In cboCustomer.SelectedItems
                SelectedUtilities.Add(item)
            Next
            ' With nothing selected SelectedUtilities gains nothing, yet the dialog still reports
            ' no cancel.
            cancelled = False
            DialogResult = DialogResult.OK
            Exit Sub
        Catch ex As Exception
            If GetDebugMode() = DebugModeTypes.reportError Then
                ReportError(ex, "cmdAddUtility_Click: System was unable to complete the operation", "ERROR IN frmCompletions.cmdAddUtility_Click")
            End If
            Exit Sub
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        cancelled = True
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The user's close without Add or Cancel is vetoed and routed through Cancel, which ends the
    ''' dialog with its result; this instance keeps its fields for the caller. Any other close (the
    ''' program exiting, Windows shutting down) goes ahead and counts as a cancel.
    ''' </summary>
    Private Sub frmAddUtilityToLocate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.None Then Exit Sub
        cancelled = True
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        cmdCancel.PerformClick()
    End Sub
End Class
