' Builds the data table behind the primary drawing report. Its columns come from the first table
' of the given Crystal Reports document, and it gets one row per first-page drawing of the current
' Primary record. Each row is filled from the Assignment and Primary records, from several form
' controls, from database lookups through cnn, and from the Settings dictionary. The form-level ds
' field is replaced and serves only as a temporary home for the table, which is detached again
' before it is returned. Primary must be set before the call; if it is not, or if any error
' reaches the outer Catch, the caller receives Nothing.
Imports System.Data.SqlClient
Imports ComponentGo.Calendars
Imports ComponentGo
Imports System.Math

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports VelviDex


Partial Class frmCompletions
    Inherits System.Windows.Forms.Form

#Region "Loading Data for Primary Drawing Form View and Crystal Reports(new technique)"
    ''' <summary>
    ''' Returns a table whose schema matches the report's first database table. Row values that have
    ''' no matching column are mostly guarded by Contains checks or absorbed by local Try blocks.
    ''' Callers must be ready for Nothing.
    ''' </summary>
    Private Function PreparePrimaryDrawingsForViewingNew(ByVal crReportDocument As ReportDocument) As Custom.DataTable
        Try
            ' Without a Primary record there is no PrimaryID to query drawings by, so nothing is
            ' built.
            If Primary Is Nothing Then Return Nothing

            Dim tmpDt As New Custom.DataTable
            Dim fld As CrystalDecisions.CrystalReports.Engine.DatabaseFieldDefinition
            Dim crFieldDefs As CrystalDecisions.CrystalReports.Engine.DatabaseFieldDefinitions
            ' Only the report's first table is used to shape the schema, so fields of any other
            ' report table get no column here.
            crFieldDefs = crReportDocument.Database.Tables(0).Fields

            '*** Add to Table
            For Each fld In crFieldDefs
                ' Maps the Crystal field value type name to a .NET type name. For example,
                ' StringField becomes System.String and BooleanField becomes System.Boolean, while
                ' any name containing "Int" becomes System.Int32. A name with no matching System
                ' type, such as NumberField turning into System.Number, makes Type.GetType return
                ' Nothing at the next line.
                Dim fldType As String = "System." & If(fld.ValueType.ToString.Contains("Int"), "Int32", fld.ValueType.ToString.Replace("Field", "").ToString)
                Dim fieldType As Type = Type.GetType(fldType)
                ' Fields whose type could not be resolved get no column, so later writes to that
                ' name must be guarded or they throw.
                If fieldType Is Nothing = False Then
                    tmpDt.Columns.Add(fld.Name, fieldType)
                End If
            Next

            '** Added
            ds = New DataSet
            ' The table is put into a fresh DataSet so the loop can create rows through
            ' ds.Tables(0). It is removed again before returning because a DataTable can belong to
            ' only one DataSet at a time.
            ds.Tables.Add(tmpDt)
            ds.Tables(0).Clear()
            ' The units column for a utility whose description is Fibre is built later as "Units"
            ' & description, so it is added here as a String column when the report does not
            ' define it.
            If ds.Tables(0).Columns.Contains("UnitsFibre") = False Then
                ds.Tables(0).Columns.Add("UnitsFibre")
            End If

            Dim boolAdditionalSheet As Boolean = False
            Dim pageNumber As Integer = 1
            Dim gValue As String
            ' Counts the drawings in the listed categories for this Primary. Any nonzero count
            ' turns on the additional-sheets flag and sets the page total to that count plus one;
            ' for example, 3 such drawings give TotalPages = 4.
            Dim cnt As Integer = cnn.SelectScalar(" SELECT count(DrawingID)  FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID in (2,6,11,14,15,16,17,22)", True, False)
            If cnt <> 0 Then
                If cnt <> 0 Then
                    boolAdditionalSheet = True
                    pageNumber = cnt + 1
                End If
            End If
            ' Loads the drawings in the first-page categories; each one becomes its own row in the
            ' returned table.
            Dim dtFirstDrawing As DataTable = cnn.SelectTable(" SELECT DrawingID, DrawingName,LocateArea,From1,To1,From2,To2,LocateApprox  FROM tbCompletions_AssignmentDetailDrawings where  primaryID =" & Primary.GetFieldValue("PrimaryID") & " and  AssignmentDrawingCategoryID in (1,4,5,8,9,21)", True, False)
            ' The upper bound is never below 0, so with no drawings the loop still runs once and
            ' produces a single row without FileName or drawing area fields. With 3 drawings, i
            ' runs 0 to 2.
            For i = 0 To Math.Max(dtFirstDrawing.Rows.Count - 1, 0)

                '** Declare and Load new Dr
                Dim dr As Custom.DataRow = ds.Tables(0).NewRow
                ' LoadDefaults fills the new row first, so every field this loop does not set
                ' keeps that default.
                LoadDefaults(dr)

                '***** Drawing 1 Information
                Dim drFirstDrawing As DataRow
                ' drFirstDrawing stays Nothing when there are no drawings. The drawing fields
                ' below are then skipped by their own count check, and the Locating For query
                ' fails inside its Try.
                If dtFirstDrawing.Rows.Count <> 0 Then
                    drFirstDrawing = dtFirstDrawing.Rows(i)
                    ' The drawing image is expected as <DrawingID>.jpg in the Drawings folder
                    ' under the application's startup path.
                    dr("FileName") = Application.StartupPath & "\Drawings\" & drFirstDrawing("DrawingID") & ".jpg"
                End If

                ' Setting 17 equal to 1 enables fixed legal wording. Sewer lateral calls get the
                ' sewer clearing text; any other call type gets the excavation text. With the
                ' setting off, the three text columns keep their defaults.
                If Settings.ContainsKey(17) AndAlso Settings(17) = 1 AndAlso Assignment.GetFieldValue("CallTypeID") = CallTypes.SewerLateral Then
                    dr("LocatedAreaText") = "SEWER CLEARING WORK MUST NOT EXTEND OUTSIDE THE LOCATED AREA WITHOUT OBTAINING A FURTHER LOCATE"
                    dr("CautionAreaText") = "Caution: Any changes to location or nature of work requires a new locate. Sewer clearing work must not extend outside the Located Area without a new locate. Privately owned services, including sewer service lines, within the located area have not been located - check with the service/property owner. For all Locate requests, including remarks contact, Ontario One Call at 1-800-400-2255 or www.on1call.com"
                    dr("InfoAreaText") = "NOT VALID FOR EXCAVATION*" & vbCr & "TO BE USED FOR SEWER LINE CLEARING ONLY"

                ElseIf Settings.ContainsKey(17) AndAlso Settings(17) = 1 Then
                    dr("LocatedAreaText") = "LOCATED AREA: EXCAVATOR SHALL NOT WORK OUTSIDE THE LOCATED AREA WITHOUT OBTAINING ANOTHER LOCATE"
                    dr("CautionAreaText") = "Caution: The markings may disappear or be misplaced. Should sketch markings not coincide, a new locate must be obtained. This is based on information given at the time. Any changes to location or nature of work requires a new locate. The EXCAVATOR  must not work outside the indicated Located Area without a further locate by the company. Privately owned facilities may be present in the Locate Area, check with the property owner."
                    dr("InfoAreaText") = "Line Location Request"
                End If

                ' Every row carries the same page total, while PageNumber is always 1 because
                ' these rows are all first-page sheets.
                dr("TotalPages") = pageNumber
                dr("RequestNumber") = Assignment.GetFieldValue("RequestNumber")
                ' SubRequestNumber takes the Primary record's ID, not a field of the Assignment.
                dr("SubRequestNumber") = Primary.GetFieldValue("PrimaryID")
                dr("UpdateOf") = Assignment.GetFieldValue("UpdateOf")
                dr("City") = Assignment.GetFieldValue("LocateSubRegionName")
                dr("EntryDate") = CType(Assignment.GetFieldValue("EntryDate"), Date).ToShortDateString
                dr("CallDate") = CType(Assignment.GetFieldValue("CallDate"), Date).ToShortDateString
                dr("Email") = Assignment.GetFieldValue("email")
                dr("PageNumber") = 1
                ' The original excavation date is copied only when it is neither DBNull nor empty;
                ' otherwise the default from LoadDefaults stays.
                If Not (IsDBNull(Assignment.GetFieldValue("OriginalExcavationDate")) Or Assignment.GetFieldValue("OriginalExcavationDate") = String.Empty) Then
                    dr("OrgExcavationDate") = Assignment.GetFieldValue("OriginalExcavationDate")
                End If
                If Not IsDBNull(Assignment.GetFieldValue("ExcavationDate")) And Not (Assignment.GetFieldValue("ExcavationDate") = "") Then
                    dr("ExcavationDate") = Assignment.GetFieldValue("ExcavationDate")
                End If
                dr("ExcavatorName") = Assignment.GetFieldValue("ExcavatorName")
                dr("ExcavatorAddress") = Assignment.GetFieldValue("ExcavatorAddress") & ",    " & Assignment.GetFieldValue("ExcavatorCity")
                dr("RequestedBy") = Assignment.GetFieldValue("ExcavatorName")
                dr("CallerName") = Assignment.GetFieldValue("CallerName")
                ' Phone number and extension are joined with no separator between them.
                dr("PhoneNumber") = Assignment.GetFieldValue("PhoneNumber") & Assignment.GetFieldValue("PhoneExtension")
                dr("FaxNumber") = Assignment.GetFieldValue("FaxNumber")
                If Not (IsDBNull(Assignment.GetFieldValue("AppointmentDate")) Or Assignment.GetFieldValue("AppointmentDate") = String.Empty) Then
                    dr("AppointmentDate") = CStr(Assignment.GetFieldValue("AppointmentDate"))
                End If

                ' The flag is converted through CDbl, so only a value equal to 1 marks a site
                ' meeting as required; every other number gives False.
                If CDbl(Assignment.GetFieldValue("bSiteMeetRequired")) = 1 Then
                    dr("SiteMeetRequired") = True
                Else
                    dr("SiteMeetRequired") = False
                End If
                dr("TypeOfWork") = Assignment.GetFieldValue("TypeOfWork")
                dr("ExtentOfWork") = Assignment.GetFieldValue("ExtentOfWork")
                ' CallerRemarks is the direct concatenation of extent of work, remarks and map
                ' reference, with no separators.
                dr("CallerRemarks") = Assignment.GetFieldValue("ExtentOfWork") & Assignment.GetFieldValue("Remarks") & Assignment.GetFieldValue("MapReference")
                If dtFirstDrawing.Rows.Count > 0 Then
                    dr("LocateArea") = drFirstDrawing("LocateArea")
                    dr("From1") = drFirstDrawing("From1")
                    dr("To1") = drFirstDrawing("To1")
                    dr("From2") = drFirstDrawing("From2")
                    dr("To2") = drFirstDrawing("To2")
                    dr("LocateApproxMetallicPipe") = drFirstDrawing("LocateApprox")
                End If

                '****'Locating For'
                Try
                    Dim strLocationsSQL_1 As String
                    ' Only type 2 uses the result. Each UtilityName marks column
                    ' LocatingFor_<name>. A name with no such column is skipped. The empty Catch
                    ' absorbs the error when there is no first
                    ' drawing.
                    If LocatingForType = 1 Then
                        strLocationsSQL_1 = " SELECT PolygonCode, tbAdmin_Utilities.UtilityName, tbAdmin_Utilities.LogoFile, tbAdmin_Utilities.FooterText, tbAdmin_Utilities.HeaderText, tbAdmin_Utilities.UtilityDesc, tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID FROM tbCompletions_AssignmentDetailDrawingsLocatingFor JOIN tbCompletions_AssignmentDetailDrawings USING (DrawingID) JOIN tbAdmin_Utilities on tbAdmin_Utilities.UtilityID = tbCompletions_AssignmentDetailDrawingsLocatingFor.UtilityCatID join tbAdmin_UtilityPolygons Using (UtilityID) WHERE tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID = " & drFirstDrawing("DrawingID") & " and tbCompletions_AssignmentDetailDrawingsLocatingFor.FieldValue =1"
                    ElseIf LocatingForType = 2 Then
                        ' Aliasing the category description as UtilityName lets the loop below
                        ' build the column name. For example, a category described as Gas would
                        ' mark column LocatingFor_Gas.
                        strLocationsSQL_1 = " SELECT PolygonCode, tbAdmin_UtilityCategories.UtilityCatDesc as 'UtilityName', tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID FROM tbCompletions_AssignmentDetailDrawingsLocatingFor JOIN tbCompletions_AssignmentDetailDrawings USING (DrawingID) JOIN tbAdmin_UtilityCategories on tbAdmin_UtilityCategories.UtilityCatID = tbCompletions_AssignmentDetailDrawingsLocatingFor.UtilityCatID join tbAdmin_UtilityPolygons Using (UtilityID) WHERE tbCompletions_AssignmentDetailDrawingsLocatingFor.DrawingID = " & drFirstDrawing("DrawingID") & " and tbCompletions_AssignmentDetailDrawingsLocatingFor.FieldValue =1"
                    End If
                    Dim dtLocatingForField As DataTable = cnn.SelectTable(strLocationsSQL_1, True, False)
                    If LocatingForType = 2 Then
                        ' Only rows of the current drawing with FieldValue = 1 are returned, so
                        ' each matching category sets its flag to True and nothing here sets one
                        ' to False.
                        For Each dr_2 As DataRow In dtLocatingForField.Rows
                            If ds.Tables(0).Columns.Contains("LocatingFor_" & dr_2("UtilityName")) Then
                                dr.Item("LocatingFor_" & dr_2("UtilityName")) = True
                            End If
                        Next
                    End If
                Catch
                End Try
                ' Setting 60 picks "First L." over "F. Last" (e.g. "Jane Doe" gives "Jane D." or
                ' "J. Doe"). A one-word UserName (a user with no last name) is shown as it is.
                If UserName.Trim().IndexOf(" ") < 0 Then
                    dr("LocatedBy") = UserName.Trim()
                ElseIf Settings.ContainsKey(60) AndAlso Settings(60) = 1 Then
                    ' Mid from the first space keeps the rest of the name. For example, "Jane Ann
                    ' Doe" becomes "Jane A." under this branch and "J. Ann Doe" under the next
                    ' one.
                    dr("LocatedBy") = UserName.Substring(0, UserName.IndexOf(" ")) & " " & (Trim(Mid(UserName, InStr(UserName, " "))).Substring(0, 1)) & "."
                Else
                    dr("LocatedBy") = UserName.Substring(0, 1) & ". " & Trim(Mid(UserName, InStr(UserName, " ")))
                End If
                ' Everything in this block shares one Try. If any assignment throws, for example
                ' because a column is missing, the remaining fields in the block are silently left
                ' at their defaults.
                Try
                    dr("ProjectNum") = Assignment.GetFieldValue("ProjectNum")
                    dr("PONum") = Assignment.GetFieldValue("PONum")
                    dr("Mileage") = Assignment.GetFieldValue("Mileage")

                    Dim strSubDiv1 As String = Assignment.GetFieldValue("LocateSubDivision")

                    dr("SubDivision") = Assignment.GetFieldValue("LocateSubDivision")
                    ' Each optional field is copied only when both the report table and the
                    ' Assignment have it. The AndAlso means the value is read only after both
                    ' checks pass, and blank flags are skipped before CBool.
                    If ds.Tables(0).Columns.Contains("DepthOfWork") And Assignment.Fields.Contains("DepthOfWork") Then dr("DepthOfWork") = Assignment.GetFieldValue("DepthOfWork")
                    If ds.Tables(0).Columns.Contains("Cyvivo") And Assignment.Fields.Contains("Cyvivo") Then dr("Cyvivo") = Assignment.GetFieldValue("Cyvivo")
                    If ds.Tables(0).Columns.Contains("bPremarked") And Assignment.Fields.Contains("bPremarked") AndAlso Assignment.GetFieldValue("bPremarked") <> "" Then dr("bPremarked") = CBool(Assignment.GetFieldValue("bPremarked"))
                    If ds.Tables(0).Columns.Contains("bWorkPlanSubmitted") And Assignment.Fields.Contains("bWorkPlanSubmitted") AndAlso Assignment.GetFieldValue("bWorkPlanSubmitted") <> "" Then dr("bWorkPlanSubmitted") = CBool(Assignment.GetFieldValue("bWorkPlanSubmitted"))
                    If ds.Tables(0).Columns.Contains("b3rdPartyLocates") And Assignment.Fields.Contains("b3rdPartyLocates") AndAlso Assignment.GetFieldValue("b3rdPartyLocates") <> "" Then dr("b3rdPartyLocates") = CBool(Assignment.GetFieldValue("b3rdPartyLocates"))
                    If ds.Tables(0).Columns.Contains("bGoTransitOther") And Assignment.Fields.Contains("bGoTransitOther") AndAlso Assignment.GetFieldValue("bGoTransitOther") <> "" Then dr("bGoTransitOther") = CBool(Assignment.GetFieldValue("bGoTransitOther"))
                    If ds.Tables(0).Columns.Contains("EndExcavationDate") And Assignment.Fields.Contains("EndExcavationDate") AndAlso IsDBNull(Assignment.GetFieldValue("EndExcavationDate")) = False Then dr("EndExcavationDate") = CDate(Assignment.GetFieldValue("EndExcavationDate"))
                Catch

                End Try
                ' The locator phone number gets its own Try so that a failure here cannot affect
                ' the fields around it.
                Try
                    dr("LocatorPhoneNum") = UserPhoneNum
                Catch


                End Try
                Dim strAddress As String = String.Empty
                ' When EndHouseNumber is present, the address shows a range. For example, start
                ' 10, end 12 and "Main St" give "10-12 Main St"; without an end number the result
                ' is "10 Main St".
                If Assignment.GetFieldValue("EndHouseNumber") <> "" Then
                    strAddress = Assignment.GetFieldValue("StartHouseNumber") & "-" & Assignment.GetFieldValue("EndHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
                Else
                    strAddress = Assignment.GetFieldValue("StartHouseNumber") & " " & Assignment.GetFieldValue("LocateAddress")
                End If
                dr("Address") = strAddress
                ' The same address string feeds both the general and the sewer address fields.
                dr("SewerAddress") = strAddress
                dr("CrossStreet1") = Assignment.GetFieldValue("LocateCrossStreet")
                dr("CrossStreet2") = Assignment.GetFieldValue("LocateSecondCrossStreet")
                ' CBool turns the stored flag into a strict True or False for the report.
                If CBool(Primary.GetFieldValue("DigAreaAlteredCheckbox")) Then
                    dr("DigAreaAlteredCheckbox") = True
                Else
                    dr("DigAreaAlteredCheckbox") = False
                End If
                dr("DigAreaAlteredPerson") = Primary.GetFieldValue("DigAreaAlteredPerson")
                ' DateCompleted, TimeIn and TimeOut are each copied only when present and not
                ' empty, so missing values keep the defaults.
                If Not (IsDBNull(Primary.GetFieldValue("DateCompleted")) Or Primary.GetFieldValue("DateCompleted") = String.Empty) Then
                    dr("DateAndTime") = Primary.GetFieldValue("DateCompleted")
                End If
                If Not (IsDBNull(Primary.GetFieldValue("TimeIn")) Or Primary.GetFieldValue("TimeIn") = String.Empty) Then
                    dr("TimeIn") = Primary.GetFieldValue("TimeIn")
                End If
                If Not (IsDBNull(Primary.GetFieldValue("TimeOut")) Or Primary.GetFieldValue("TimeOut") = String.Empty) Then
                    dr("TimeOut") = Primary.GetFieldValue("TimeOut")
                End If
                If AcceptedBy.Text IsNot String.Empty Then
                    dr("AcceptedBy") = AcceptedBy.Text
                End If
                ' Status IDs that are not listed leave Status at its default value.
                Select Case Assignment.GetFieldValue("LocateStatusID")
                    Case 12
                        dr("Status") = "NO SHOW"
                    Case 14
                        dr("Status") = "NOT STARTED"
                    Case 15
                        dr("Status") = "READY FOR DISPATCHING"
                    Case 16
                        dr("Status") = "DISPATCHED TO LEADHAND"
                    Case 17
                        dr("Status") = "DISPATCHED TO LOCATOR"
                    Case 18
                        dr("Status") = "DIG COMPLETED"
                    Case 19
                        dr("Status") = "PROJECT FINISHED"
                    Case 20
                        dr("Status") = "LOCATE COMPLETED"
                    Case 21
                        dr("Status") = "ON HOLD"
                    Case 22
                        dr("Status") = "IN THE FIELD"
                    Case 23
                        dr("Status") = "PROJECT ON GOING"
                    Case 24
                        dr("Status") = "LOCATE ON GOING"
                    Case 25
                        dr("Status") = "OFFICE CANCELLED "
                    Case 26
                        dr("Status") = "ASSISTANCENEEDED"
                    Case 27
                        dr("Status") = "ARCHIVED"
                End Select
                ' Requester type IDs that are not listed get a single space instead of an empty
                ' value.
                Select Case Assignment.GetFieldValue("RequesterTypeID")
                    Case 1
                        dr("RequestType") = "CONTRACTOR"
                    Case 2
                        dr("RequestType") = "HOMEOWNER"
                    Case 3
                        dr("RequestType") = "MUNICIPALITY"
                    Case 4
                        dr("RequestType") = "OTHER"
                    Case 6
                        dr("RequestType") = "UNKNOWN"
                    Case 5
                        dr("RequestType") = "UTILITY"
                    Case Else
                        dr("RequestType") = " "
                End Select
                dr("CallType") = Assignment.GetFieldValue("CallTypeDesc")
                ' The additional-sheets flag comes from the count query above and is the same for
                ' every row.
                If boolAdditionalSheet Then
                    dr("AdditionalAuxilarySheets") = True
                Else
                    dr("AdditionalAuxilarySheets") = False
                End If
                '** Common Details
                For Each detail As CommonDetail In Primary.commonDetailsCollection
                    If detail.getValueXSD <> "" Then
                        If tmpDt.Columns.Contains(detail.getValueXSD) Then
                            Dim column As DataColumn = tmpDt.Columns(detail.getValueXSD)
                            ' gValue is a String, so True and False are stored as "True" or
                            ' "False" text and converted by the column when they are assigned.
                            Select Case column.DataType
                                Case GetType(System.String)
                                    If detail.GetFieldValue("FieldValue") = "False" Or detail.GetFieldValue("FieldValue") = "" Then
                                        gValue = ""
                                    Else
                                        gValue = detail.GetFieldValue("FieldValue")
                                    End If
                                Case GetType(System.Boolean)
                                    gValue = detail.getValue
                                    ' If the current row value cannot be compared with True, the
                                    ' Catch leaves gValue as the raw detail text, which is then
                                    ' written unchanged.
                                    Try
                                        If gValue = "1" Then
                                            gValue = True
                                        ElseIf gValue = "0" OrElse gValue = "" Then
                                            If Not (dr.Item(detail.getValueXSD) = True) Then
                                                gValue = False
                                            Else
                                                gValue = True
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try

                            End Select
                            dr(detail.getValueXSD) = gValue
                        End If
                    End If
                Next

                '** Primary Details
                For Each detail As PrimaryDetail In Primary.primaryDetailsCollection
                    If detail.getValueXSD <> "" Then
                        If tmpDt.Columns.Contains(detail.getValueXSD) Then
                            Dim column As DataColumn = tmpDt.Columns(detail.getValueXSD)
                            Select Case column.DataType
                                Case GetType(System.String)
                                    If detail.GetFieldValue("FieldValue") = "False" Or detail.GetFieldValue("FieldValue") = "" Then
                                        gValue = ""
                                    Else
                                        gValue = detail.GetFieldValue("FieldValue")
                                    End If
                                Case GetType(System.Boolean)
                                    gValue = detail.getValue
                                    Try
                                        If gValue = "1" Then
                                            gValue = True
                                        ElseIf gValue = "0" OrElse gValue = "" Then
                                            If Not (dr.Item(detail.getValueXSD) = True) Then
                                                gValue = False
                                            Else
                                                gValue = True
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                ' An empty value for a Decimal column becomes 0 so the column
                                ' accepts it.
                                Case GetType(System.Decimal)
                                    gValue = detail.getValue
                                    If gValue = "" Then gValue = 0
                                ' Other column types receive the raw detail value unchanged.
                                Case Else
                                    gValue = detail.getValue
                            End Select
                            dr(detail.getValueXSD) = gValue
                        End If
                    End If
                Next
                Try
                    ' AdditionalDetailsType picks which form text boxes reach the report. Type 2
                    ' also copies the Assignment map reference. If a column is missing, the Catch
                    ' silently skips the rest of that branch.
                    If AdditionalDetailsType = 2 Then
                        dr("AtlasPlates") = AtlasPlates.Text
                        dr("FieldNotes") = FieldNotes.Text
                        dr("DatapackNum") = DatapackNum.Text
                        dr("NetworkXNum") = NetworkXNum.Text
                        dr("DiameterOfMain") = DiameterOfMain.Text
                        dr("MapReference") = Assignment.GetFieldValue("MapReference")
                    ElseIf AdditionalDetailsType = 3 Then
                        dr("FieldNotes") = FieldNotes.Text
                        dr("Other") = Other.Text
                    End If
                Catch

                End Try
                '*** Auxiliary Details
                Dim strClearsText As String = ""
                Dim clearCount As Integer = 0
                dr("CommentsToExcavator") = CommentsToExcavator.Text
                dr("IDNumber") = EmployeeID
                ' Each auxiliary detail names a utility. Its admin row supplies the name, logo and
                ' description, and the description is used to build the Marked, Cleared,
                ' LocatingFor_ and Units column names.
                For Each auxDetails As AuxiliaryDetail In Primary.auxiliaryDetailsCollection
                    Dim utilityID As Integer = CInt(auxDetails.GetFieldValue("UtilityID"))
                    Dim billings As Collection = auxDetails.billingCollection
                    Dim strUnits As String = String.Empty
                    Dim strDesc As String = String.Empty
                    Dim strName As String = String.Empty
                    Dim strLogoFile As String = String.Empty
                    Dim dtUtilityAdmin As DataTable = cnn.SelectTable("Select UtilityName,LogoFile,UtilityDesc from tbAdmin_Utilities where UtilityID = " & utilityID, True, False)
                    ' The lookup must return at least one row. If it returns none, Rows(0) throws
                    ' and the outer Catch makes the whole method return Nothing.
                    strDesc = dtUtilityAdmin.Rows(0)("UtilityDesc")
                    strName = dtUtilityAdmin.Rows(0)("UtilityName")
                    strLogoFile = dtUtilityAdmin.Rows(0)("LogoFile")
                    ' For example, a utility described as Fibre writes to UnitsFibre, MarkedFibre
                    ' and ClearedFibre.
                    strUnits = "Units" & strDesc
                    ' Utility names build up in LocatingFor with a trailing ", " after each.
                    ' LogoFile is overwritten on every pass, so the last utility's logo is the one
                    ' that remains.
                    dr("LocatingFor") = dr("LocatingFor") & strName & ", "
                    If strLogoFile <> String.Empty Then
                        dr("LogoFile") = Application.StartupPath & "\Reports\Logos\" & strLogoFile
                    Else
                        dr("LogoFile") = String.Empty
                    End If
                    If strUnits <> String.Empty Then
                        For Each b As Billing In billings
                            ' A marked-type billing with a value above 0 sets Marked to 1 and
                            ' resets Cleared to 0, so a mark overrides any clear set earlier for
                            ' the same description.
                            If b.getValueDesc.ToUpper = "MARKED" Or b.getValueDesc.ToUpper = "HOURLY MARKED" Or b.getValueDesc.ToUpper = "SINGLE CIVIC MARK" Then
                                If CDbl(b.getValue) > 0 Then
                                    dr("Marked" & strDesc) = 1
                                    dr("Cleared" & strDesc) = 0
                                End If
                            ElseIf b.getValueDesc.ToUpper = "CLEAR" Or b.getValueDesc.ToUpper = "HOURLY CLEAR" Or b.getValueDesc = "Office Clear" Or b.getValueDesc.ToUpper = "CLEARED" Or b.getValueDesc.ToUpper = "HOURLY VISUAL CLEAR" Or b.getValueDesc.ToUpper = "FIELD CLEAR" Or b.getValueDesc.ToUpper = "VISUAL CLEAR" Or b.getValueDesc.ToUpper = "VISUAL/FIELD CLEAR" Or b.getValueDesc.ToUpper = "SINGLE CIVIC CLEAR" Then
                                If CDbl(b.getValue) > 0 And dr("Marked" & strDesc) = 0 Then
                                    ' Uses the sub-category title of the first billing (Collection
                                    ' is 1-based). The Contains check adds each title once, so
                                    ' clearCount counts distinct titles.
                                    If Not (strClearsText.Contains(auxDetails.billingCollection(1).getSubCatTitle.ToUpper)) Then
                                        strClearsText = strClearsText & auxDetails.billingCollection(1).getSubCatTitle.ToUpper & ", "
                                        clearCount += 1
                                    End If
                                    dr("Cleared" & strDesc) = 1
                                End If
                            ElseIf b.getValueDesc = "Civic 1-2" AndAlso CDbl(b.getValue) > 0 Then
                                dr("Marked" & strDesc) = 1
                            End If
                            ' LocatingFor_<description> is set only when a MARKED billing has a
                            ' value of exactly 1.
                            If b.getValueDesc.ToUpper = "MARKED" Then
                                If CDbl(b.getValue) = 1 Then
                                    dr("LocatingFor_" & strDesc) = 1
                                End If
                            End If
                            If b.getValueDesc = "Escalation" Then
                                If CDbl(b.getValue) = 1 Then dr("Escalation") = True
                            End If
                            ' MARKED, CLEARED and zero-value billings add no unit text. P/C
                            ' replaces the units column, STREET LIGHTING appends "S.L.-" plus the
                            ' value, and Travel Hrs overwrites UnitsStreetLighting.
                            If b.getValueDesc = "MARKED" Then
                            ElseIf b.getValueDesc = "CLEARED" Then
                            ElseIf CDbl(b.getValue) = 0 Then
                            Else
                                If b.getValueDesc = "P/C" Then
                                    dr(strUnits) = "P/C"
                                ElseIf b.getValueDesc = "STREET LIGHTING" Then
                                    dr("UnitsStreetLighting") = dr("UnitsStreetLighting") & "S.L.-" & b.getValue
                                ElseIf b.getValueDesc = "Travel Hrs" Then
                                    dr("UnitsStreetLighting") = b.getValue
                                Else
                                    ' Any other billing is appended as " description-value ". For
                                    ' example, Hourly Marked with value 2 adds " Hourly Marked-2 "
                                    ' to the utility's units column.
                                    dr(strUnits) = dr(strUnits) & " " & b.getValueDesc & "-" & b.getValue & " "
                                End If


                            End If
                        Next
                    End If
                Next
                Dim showcleartext As Integer
                ' The clear message is available only when AddAuxClearMessageToTickets is present
                ' and equal to 1.
                If Settings.ContainsKey(SettingType.AddAuxClearMessageToTickets) AndAlso Settings(SettingType.AddAuxClearMessageToTickets) = 1 Then
                    showcleartext = 1
                Else
                    showcleartext = 0
                End If

                ' Builds the clear sentence when AddAuxClearMessageToTickets is on and either the user category is
                ' not 1 or setting 81 is absent or 0.
                If (showcleartext = 1 And (UserCategoryID <> EnumUserCategoryID.Locator Or Not (Settings.ContainsKey(81) AndAlso Not Settings(81) = 0))) Then
                    Try
                        If clearCount > 0 Then
                            Dim strAre As String = " are "
                            If clearCount = 1 Then
                                strAre = " is "
                            End If
                            ' The last two characters are removed to drop the trailing ", ". For
                            ' example, with two titles "GAS, WATER, " the text becomes "Based on
                            ' the requester's description: GAS, WATER are clear."; a single title
                            ' uses "is".
                            strClearsText = "Based on the requester's description: " & strClearsText.Remove(strClearsText.Length - 2) & strAre & "clear."
                            ' The message is written only when the report defines a ClearMessage
                            ' column; otherwise the sentence is built and dropped.
                            If ds.Tables(0).Columns.Contains("ClearMessage") Then dr("ClearMessage") = strClearsText
                        End If
                    Catch
                    End Try
                End If
                ' Three of the delivery flags are reset to False before the controls are checked.
                ' Status_Mailbox is written only when its option is checked, so otherwise it keeps
                ' the LoadDefaults value.
                dr("Status_MarkAndFax") = False
                dr("Status_LeftOnSite") = False
                dr("Status_Other") = False
                If rbLeftOnSite.Checked Then
                    dr("Status_LeftOnSite") = True
                End If
                If rbMailbox.Checked Then
                    dr("Status_Mailbox") = True
                End If
                ' Email and fax are checked separately, so both Status_Other and Status_MarkAndFax
                ' can be True on the same row.
                If email.Text <> "" Then
                    dr("Status_Other") = True
                End If
                If FaxNumber.Text <> "" Then
                    dr("Status_MarkAndFax") = True
                End If
                ds.Tables(0).Rows.Add(dr)
            Next
            ' Detaching the table from ds lets the caller add the returned table to another
            ' DataSet.
            ds.Tables.Remove(tmpDt)
            Return tmpDt
        Catch ex As Exception
            ' The error is shown only in reportError debug mode. In every case the caller gets
            ' Nothing, the same result as when Primary is missing.
            If CodeConstructionTools.GetDebugMode() = DebugModeTypes.reportError Then CodeConstructionTools.ReportError(ex, "frmCompletions.PreparePrimaryDrawingsForViewing: System was unable to complete the operation", "ERROR IN frmCompletions.PreparePrimaryDrawingsForViewing")
            Return Nothing
        Finally
        End Try
    End Function

#End Region

End Class
