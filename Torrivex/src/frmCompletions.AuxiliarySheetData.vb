' Builds the rows for an auxiliary drawing report. It copies the field layout of the first table
' in a Crystal report document into a new DataTable, queries the selected primary's auxiliary
' drawings, and adds one row for each drawing whose JPEG exists in the Drawings folder; when
' previewing, it adds a row for every drawing. Each row combines assignment and primary fields,
' the form's own controls, the utilities each drawing is located for, detail values matched to
' columns by their XSD names, and billing units for each auxiliary utility. Order matters, because
' later steps overwrite columns that earlier steps filled. The table is detached from ds before it
' is returned, and any failure returns Nothing.
Imports System.IO
Imports VelviDex
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO.Path
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Convert
Imports System.Data.DataRow

Partial Friend Class frmCompletions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a table whose columns match the report's first table, with one row per drawing page,
    ''' or Nothing when there is no primary, no drawing (unless previewing), or an exception. When
    ''' isPreviewingDrawing is True, the File.Exists check is bypassed and a placeholder drawing is
    ''' supplied if none are stored. DrawingForm is not read in this body.
    ''' </summary>
    Private Function PrepareAuxilaryDrawingsForViewing(ByVal crReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument, Optional ByVal DrawingForm As modGV.DrawingType = modGV.DrawingType.AuxilaryLocateReport, Optional ByVal isPreviewingDrawing As Boolean = False) As DataTable
        Try
            ' Leaves early before ds is touched, so a missing primary leaves ds as it was.
            If Primary Is Nothing Then
                'there is not primary selected as such there are no drawings in this primary
                Return Nothing
            End If
            Dim value As String
            Dim customDT As Custom.DataTable = New Custom.DataTable
            Dim DBDFCollection As DatabaseFieldDefinitions = crReportDocument.Database.Tables(0).Fields

            For Each DBDF As DatabaseFieldDefinition In DBDFCollection
                ' Maps each Crystal value type name to a .NET type name. Any type name containing
                ' "Int" becomes System.Int32; any other name loses its "Field" suffix, so
                ' "StringField" becomes "System.String" and "BooleanField" becomes
                ' "System.Boolean".
                Dim FieldType As String = "System." & If(DBDF.ValueType.ToString.Contains("Int"), "Int32", DBDF.ValueType.ToString.Replace("Field", ""))
                ' Type.GetType returns Nothing for names such as "System.Number" that are not real
                ' types, so those report fields get no column here. Later assignments to such a
                ' column would throw and end the method through the outer Catch.
                Dim ColType As Type = Type.GetType(FieldType)
                If Not ColType Is Nothing Then
                    customDT.Columns.Add(DBDF.Name, ColType)
                End If
            Next

            ' The new DataSet gives the table an owner while rows are built with NewRow. The table
            ' is removed again before returning, because a DataTable can belong to only one
            ' DataSet at a time.
            ds = New DataSet
            ds.Tables.Add(customDT)
            ds.Tables(0).Clear()

            'gather auxilary drawing information'''''''''''''''''''''''''''''''''''''''''''
            Dim NumAddresses As String = ""
            ' Form types 5 and 6 also need the NumAddresses column. The same test guards the copy
            ' into the row further down, so the query and the row assignment stay in step.
            If DrawFormType = 5 Or DrawFormType = 6 Then
                NumAddresses = ", NumAddresses"
            End If

            ' Only drawings of the listed category IDs belonging to the current primary are read.
            ' Each returned row becomes at most one report page.
            Dim drawingInfo As DataTable = cnn.SelectTable(" SELECT DrawingID, DrawingName, To1, To2, From1, From2, LocateArea, LocateApprox" & NumAddresses & " FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID in (2,6,11,14,15,16,17,22)", True, False)

            ' The table is detached before returning Nothing, so ds is left as an empty DataSet
            ' rather than holding a partial table.
            If drawingInfo.Rows.Count = 0 And Not isPreviewingDrawing Then
                'There are no drawings attached to Primary. we cannot generate report
                ds.Tables.Remove(customDT)
                Return Nothing
            ElseIf drawingInfo.Rows.Count = 0 And isPreviewingDrawing Then
                ' The values are positional: DrawingID 0, the name, four blank to/from values, a
                ' blank locate area and LocateApprox 0. Preview still produces one page even when
                ' no drawing is stored. Any NumAddresses column is left null.
                drawingInfo.Rows.Add(0, "Auxilary Drawing", "", "", "", "", "", 0)
            End If

            ' By this point a zero count is only possible while previewing, and that case has
            ' already been given a placeholder row. The block therefore runs whenever rows are
            ' present.
            If Not drawingInfo.Rows.Count = 0 Or isPreviewingDrawing And drawingInfo.Rows.Count = 0 Then

                ' By default, auxiliary pages are numbered after one preceding page. For example,
                ' 3 drawings give pages 2, 3 and 4 of 4. When setting 57 equals 1, the same
                ' drawings are numbered 1, 2 and 3 of 3.
                Dim ctr As Integer = 2
                Dim total As Integer = drawingInfo.Rows.Count + 1

                If Settings.ContainsKey(57) Then
                    If Settings(57) = 1 Then
                        ctr = 1

                        total = drawingInfo.Rows.Count
                    End If
                End If
                For Each row As DataRow In drawingInfo.Rows
                    ' Drawings whose image file is missing are skipped without error. total still
                    ' counts them, while ctr advances only for rows that are actually added.
                    If File.Exists(Application.StartupPath + "\Drawings\" & row("DrawingID") & ".jpg") Or isPreviewingDrawing Then
                        Dim newRow As Custom.DataRow = ds.Tables(0).NewRow
                        ' LoadDefaults runs first, so every value set below overrides its default.
                        ' The Boolean merging further down also reads these starting values.
                        LoadDefaults(newRow)

                        ' Setting 17 equals 1 together with the sewer lateral call type selects
                        ' the sewer-clearing wording for the three legal text blocks. Every other
                        ' combination gets the standard excavation wording.
                        If Settings.ContainsKey(17) AndAlso Settings(17) = 1 AndAlso Assignment.GetFieldValue("CallTypeID") = CallTypes.SewerLateral Then
                            newRow.Item("LocatedAreaText") = "SEWER CLEARING WORK MUST NOT EXTEND OUTSIDE THE LOCATED AREA WITHOUT OBTAINING A FURTHER LOCATE"
                            newRow.Item("CautionAreaText") = "Caution: Any changes to location or nature of work requires a new locate. Sewer clearing work must not extend outside the Located Area without a new locate. Privately owned services, including sewer service lines, within the located area have not been located - check with the service/property owner. For all Locate requests, including remarks contact, Ontario One Call at 1-800-400-2255 or www.on1call.com"
                            newRow.Item("InfoAreaText") = "NOT VALID FOR EXCAVATION*" & vbCr & "TO BE USED FOR SEWER LINE CLEARING ONLY"
                        Else

                            newRow.Item("LocatedAreaText") = "LOCATED AREA: EXCAVATOR SHALL NOT WORK OUTSIDE THE LOCATED AREA WITHOUT OBTAINING ANOTHER LOCATE"
                            newRow.Item("CautionAreaText") = "Caution: The markings may disappear or be misplaced. Should sketch markings not coincide, a new locate must be obtained. This is based on information given at the time. Any changes to location or nature of work requires a new locate. The EXCAVATOR  must not work outside the indicated Located Area without a further locate by the company. Privately owned facilities may be present in the Locate Area, check with the property owner."
                            newRow.Item("InfoAreaText") = "Line Location Request"
                        End If

                        ' The path is built even when the file is absent during preview, so the
                        ' report receives a path to an image that may not exist.
                        newRow.Item("FileName") = Application.StartupPath + "\Drawings\" & row("DrawingID") & ".jpg"
                        newRow.Item("PageNumber") = ctr
                        newRow.Item("TotalPages") = total
                        newRow.Item("RequestedBy") = Assignment.GetFieldValue("ExcavatorName")
                        newRow.Item("CallType") = Assignment.GetFieldValue("CallTypeDesc")
                        newRow.Item("City") = Assignment.GetFieldValue("LocateSubRegionName")
                        ' Project and PO numbers are optional. A failure on either is swallowed so
                        ' that the rest of the row still fills.
                        Try
                            newRow.Item("ProjectNum") = Assignment.GetFieldValue("ProjectNum")
                            newRow.Item("PONum") = Assignment.GetFieldValue("PONum")
                        Catch
                        End Try
                        If Not (IsDBNull(Assignment.GetFieldValue("AppointmentDate")) Or Assignment.GetFieldValue("AppointmentDate") = String.Empty) Then
                            newRow.Item("AppointmentDate") = Assignment.GetFieldValue("AppointmentDate")
                        End If


                        ' When setting 47 equals 1, the request number is suffixed with the
                        ' primary ID. For example, request R100 on primary 7 becomes "R100-7".
                        ' Otherwise, including when the setting is absent, the plain request
                        ' number is used.
                        If Settings.ContainsKey(47) Then
                            If Settings(47) = 1 Then
                                newRow.Item("RequestNumber") = Assignment.GetFieldValue("RequestNumber") & "-" & Primary.GetFieldValue("PrimaryID")
                            Else
                                newRow.Item("RequestNumber") = Assignment.GetFieldValue("RequestNumber")
                            End If
                        Else
                            newRow.Item("RequestNumber") = Assignment.GetFieldValue("RequestNumber")
                        End If

                        newRow.Item("SubRequestNumber") = Primary.GetFieldValue("PrimaryID")

                        newRow.Item("UpdateOf") = Assignment.GetFieldValue("UpdateOf")

                        ' CDate throws on a null or unparseable date, which ends the whole method
                        ' through the outer Catch. The short date text follows the current
                        ' culture.
                        newRow.Item("EntryDate") = CDate(Assignment.GetFieldValue("EntryDate")).ToShortDateString
                        newRow.Item("CallDate") = CDate(Assignment.GetFieldValue("CallDate")).ToShortDateString
                        newRow.Item("Email") = Assignment.GetFieldValue("email")

                        newRow.Item("TypeOfWork") = Assignment.GetFieldValue("TypeOfWork")
                        newRow.Item("ExtentOfWork") = Assignment.GetFieldValue("ExtentOfWork")
                        newRow.Item("Address") = Assignment.GetFieldValue("StartHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
                        ' The sewer address column simply repeats the combined house number and
                        ' street built on the line above.
                        newRow("SewerAddress") = newRow("Address")

                        newRow.Item("CommentsToExcavator") = Primary.GetFieldValue("CommentsToExcavator")
                        newRow.Item("CrossStreet1") = Assignment.GetFieldValue("LocateCrossStreet")
                        If Not (IsDBNull(Assignment.GetFieldValue("OriginalExcavationDate")) Or Assignment.GetFieldValue("OriginalExcavationDate") = String.Empty) Then
                            newRow.Item("OrgExcavationDate") = Assignment.GetFieldValue("OriginalExcavationDate")
                        End If

                        If Not IsDBNull(Assignment.GetFieldValue("ExcavationDate")) Then

                            newRow.Item("ExcavationDate") = Assignment.GetFieldValue("ExcavationDate")

                        End If
                        ' A name with a space is shortened to an initial plus the remaining words,
                        ' so "Ab Cd" becomes "A. Cd". A single word is kept whole after trimming.
                        newRow.Item("LocatedBy") = If(InStr(UserName.Trim(), " ") = 0, UserName.Trim(), UserName.Substring(0, 1) & ". " & Trim(Mid(UserName, InStr(UserName, " "))))
                        Try
                            newRow.Item("LocatorPhoneNum") = UserPhoneNum
                        Catch
                        End Try
                        newRow.Item("ExcavatorName") = Assignment.GetFieldValue("ExcavatorName")
                        newRow.Item("ExcavatorAddress") = Assignment.GetFieldValue("ExcavatorAddress") & ",    " & Assignment.GetFieldValue("ExcavatorCity")
                        newRow.Item("CallerName") = Assignment.GetFieldValue("CallerName")
                        ' The phone number and extension are joined with no separator. Likewise,
                        ' extent of work, remarks and map reference are joined with no separator
                        ' on the CallerRemarks line.
                        newRow.Item("PhoneNumber") = Assignment.GetFieldValue("PhoneNumber") & Assignment.GetFieldValue("PhoneExtension")
                        newRow.Item("FaxNumber") = Assignment.GetFieldValue("FaxNumber")
                        newRow.Item("CallerRemarks") = Assignment.GetFieldValue("ExtentOfWork") & Assignment.GetFieldValue("Remarks") & Assignment.GetFieldValue("MapReference")
                        ' Any stored value other than True, including null, is written as False.
                        ' This keeps the report's checkbox column strictly Boolean.
                        If Primary.GetFieldValue("DigAreaAlteredCheckbox") = True Then
                            newRow.Item("DigAreaAlteredCheckbox") = True
                        Else
                            newRow.Item("DigAreaAlteredCheckbox") = False
                        End If
                        newRow.Item("DigAreaAlteredPerson") = Primary.GetFieldValue("DigAreaAlteredPerson")
                        If Not (IsDBNull(Primary.GetFieldValue("DateCompleted")) Or Primary.GetFieldValue("DateCompleted") = String.Empty) Then
                            newRow.Item("DateAndTime") = Primary.GetFieldValue("DateCompleted")
                        End If
                        If Not (IsDBNull(Primary.GetFieldValue("TimeIn")) Or Primary.GetFieldValue("TimeIn") = String.Empty) Then
                            newRow.Item("TimeIn") = Primary.GetFieldValue("TimeIn")
                        End If
                        If Not (IsDBNull(Primary.GetFieldValue("TimeOut")) Or Primary.GetFieldValue("TimeOut") = String.Empty) Then
                            newRow.Item("TimeOut") = Primary.GetFieldValue("TimeOut")
                        End If
                        newRow.Item("To1") = row("To1")
                        newRow.Item("To2") = row("To2")
                        newRow.Item("From1") = row("From1")
                        newRow.Item("From2") = row("From2")
                        newRow.Item("LocateArea") = row("LocateArea")
                        ' This matches the query built earlier: NumAddresses was selected only for
                        ' form types 5 and 6, so reading it for any other type would fail.
                        If DrawFormType = 5 Or DrawFormType = 6 Then
                            newRow.Item("NumAddresses") = row("NumAddresses")

                        End If
                        newRow.Item("LocateApproxMetallicPipe") = row("LocateApprox")
                        Dim sql As String

                        ' Type 1 joins utilities and also fetches logo, header and footer text;
                        ' type 2 joins utility categories. Both keep only locating-for entries
                        ' whose FieldValue is 1. No query is built for any other type.
                        If LocatingForType = 1 Then
                            sql = " SELECT PolygonCode, tbAdmin_Utilities.UtilityName, tbAdmin_Utilities.LogoFile, tbAdmin_Utilities.FooterText, tbAdmin_Utilities.HeaderText, tbAdmin_Utilities.UtilityDesc, tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID FROM tbCompletions_AssignmentDetailDrawingsLocatingFor JOIN tbCompletions_AssignmentDetailDrawings USING (DrawingID) JOIN tbAdmin_Utilities on tbAdmin_Utilities.UtilityID = tbCompletions_AssignmentDetailDrawingsLocatingFor.UtilityCatID join tbAdmin_UtilityPolygons Using (UtilityID) WHERE tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID = " & row("DrawingID") & " and tbCompletions_AssignmentDetailDrawingsLocatingFor.FieldValue =1"
                        ElseIf LocatingForType = 2 Then
                            sql = " SELECT PolygonCode, tbAdmin_UtilityCategories.UtilityCatDesc as 'UtilityName', tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID FROM tbCompletions_AssignmentDetailDrawingsLocatingFor JOIN tbCompletions_AssignmentDetailDrawings USING (DrawingID) JOIN tbAdmin_UtilityCategories on tbAdmin_UtilityCategories.UtilityCatID = tbCompletions_AssignmentDetailDrawingsLocatingFor.UtilityCatID join tbAdmin_UtilityPolygons Using (UtilityID) WHERE tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID = " & row("DrawingID") & " and tbCompletions_AssignmentDetailDrawingsLocatingFor.FieldValue =1"

                        End If

                        Dim auxUT As DataTable = cnn.SelectTable(sql, True, False)
                        newRow.Item("LocatingFor") = String.Empty
                        ' Each utility sets its own LocatingFor_ flag column and is appended to a
                        ' comma list, such as "Gas, Water, " with the trailing separator kept. For
                        ' type 1, the logo, header and footer are overwritten on each pass, so the
                        ' last utility's values remain.
                        For Each tbrow As DataRow In auxUT.Rows


                            If LocatingForType = 1 Then
                                newRow.Item("LocatingFor_" & tbrow("UtilityDesc")) = True
                                newRow.Item("LogoFile") = Application.StartupPath + "\Reports\Logos\" & tbrow("LogoFile") 'GET LOGO INFO FOR AUX DRAWING
                                newRow.Item("FooterText") = tbrow("FooterText")
                                newRow.Item("HeaderText") = tbrow("HeaderText")

                            ElseIf LocatingForType = 2 Then
                                newRow.Item("LocatingFor_" & tbrow("UtilityName")) = True
                            End If

                            newRow.Item("LocatingFor") = newRow.Item("LocatingFor") & tbrow("UtilityName") & ", "

                        Next
                        ' The email body is looked up by the PolygonCode of the first utility row
                        ' only. A drawing with no locating-for rows leaves EmailText at its
                        ' default.
                        If auxUT.Rows.Count > 0 Then

                            Dim DTEMAIL As String = cnn.SelectScalar("Select Body From Emails Where StationCode = '" & auxUT.Rows(0)("PolygonCode") & "'", True, False)
                            newRow.Item("EmailText") = DTEMAIL

                        End If

                        newRow("RequesterTypeID") = Assignment.GetFieldValue("RequesterTypeID")

                        ' Each optional field is copied only when the report defines the column
                        ' and the assignment carries the field. Report layouts and assignments
                        ' without these fields therefore still work.
                        If ds.Tables(0).Columns.Contains("WorkDoneFor") And Assignment.Fields.Contains("WorkDoneFor") Then
                            newRow("WorkDoneFor") = Assignment.GetFieldValue("WorkDoneFor")
                        End If

                        If ds.Tables(0).Columns.Contains("DepthOfWork") And Assignment.Fields.Contains("DepthOfWork") Then
                            newRow("DepthOfWork") = Assignment.GetFieldValue("DepthOfWork")
                        End If

                        If ds.Tables(0).Columns.Contains("CrossStreet2") And Assignment.Fields.Contains("LocateSecondCrossStreet") Then
                            newRow("CrossStreet2") = Assignment.GetFieldValue("LocateSecondCrossStreet")
                        End If

                        If ds.Tables(0).Columns.Contains("UnitLot") And Assignment.Fields.Contains("UnitLot") Then
                            newRow("UnitLot") = Assignment.GetFieldValue("UnitLot")
                        End If

                        If ds.Tables(0).Columns.Contains("Cyvivo") And Assignment.Fields.Contains("Cyvivo") Then
                            newRow("Cyvivo") = Assignment.GetFieldValue("Cyvivo")
                        End If

                        If ds.Tables(0).Columns.Contains("bPremarked") And Assignment.Fields.Contains("bPremarked") Then
                            newRow("bPremarked") = CBool(Assignment.GetFieldValue("bPremarked"))
                        End If

                        If ds.Tables(0).Columns.Contains("bWorkPlanSubmitted") And Assignment.Fields.Contains("bWorkPlanSubmitted") Then
                            newRow("bWorkPlanSubmitted") = CBool(Assignment.GetFieldValue("bWorkPlanSubmitted"))
                        End If

                        If ds.Tables(0).Columns.Contains("b3rdPartyLocates") And Assignment.Fields.Contains("b3rdPartyLocates") Then
                            newRow("b3rdPartyLocates") = CBool(Assignment.GetFieldValue("b3rdPartyLocates"))
                        End If

                        If ds.Tables(0).Columns.Contains("bGoTransitOther") And Assignment.Fields.Contains("bGoTransitOther") Then
                            newRow("bGoTransitOther") = CBool(Assignment.GetFieldValue("bGoTransitOther"))
                        End If

                        If ds.Tables(0).Columns.Contains("EndExcavationDate") And Assignment.Fields.Contains("EndExcavationDate") Then
                            ' An empty or null end date leaves the column at its default. A
                            ' non-empty value must parse as a date, or the outer Catch ends the
                            ' method.
                            If Not IsDBNull(Assignment.GetFieldValue("EndExcavationDate")) AndAlso Assignment.GetFieldValue("EndExcavationDate") <> "" Then
                                newRow("EndExcavationDate") = CDate(Assignment.GetFieldValue("EndExcavationDate"))
                            End If
                        End If


                        Dim LocatingForString As String
                        LocatingForString = newRow.Item("LocatingFor")
                        ' Common details are matched to report columns by their XSD name. Details
                        ' with a blank name, or a name the report lacks, are skipped. Primary
                        ' details are applied afterwards, so they win when both target the same
                        ' column.
                        For Each commonRow As CommonDetail In Primary.commonDetailsCollection
                            If commonRow.getValueXSD = "" Then
                                GoTo nextRow
                            End If
                            If customDT.Columns.Contains(commonRow.getValueXSD) Then

                                Dim DC As DataColumn = customDT.Columns(commonRow.getValueXSD)

                                ' String columns take the detail's FieldValue, while Boolean
                                ' columns take getValue. For any other column type, value is not
                                ' reassigned in this pass.
                                Select Case DC.DataType

                                    Case GetType(String)

                                        value = commonRow.GetFieldValue("FieldValue")

                                    Case GetType(Boolean)

                                        value = commonRow.getValue
                                        Try

                                            ' "1" forces True. "0" or blank becomes False only if
                                            ' the row does not already hold True, so a True set
                                            ' earlier by defaults or another detail survives. Any
                                            ' other text is stored as given. If the comparison
                                            ' throws, the empty Catch leaves the raw text in
                                            ' value.
                                            If value = "1" Then
                                                value = True
                                                GoTo KeepBool
                                            ElseIf value = "0" Or value = "" Then
                                                If Not newRow(commonRow.getValueXSD) = True Then
                                                    value = False

                                                    GoTo KeepBool
                                                Else
                                                    value = True
                                                End If

                                            End If

                                        Catch ex As Exception

                                        End Try
                                End Select

KeepBool:

                                newRow.Item(commonRow.getValueXSD) = value


                            End If
nextRow:
                        Next


                        For Each primaryRow As PrimaryDetail In Primary.primaryDetailsCollection
                            If primaryRow.getValueXSD = "" Then
                                GoTo nextPRow
                            End If
                            If customDT.Columns.Contains(primaryRow.getValueXSD) Then

                                Dim DC As DataColumn = customDT.Columns(primaryRow.getValueXSD)

                                Select Case DC.DataType

                                    Case GetType(String)
                                        ' In string columns, a primary detail of "False" or blank
                                        ' is printed as empty text rather than the word False.
                                        If primaryRow.GetFieldValue("FieldValue") = "False" Or primaryRow.GetFieldValue("FieldValue") = "" Then
                                            value = ""
                                        Else
                                            value = primaryRow.GetFieldValue("FieldValue")
                                        End If

                                    Case GetType(Boolean)

                                        value = primaryRow.getValue

                                        Try

                                            ' This uses the same rule as the common details: "1"
                                            ' sets True, and "0" or blank cannot clear a True that
                                            ' is already in the row.
                                            If value = "1" Then
                                                value = True
                                                GoTo KeepBoolP
                                            ElseIf value = "0" Or value = "" Then
                                                If Not newRow(primaryRow.getValueXSD) = True Then
                                                    value = False
                                                Else
                                                    value = True
                                                End If
                                            End If
KeepBoolP:
                                        Catch ex As Exception

                                        End Try

                                    ' A blank decimal detail becomes 0, so the numeric column
                                    ' never receives empty text.
                                    Case GetType(Decimal)
                                        value = primaryRow.getValue
                                        If value = "" Then
                                            value = CDec(0)
                                        End If
                                End Select
                                newRow.Item(primaryRow.getValueXSD) = value
                            End If
nextPRow:
                        Next
                        Try
                            ' Type 2 treats AtlasPlates and FieldNotes as "1" flags from the
                            ' detail loops and swaps in the form's text, or clears them otherwise.
                            ' The empty Catch means a failure partway through skips the remaining
                            ' fields in this block.
                            If AdditionalDetailsType = 2 Then
                                If newRow("AtlasPlates") = "1" Then
                                    newRow("AtlasPlates") = AtlasPlates.Text
                                Else

                                    newRow("AtlasPlates") = ""
                                End If

                                If newRow("FieldNotes") = "1" Then
                                    newRow("FieldNotes") = FieldNotes.Text
                                Else

                                    newRow("FieldNotes") = ""
                                End If


                                newRow("DatapackNum") = DatapackNum.Text
                                newRow("NetworkXNum") = NetworkXNum.Text
                                newRow("DiameterOfMain") = DiameterOfMain.Text
                                newRow("MapReference") = Assignment.GetFieldValue("MapReference")

                            ElseIf AdditionalDetailsType = 3 Then
                                newRow("FieldNotes") = FieldNotes.Text
                                newRow("Other") = Other.Text

                            End If

                        Catch


                        End Try
                        ' The form's comment text replaces the value copied from the primary
                        ' earlier, so unsaved edits on the form appear in the report.
                        newRow("CommentsToExcavator") = CommentsToExcavator.Text
                        newRow("IDNumber") = Primary.GetFieldValue("CompletingLocatorID")
                        ' Each auxiliary utility adds its name to LocatingFor and writes its
                        ' billing lines into the column "Units" plus its UtilityDesc. The Marked
                        ' and Cleared flag columns are also named from that UtilityDesc.
                        For Each auxiliaryDetailsItem As AuxiliaryDetail In Primary.auxiliaryDetailsCollection

                            Dim utilityID As Integer = auxiliaryDetailsItem.GetFieldValue("UtilityID")

                            Dim billingCol As Collection = auxiliaryDetailsItem.billingCollection


                            Dim entry, Utility, UnitType As String
                            entry = String.Empty
                            UnitType = String.Empty

                            UnitType = cnn.SelectScalar("Select UtilityDesc from tbAdmin_Utilities where UtilityID = " & utilityID, True, False)
                            Utility = cnn.SelectScalar("Select utilityName from tbAdmin_Utilities Where UtilityID = " & utilityID, True, False)

                            entry = "Units" & UnitType

                            ' Utility names are appended to LocatingFor unless RequireLocatingFor exists
                            ' with a value other than 0.
                            If Not Settings.ContainsKey(SettingListType.RequireLocatingFor) Then
                                newRow("LocatingFor") = newRow("LocatingFor") & Utility & ", "
                            Else
                                If Settings(SettingListType.RequireLocatingFor) = 0 Then
                                    newRow("LocatingFor") = newRow("LocatingFor") & Utility & ", "
                                End If
                            End If

                            If entry <> String.Empty Then


                                ' Billing entries are processed in collection order, and the flags
                                ' interact. A positive marked-type entry sets Marked=1 and
                                ' Cleared=0, while a positive clear-type entry sets Cleared=1 only
                                ' while Marked is still 0. Marked therefore always prevails,
                                ' whichever of the two comes first.
                                For Each bil As Billing In billingCol

                                    If bil.getValueDesc.ToUpper = "MARKED" Or bil.getValueDesc.ToUpper = "HOURLY MARKED" Or bil.getValueDesc.ToUpper = "FIELD MARK" Then
                                        If bil.getValue > 0 Then
                                            newRow("Marked" & UnitType) = 1
                                            newRow("Cleared" & UnitType) = 0
                                        End If
                                    End If

                                    If bil.getValueDesc.ToUpper = "CLEAR" Or bil.getValueDesc.ToUpper = "HOURLY CLEAR" Or bil.getValueDesc.ToUpper = "OFFICE CLEAR" Or bil.getValueDesc.ToUpper = "CLEARED" Or bil.getValueDesc.ToUpper = "HOURLY VISUAL CLEAR" Or bil.getValueDesc.ToUpper = "FIELD CLEAR" Or bil.getValueDesc.ToUpper = "VISUAL CLEAR" Or bil.getValueDesc.ToUpper = "VISUAL/FIELD CLEAR" Then
                                        If bil.getValue > 0 And newRow("Marked" & UnitType) = 0 Then
                                            newRow("Cleared" & UnitType) = 1
                                        End If
                                    End If

                                    ' The utility's LocatingFor_ flag is set only by a "MARKED"
                                    ' entry whose value is exactly 1, not by other marked
                                    ' descriptions or larger values.
                                    If bil.getValueDesc.ToUpper = "MARKED" And bil.getValue = 1 Then
                                        newRow("LocatingFor_" & UnitType) = 1
                                    End If

                                    ' Zero-valued entries and plain MARKED or CLEARED entries set
                                    ' only the flags above and add no unit text.
                                    If bil.getValue = 0 Or bil.getValueDesc.ToUpper = "MARKED" Or bil.getValueDesc.ToUpper = "CLEARED" Then
                                        Continue For
                                    End If

                                    ' A "P/C" entry replaces the whole unit text rather than
                                    ' appending to it. Unlike the checks above, this comparison
                                    ' and the street lighting one are case-sensitive.
                                    If bil.getValueDesc = "P/C" Then
                                        newRow(entry) = "P/C"
                                        Continue For
                                    End If

                                    If bil.getValueDesc = "STREET LIGHTING" Then
                                        newRow("UnitsStreetLighting") = newRow("UnitsStreetLighting") & "S.L." & "-" & bil.getValue
                                        Continue For
                                    End If

                                    ' Any other entry appends its description and value. For
                                    ' example, "Locate" with value 2 adds " Locate-2 " to the
                                    ' utility's units column.
                                    newRow(entry) = newRow(entry) & " " & bil.getValueDesc & "-" & bil.getValue & " "


                                Next
                            End If

                        Next

                        ' These three status flags are reset before the form controls are read, so
                        ' each one reflects only the current form state.
                        newRow("Status_MarkAndFax") = False
                        newRow("Status_LeftOnSite") = False
                        newRow("Status_Other") = False
                        If rbLeftOnSite.Checked = True Then
                            newRow("Status_LeftOnSite") = True
                        End If

                        If rbMailbox.Checked = True Then
                            newRow("Status_Mailbox") = True
                        End If

                        If email.Text <> "" Then
                            newRow("Status_Other") = True
                        End If


                        If FaxNumber.Text <> "" Then
                            newRow("Status_MarkAndFax") = True
                        End If

                        If Not AcceptedBy.Text Is String.Empty Then
                            newRow("AcceptedBy") = AcceptedBy.Text
                        End If

                        ' ctr advances only after a row is actually added, keeping page numbers
                        ' consecutive across any skipped drawings.
                        ds.Tables(0).Rows.Add(newRow)
                        ctr = ctr + 1

                    End If

                Next
            End If

            ' The table is detached from ds so the caller can attach it to another DataSet or bind
            ' it to the report.
            ds.Tables.Remove(customDT)
            Return customDT

        Catch ex As Exception
            ' Errors are shown only in the reportError debug mode. In every mode the caller
            ' receives Nothing, exactly as when there is nothing to report.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then
                CodeConstructionTools.ReportError(ex, "frmCompletions.PrepareAuxilaryDrawingsForViewing: System was unable to complete the operation", "ERROR IN frmCompletions.PrepareAuxilaryDrawingsForViewing")
            End If

            Return Nothing
        End Try

    End Function

End Class
