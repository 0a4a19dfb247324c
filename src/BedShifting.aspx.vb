Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.IO
Imports System.Text
Imports Datamate.Mediware.CAS.Domain
Imports Datamate.Mediware.CAS.Core
Imports Datamate.Mediware.CAS.SqlDataLayer

Partial Class NS_BedShifting
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the patient header (ID, name, gender/age, admission date, IP number) from the query
    ''' string and the patient record, then overlays admission date, doctor and package from the
    ''' current bed record. It runs on every request from Page_Load, so Div_IP_Number and
    ''' Div_Patient_ID are already set when LoadBedDetails and SaveBedShift read them. If Pt_No or
    ''' IpNo is absent, the Length check throws and the Catch only logs it, leaving the later fields
    ''' unset.
    ''' </summary>
    Private Sub LoadPatientInfo()
        Dim oPtBLL As New PatientBLL()
        Dim oInpatientBLL As New InPatientBLL()
        Dim dtInfo As New DataTable()
        Dim dtInfoOid As New DataTable()
        Dim admitDate As String
        Dim drinfo As DataRow
        Dim sIPNo As String
        Dim sDoCode As String
        Dim GenderAge As String = ""

        ' Pt_No is copied both into a local and into hfPatientID, so client script gets the same
        ' ID the server uses for the lookup.
        Dim sOId As String = Request.Item("Pt_No")
        hfPatientID.Value = Request.Item("Pt_No")
        sIPNo = Request.Item("IpNo")
        admitDate = Request.Item("AdmitDate")
        sDoCode = Request.Item("DoCode")
        Try
            If sOId.Length > 0 Then
                dtInfoOid = oPtBLL.GetPatientById(sOId, "", "", "", "")
                Div_Patient_ID.InnerText = sOId

                ' The name reads row 0 with no row-count check, so a lookup that returns no rows
                ' throws here and lands in the Catch. Doubled dots are collapsed before
                ' proper-casing, so "A..B" shows as "A.B".
                Dim ptname As String = StrConv(dtInfoOid.Rows(0)("PTC_PTNAME").ToString().Replace("..", "."), VbStrConv.ProperCase)
                Div_Admission_Date.InnerText = admitDate
                Div_IP_Number.InnerText = sIPNo
                hidPatientIP.Value = sIPNo
                ' GenderAge is never empty after this line, so every age part below is prefixed
                ' with a space. For example, gender "M", 34 years and 2 months gives "M/ 34Y 2M";
                ' zero parts are skipped.
                GenderAge = dtInfoOid.Rows(0)("Gender") + "/"
                If (dtInfoOid.Rows(0)("PTN_YEARAGE") > 0) Then
                    If GenderAge <> "" Then
                        GenderAge += " "
                    End If
                    GenderAge = GenderAge & dtInfoOid.Rows(0)("PTN_YEARAGE") & "Y"
                End If
                If (dtInfoOid.Rows(0)("PTN_MONTHAGE") > 0) Then
                    If GenderAge <> "" Then
                        GenderAge += " "
                    End If
                    GenderAge = GenderAge & dtInfoOid.Rows(0)("PTN_MONTHAGE") & "M"
                End If
                If (dtInfoOid.Rows(0)("PTN_DAYAGE") > 0) Then
                    If GenderAge <> "" Then
                        GenderAge += " "
                    End If
                    GenderAge = GenderAge & dtInfoOid.Rows(0)("PTN_DAYAGE") & "D"
                End If

                ' Only the name is HTML-encoded; the gender/age span is built from the record's
                ' gender text and numeric age columns.
                Div_Patient_Name.InnerHtml = HttpUtility.HtmlEncode(ptname) + "&nbsp;,&nbsp;  <span>" + GenderAge + "</span>"
            End If
            Dim sBdCode, sDoctorName, sNursingStation As String
            Dim sRoomType As String
            Dim sOccupyBy As String
            Dim sOccupyDate As String
            Dim oGenFunction As New GenFunction
            Dim occupieddate As Date = Nothing
            Dim IsNew As Boolean = False
            ' A second lookup by IP number supplies the current bed data. Its admission date
            ' replaces the query-string value shown above and is reformatted with the same 12-hour
            ' pattern the page uses elsewhere.
            If sIPNo.Length > 0 Then
                dtInfo = oInpatientBLL.GetPatientBedInfoById(sIPNo, "")
                If dtInfo.Rows.Count > 0 Then
                    admitDate = dtInfo.Rows(0)("Admission_Date")
                    Div_Admission_Date.InnerText = oGenFunction.GetDateString(dtInfo.Rows(0)("Admission_Date"), "dd/MM/yyyy hh:mm:ss tt")
                    sDoctorName = dtInfo.Rows(0)("Doctor_Name")
                    Div_Doctor_Name.InnerText = "Dr. " + sDoctorName
                    sNursingStation = dtInfo.Rows(0)("Nursing_Station")
                    sBdCode = dtInfo.Rows(0)("Bed_Number")
                    sRoomType = dtInfo.Rows(0)("Room_Type")
                    sOccupyBy = dtInfo.Rows(0)("Occupy_By")
                    If sOccupyBy.Equals("P") Then
                        IsNew = True
                    End If
                    sOccupyDate = dtInfo.Rows(0)("Occupy_DATE")
                    ' A non-null package description means the admission is under a package. Its
                    ' code goes to hdnPkCode for client script and the package notice is shown;
                    ' otherwise the code is blanked and the notice hidden.
                    If Not IsDBNull(dtInfo.Rows(0)("PKC_DESC")) Then
                        Div_Package.InnerText = CType(dtInfo.Rows(0)("PKC_DESC"), String)
                        hdnPkCode.Value = CType(dtInfo.Rows(0)("PK_CODE"), String)
                        PackMsgDiv.Visible = True
                    Else
                        hdnPkCode.Value = ""
                        PackMsgDiv.Visible = False
                    End If
                Else
                    PackMsgDiv.Visible = False
                End If
            End If

        Catch ex As Exception
            Dim oGenFun As New GenFunction()
            oGenFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Binds the patient's current bed allocations to rptBedList, using the IP number that
    ''' LoadPatientInfo placed in Div_IP_Number, so it must run after that method.
    ''' </summary>
    Private Sub LoadBedDetails()
        Dim objBll As New Datamate.Mediware.CAS.Domain.InPatientBLL()
        Dim sIPNumber As String = ""
        sIPNumber = Div_IP_Number.InnerText

        Dim dtGetBedDt As New DataTable()
        Try
            dtGetBedDt = objBll.GetBedDetailsOfPatientByIpNo(sIPNumber)
            rptBedList.DataSource = dtGetBedDt
            rptBedList.DataBind()
            ' With exactly one allocation, that row is pre-checked and its bed and room-type codes
            ' are kept in hidCurBed and hidCurRmType. SaveBedShift uses them to reject a shift to
            ' the same bed; with several rows these fields are not set here.
            If dtGetBedDt.Rows.Count = 1 Then
                Dim ChkBx As CheckBox = DirectCast(rptBedList.Items(0).FindControl("ChkSel"), CheckBox)
                ChkBx.Checked = True
                hidCurBed.Value = If(IsDBNull(dtGetBedDt.Rows(0)("BD_CODE")), "", dtGetBedDt.Rows(0)("BD_CODE"))
                hidCurRmType.Value = If(IsDBNull(dtGetBedDt.Rows(0)("RT_CODE")), "", dtGetBedDt.Rows(0)("RT_CODE"))
            End If
        Catch ex As Exception
            Dim oGenFun As New GenFunction()
            oGenFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Shows or clears #divMessage through client script. An empty message hides the div. Otherwise
    ''' the message is inserted as HTML and, when bAutoHide is True, fades out after 6000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim oGenFunction As New GenFunction
        Dim scrpt As String
        If sMessage = "" Then
            scrpt = "$('#divMessage').html('').hide();"
        Else
            scrpt = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide = True Then
                scrpt += "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If
        oGenFunction.RunScript(Me, scrpt, False)

    End Sub
    ''' <summary>
    ''' Validates the chosen target bed and shift time, finds the first checked allocation in
    ''' rptBedList, confirms it is still current, and saves the shift through InPatientBLL. Each
    ''' failure sends a ShowError script and returns early, mostly re-enabling btSave; any exception
    ''' is logged and reported as a save error.
    ''' </summary>
    Private Sub SaveBedShift()
        Dim sValidate As String = ""
        Try
            Dim oBll As New InPatientBLL()
            Dim oDto As New BedAllocationDto()
            Dim oGenFunc As New GenFunction()
            Dim dtds As New DataTable()
            Dim dtCurrentDate As DateTime = Nothing

            ' The shared-bed status, the selection flag and the full-rent parameter come from
            ' hidden fields set by client script and Page_Load, and are passed to the save
            ' unchanged.
            oDto.sharedtobedstatus = hidsharetobedstatus.Value
            oDto.selectedSZ = hidSR.Value

            oDto.IPC_FULLRENT_FIRSTOCCUPPT = hidIPCFULLRENTFIRSTOCCUPPT.Value
            ' The target bed, nursing station and room type are copied from hidden fields into the
            ' visible controls first, so the checks below and the values read later come from
            ' these controls.
            Div_BedShift_Bed_Number.InnerText = Hid_Bed_Number.Value
            Div_BedShift_Nursing_Station.InnerText = Hid_Nursing_Station.Value
            Div_BedShift_Room_Type.Value = Hid_Room_TypeDesc.Value
            oGenFunc.RunScript(Me, "$('#divPatientRoomRent').hide();", False)
            oGenFunc.RunScript(Me, "$('#DivHid').show();", False)
            ViewButton.Text = "View Previous"
            ' Room type, bed number and nursing station are checked in that order. Only the first
            ' missing one is reported, with a red border on its control.
            If Div_BedShift_Room_Type.Value.Trim() = "" Then
                oGenFunc.RunScript(Me, "ShowError('Warning','Select Room Type')", False)
                oGenFunc.RunScript(Me, "$('#Div_BedShift_Room_Type').css('border',' 1px solid red')", False)
                Exit Sub
            End If
            If Div_BedShift_Bed_Number.InnerText.Trim() = "" Then
                oGenFunc.RunScript(Me, "ShowError('Warning','Select Bed Number')", False)
                oGenFunc.RunScript(Me, "$('#Div_BedShift_Bed_Number').css('border',' 1px solid red')", False)
                Exit Sub
            End If
            If Div_BedShift_Nursing_Station.InnerText.Trim() = "" Then
                oGenFunc.RunScript(Me, "ShowError('Warning','Select Nursing Station')", False)
                oGenFunc.RunScript(Me, "$('#Div_BedShift_Nursing_Station').css('border',' 1px solid red')", False)
                Exit Sub
            End If
            If sValidate <> "" Then
                oGenFunc.RunScript(Me, "ShowError('Warning','Please Select Shift To Bed')", False)
                Exit Sub
            End If
            ' The shift is refused when both the chosen bed code and room type equal the patient's
            ' current ones (set only for a single allocation). All target fields are then cleared
            ' so a new bed must be picked.
            If hidCurBed.Value <> "" AndAlso hidCurBed.Value = Hid_Bed_Code.Value AndAlso hidCurRmType.Value <> "" AndAlso hidCurRmType.Value = Hid_Room_Type.Value Then
                oGenFunc.RunScript(Me, "ShowError('Warning', 'Bed is already Occupied by Same Patient')", False)
                Div_BedShift_Bed_Number.InnerText = ""
                Div_BedShift_Nursing_Station.InnerText = ""
                Div_BedShift_Room_Type.Value = ""
                Hid_Room_TypeDesc.Value = ""
                Hid_Room_Type.Value = ""
                Hid_Nursing_Station.Value = ""
                Hid_Bed_Number.Value = ""
                Hid_Bed_Code.Value = ""
                Hid_Room_Category.Value = ""
                Exit Sub
            End If

            ' The entered shift time is parsed into the DTO, and the business layer checks it
            ' against the grace period, the admission date and the last occupied date. Each
            ' returned code maps to its own warning; any other code lets the save continue.
            ConvertToDate(txtOccuppiedDate.Value, oDto.OccupyDate, "dd/MM/yyyy hh:mm:ss tt")
            Dim strOccStatus As String = oBll.CheckOccupDate(oDto.OccupyDate, Div_IP_Number.InnerText)
            Select Case strOccStatus
                Case "LG"
                    oGenFunc.RunScript(Me, "ShowError('Warning', 'Shift date cannot be less than grace period')", False)
                    btSave.Enabled = True
                    Exit Sub
                Case "LA"
                    oGenFunc.RunScript(Me, "ShowError('Warning', 'Shift date cannot be less than admission date')", False)
                    btSave.Enabled = True
                    Exit Sub
                Case "LL"
                    oGenFunc.RunScript(Me, "ShowError('Warning', 'Shift date cannot be less than last occupied date')", False)
                    btSave.Enabled = True
                    Exit Sub
                Case "ER"
                    oGenFunc.RunScript(Me, "ShowError('Warning', 'Error')", False)
                    btSave.Enabled = True
                    Exit Sub
            End Select

            ' The database's current time is used as the upper limit. If no row or a null value
            ' comes back, the future-date check is skipped.
            dtds = oBll.GetCurrentDate()
            If dtds.Rows.Count > 0 Then
                If Not IsDBNull(dtds.Rows(0)("CurrentDate")) Then

                    ConvertToDate(CType(dtds.Rows(0)("CurrentDate"), String), dtCurrentDate, "dd/MM/yyyy hh:mm:ss tt")

                    If oDto.OccupyDate > dtCurrentDate Then

                        oGenFunc.RunScript(Me, "ShowError('Warning', 'Shift date cannot be greater than current date & time')", False)
                        btSave.Enabled = True
                        Exit Sub
                    End If
                End If
            End If


            Dim sIpNumber As String = ""
            Dim sBedNum As String = ""
            Dim sIpCode As String = ""
            Dim sUserCode As String = ""
            Dim sNursingStation As String = ""
            Dim sPatient_ID As String = ""
            Dim sBedCode As String = ""
            Dim sRoomTypeCode As String = ""


            sIpNumber = Div_IP_Number.InnerText
            sBedNum = Div_BedShift_Bed_Number.InnerText
            sUserCode = Session("UserCode").ToString()
            sNursingStation = Div_BedShift_Nursing_Station.InnerText
            sPatient_ID = Div_Patient_ID.InnerText
            sBedCode = Hid_Bed_Code.Value
            sRoomTypeCode = Hid_Room_Type.Value

            ' Every key value must be non-empty. If any is empty, the method ends here without a
            ' message.
            If (sIpNumber <> "" And sBedCode <> "" And sUserCode <> "" And sRoomTypeCode <> "" And sNursingStation <> "" And sPatient_ID <> "") Then
                Dim i As Integer = 0
                Dim lblBedNoTmp As Label = New Label()

                Dim lblAllocatedForTmp As Label = New Label()
                Dim lblAllocatedDateTmp As Label = New Label()
                Dim lblRoomTypeTmp As Label = New Label()
                Dim lblNurStationTmp As Label = New Label()
                Dim hidrptsharedbedstatus As HtmlInputHidden = New HtmlInputHidden()
                Dim ChkBx As CheckBox = New CheckBox()
                Dim SelectedList As New ArrayList
                Dim scriptMsg As String = ""
                ' Walks the repeater rows. hidsharefrombedstatus is overwritten on each row, so it
                ' holds the checked row's value when the loop exits early, or the last row's value
                ' when no row is checked.
                For i = 0 To rptBedList.Items.Count - 1

                    ChkBx = DirectCast(rptBedList.Items(i).FindControl("ChkSel"), CheckBox)
                    lblBedNoTmp = DirectCast(rptBedList.Items(i).FindControl("lblBedNo"), Label)
                    lblAllocatedForTmp = DirectCast(rptBedList.Items(i).FindControl("lblAllocatedFor"), Label)
                    lblAllocatedDateTmp = DirectCast(rptBedList.Items(i).FindControl("lblAllocatedDate"), Label)
                    lblRoomTypeTmp = DirectCast(rptBedList.Items(i).FindControl("lblRoomType"), Label)
                    lblNurStationTmp = DirectCast(rptBedList.Items(i).FindControl("lblNurStation"), Label)
                    hidrptsharedbedstatus = DirectCast(rptBedList.Items(i).FindControl("hidrptsharedbedstatus"), HtmlInputHidden)
                    hidsharefrombedstatus.Value = hidrptsharedbedstatus.Value
                    oDto.sharedfrombedstatus = hidsharefrombedstatus.Value


                    If ChkBx.Checked = True Then
                        ' The row's current bed, allocation type and serial number (stored in
                        ' data- attributes) are rechecked against the database. bedstatus is a
                        ' String compared with 1, so VB converts it to a number; text that is not
                        ' numeric throws and ends in the outer Catch.
                        Dim bedstatus As String = oBll.GetCrntBedStatus(sIpNumber, lblBedNoTmp.Attributes("data-currbed"), lblAllocatedForTmp.Attributes("data-occupby"), ChkBx.Attributes("data-slno").ToString())
                        ' Only the first checked, still-current row fills the DTO, and Exit For
                        ' stops the loop, so one allocation is shifted per save.
                        If bedstatus >= 1 Then
                            oDto.IpNo = sIpNumber
                            oDto.SharedfromBedNo = lblBedNoTmp.Attributes("data-currbed")
                            oDto.BedNo = sBedCode
                            oDto.AllocationType = lblAllocatedForTmp.Attributes("data-occupby")
                            oDto.UserCode = sUserCode
                            oDto.PtNo = sPatient_ID
                            oDto.RoomType = sRoomTypeCode
                            oDto.NursingStation = sNursingStation
                            oDto.Slno = ChkBx.Attributes("data-slno").ToString()
                            oDto.MultiHospitalCode = Session("HoCode").ToString().Trim()
                            oDto.RoomCategory = Hid_Room_Category.Value
                            oDto.pkCode = hdnBedPkCode.Value
                            SelectedList.Add(1)
                            Exit For
                        Else
                            ' When the allocation is no longer current, the header and bed list
                            ' are reloaded from the database and the target selection is cleared
                            ' before returning.
                            oGenFunc.RunScript(Me, "ShowError('Warning','Patient already shifted from the bed: " + JsText(lblBedNoTmp.Text) + "');", False)
                            LoadPatientInfo()
                            LoadBedDetails()
                            btSave.Enabled = True
                            Div_BedShift_Room_Type.Value = ""
                            Div_BedShift_Bed_Number.InnerHtml = ""
                            Div_BedShift_Nursing_Station.InnerHtml = ""
                            Hid_Bed_Number.Value = ""
                            Hid_Nursing_Station.Value = ""
                            Hid_Room_TypeDesc.Value = ""
                            Hid_Room_Type.Value = ""
                            Hid_Bed_Code.Value = ""
                            Hid_Room_Category.Value = ""
                            Exit Sub
                        End If
                    End If
                Next i
                ' No row was checked, so every row's checkbox gets a red border, found by its
                ' rendered client ID.
                If SelectedList.Count <= 0 Then
                    oGenFunc.RunScript(Me, "ShowError('Warning','Please Select a Bed');", False)
                    btSave.Enabled = True
                    For i = 0 To rptBedList.Items.Count - 1
                        ChkBx = DirectCast(rptBedList.Items(i).FindControl("ChkSel"), CheckBox)
                        Dim chkBxID As String = ChkBx.ClientID
                        oGenFunc.RunScript(Me, "$('#" & chkBxID & "').css('border','1px solid red')", False)
                    Next
                    Exit Sub
                End If
                ' An ICU target flagged by client script cannot receive an allocation of type "B".
                ' The target selection is cleared and focus goes back to the search box.
                If Me.hidICUBed.Value = "Y" And oDto.AllocationType = "B" Then
                    oGenFunc.RunScript(Me, "ShowError('Warning','Bystander shifting to ICU Bed is not possible');", False)
                    Div_BedShift_Room_Type.Value = ""
                    Div_BedShift_Nursing_Station.InnerText = ""
                    Div_BedShift_Bed_Number.InnerText = ""
                    Hid_Room_Type.Value = ""
                    Hid_Room_TypeDesc.Value = ""
                    Hid_Nursing_Station.Value = ""
                    Hid_Bed_Number.Value = ""
                    Hid_Bed_Code.Value = ""
                    Hid_Room_Category.Value = ""
                    txtsearch.Focus()
                    btSave.Enabled = True
                    Exit Sub
                End If
                If sValidate <> "" Then
                    ShowMessage(sValidate, True)
                    txtsearch.Focus()
                    btSave.Enabled = True
                Else
                    oGenFunc.RunScript(Me, "$('#Div_BedShift_Bed_Number').removeAttr('style')", False)
                    oGenFunc.RunScript(Me, "$('#Div_BedShift_Nursing_Station').removeAttr('style')", False)
                    oGenFunc.RunScript(Me, "$('#Div_BedShift_Room_Type').removeAttr('style')", False)
                    oGenFunc.RunScript(Me, "$('.mutcheckbox').removeAttr('style')", False)

                    ' In VB, comparing a String with Nothing treats Nothing as an empty string, so
                    ' an empty PdcSlno or Cmodule is treated the same as a missing one.
                    If Request("PdcSlno") <> Nothing Then
                        oDto.Pdc_slno = Request("PdcSlno").Trim()
                    End If
                    If Request("Cmodule") <> Nothing Then
                        oDto.pagefrom = Request("Cmodule").Trim()
                    End If
                    ' Module codes for the save: with no Cmodule, Module "CA" gives WEBCASUALTY
                    ' and no Module gives WEBIP. Cmodule "NS" gives WEBNS. Any other Module or
                    ' Cmodule value leaves both fields unset.
                    If IsNothing(Request("Cmodule")) Then
                        If (Not IsNothing(Request("Module"))) Then
                            If (Request("Module") = "CA") Then
                                oDto.INSMODULE = "WEBCASUALTY"
                                oDto.UPDMODULE = "WEBCASUALTY"
                            End If
                        Else
                            oDto.INSMODULE = "WEBIP"
                            oDto.UPDMODULE = "WEBIP"
                        End If

                    Else
                        If Request("Cmodule") = "NS" Then
                            oDto.INSMODULE = "WEBNS"
                            oDto.UPDMODULE = "WEBNS"
                        End If
                    End If

                    ' The save result is compared as text: "True" means success, "Patient Already
                    ' Discharged" is shown as sent back, and anything else is reported as a save
                    ' error.
                    Dim svaln As Object = oBll.SaveBedShift(oDto)

                    If svaln = "True" Then
                        oGenFunc.RunScript(Me, "ShowError('Info','Bed Shifted Successfully');", False)
                        ' After success the cleaning-request dialog opens for the vacated
                        ' allocation. Its last argument is 'Y' only when the DosPrint query value
                        ' is "Y"; a missing or different value gives 'N'. JsText escapes each
                        ' value for a quoted JavaScript string.
                        If Not String.IsNullOrEmpty(Request.QueryString("DosPrint")) Then
                            If Request("DosPrint") = "Y" Then
                                oGenFunc.RunScript(Me, "ShowDialogCleaningRequest('" & JsText(oDto.Slno) & "','" & JsText(oDto.IpNo) & "','" & JsText(oDto.AllocationType) & "','Y');", False)
                            Else
                                oGenFunc.RunScript(Me, "ShowDialogCleaningRequest('" & JsText(oDto.Slno) & "','" & JsText(oDto.IpNo) & "','" & JsText(oDto.AllocationType) & "','N');", False)
                            End If
                        Else
                            oGenFunc.RunScript(Me, "ShowDialogCleaningRequest('" & JsText(oDto.Slno) & "','" & JsText(oDto.IpNo) & "','" & JsText(oDto.AllocationType) & "','N');", False)
                        End If

                        ' The header and bed list are reloaded so the repeater shows the new
                        ' allocation, and the target fields are cleared. The date picker is
                        ' redrawn because the partial update replaces its markup.
                        LoadPatientInfo()
                        LoadBedDetails()
                        btSave.Enabled = True
                        Div_BedShift_Room_Type.Value = ""
                        Div_BedShift_Bed_Number.InnerHtml = ""
                        Div_BedShift_Nursing_Station.InnerHtml = ""
                        Hid_Bed_Number.Value = ""
                        Hid_Nursing_Station.Value = ""
                        Hid_Room_TypeDesc.Value = ""
                        oGenFunc.RunScript(Me, "DrawDatePicker();", False)
                    ElseIf svaln = "Patient Already Discharged" Then
                        btSave.Enabled = True
                        oGenFunc.RunScript(Me, "ShowError('Error','" + svaln + "');", False)
                    Else
                        btSave.Enabled = True
                        oGenFunc.RunScript(Me, "ShowError('Error','While Save ');", False)

                    End If

                End If

            End If

        Catch ex As Exception
            Dim oGenFun As New GenFunction()
            oGenFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            oGenFun.RunScript(Me, "ShowError('Error','While Save ');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Turns any value into text that can sit inside a quoted JavaScript string. Nothing becomes an
    ''' empty string, and quotes and backslashes are escaped; no surrounding quotes are added.
    ''' </summary>
    Private Shared Function JsText(ByVal value As Object) As String
        Return HttpUtility.JavaScriptStringEncode(Convert.ToString(value))
    End Function
    ''' <summary>
    ''' Normalises a day/month/rest string before an exact parse. Dashes become slashes and
    ''' one-digit day and month get a leading zero, so "5-3-…" becomes "05/03/…". Fewer than three
    ''' parts throws inside the Try and returns False; dReturnDate receives the parsed value only
    ''' from TryParseExact.
    ''' </summary>
    Public Function ConvertToDate(ByVal sDate As String, ByRef dReturnDate As DateTime, Optional ByVal sDateFormat As String = "dd/MM/yyyy hh:mm:ss tt") As Boolean

        Try
            sDate = sDate.Replace("-", "/")
            Dim dateCur() = sDate.Split("/")
            If dateCur(0).Length = 1 Then
                sDate = "0" & dateCur(0) & "/"
            Else
                sDate = dateCur(0) & "/"
            End If
            If dateCur(1).Length = 1 Then
                sDate = sDate & "0" & dateCur(1) & "/"
            Else
                sDate = sDate & dateCur(1) & "/"
            End If
            ' The third piece (year plus time) is added unchanged, so the time part must already
            ' match the format, for example "hh:mm:ss tt".
            sDate = sDate & dateCur(2)
            Return DateTime.TryParseExact(sDate, sDateFormat, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, dReturnDate)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Page_Load runs before the button click handlers. On every request it checks the session,
    ''' fills the header and reapplies the save-button rights, so those are current when a click
    ''' handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oGenFunc As New GenFunction()
        Dim oIPBll As New IPAdmissionBLL()
        Dim dtParam As New DataTable()
        Dim objGen As New GenFunction
        oGenFunc.CheckSession()
        LoadPatientInfo()

        ' On first load only: reset the selection flag, read the full-rent parameter (defaulting
        ' to "N" when null), bind the bed list, and show the all-beds option only to users who
        ' have that menu right. The repeater is not rebound on postback, so its rows come from the
        ' previous render.
        If Not (IsPostBack) Then
            Me.hidSR.Value = "N"
            dtParam = oIPBll.GetIPParamVariable(Session("HoCode"))
            If (dtParam.Rows.Count > 0) Then
                Me.hidIPCFULLRENTFIRSTOCCUPPT.Value = IIf(IsDBNull(dtParam.Rows(0)("IPC_FULLRENT_FIRSTOCCUPPT")), "N", dtParam.Rows(0)("IPC_FULLRENT_FIRSTOCCUPPT"))
            End If
            LoadBedDetails()
            If LoadSpecificRights() = False Then
                Me.AllSpan.Visible = False
                Me.ChkAll.Visible = False
            Else
                Me.AllSpan.Visible = True
                Me.ChkAll.Visible = True
            End If
            ' The default shift time uses invariant culture, so the AM/PM marker matches what
            ' ConvertToDate parses with InvariantCulture.
            txtOccuppiedDate.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)

        End If
        EditDelRights("")
        RunScript("DrawDatePicker();", False)
        RunScript("setMaxTime(new Date());", False)
    End Sub
    ''' <summary>
    ''' The discharge check comes before any validation. A non-empty status from CheckDischarge
    ''' blocks the save. Request item lookup ignores case, so "IPNo" reads the same value as "IpNo".
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim oGenFunc As New GenFunction()
        Dim oIPBll As New IPDischargeBLL
        Dim sDiscStatus As String = oIPBll.CheckDischarge(Request("IPNo"))
        If sDiscStatus <> "" Then
            oGenFunc.RunScript(Me, "ShowError('Error','Patient Already Discharged');", True)
        Else
            SaveBedShift()
        End If
    End Sub
    ''' <summary>
    ''' Page method that lists the patients already occupying a bed, as numbered HTML lines followed
    ''' by a confirmation prompt. It returns an empty "pnames" when nobody occupies the bed, and an
    ''' empty dictionary with no "pnames" key if an exception is logged.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetPatientOccupied(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim bll As New RefundRequestBLL()
        Dim dt As New DataTable()
        Dim oGenFun As New GenFunction
        Dim IPAdmBll As New IPAdmissionBLL
        Dim result As New Dictionary(Of String, String)
        Dim SearchBuilder As New StringBuilder()
        Dim i As Long = 1
        Try
            dt = IPAdmBll.GetOccupiedBedDetails(paramData.Item("bdcode"), paramData.Item("hocode"))
            If dt.Rows.Count > 0 Then

                SearchBuilder = SearchBuilder.Append("<div id='divAllocation' style='min-height:100px;max-height:300px;overflow:auto;'>")
                For k = 0 To dt.Rows.Count - 1
                    ' Numbers 1–9 get a leading non-breaking space so they line up with two-digit
                    ' numbers; names are proper-cased and HTML-encoded.
                    SearchBuilder = SearchBuilder.Append("" + If(i < 10, "&nbsp;", "") & i & ". " + HttpUtility.HtmlEncode(StrConv(dt.Rows(k)("PTC_PTNAME").ToString(), VbStrConv.ProperCase)) + "</br> ")
                    i = i + 1
                Next k
                SearchBuilder = SearchBuilder.Append("</div>")
                SearchBuilder = SearchBuilder.Append("<div style='text-align: left;margin-top:10px;'>Shift this patient also? </div>")

            Else
                SearchBuilder.Append("")
            End If

            result.Add("pnames", SearchBuilder.ToString())

        Catch ex As Exception
            oGenFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Page method that checks whether the target bed fits the patient's package. A positive result
    ''' returns the package code with no message, -1 reports that the package room period is
    ''' exceeded, and any other value reports that the bed is not under the package.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetBedPackage(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim bll As New RefundRequestBLL()

        Dim pkg As Integer = 0
        Dim oGenFun As New GenFunction
        Dim SftBll As New BedShiftListBLL
        Dim result As New Dictionary(Of String, String)
        Dim msg As String
        msg = ""
        Dim pkcode As String = ""
        Try
            pkg = SftBll.GetPackageBedAvail(paramData.Item("pkCode"), paramData.Item("bdcode"), paramData.Item("ipNo"))
            If pkg > 0 Then
                msg = ""
                pkcode = paramData.Item("pkCode")
            Else
                pkcode = ""
                If pkg = -1 Then
                    msg = "Package Room period exceed for this Room Type"

                Else
                    msg = "Bed not under Package"
                End If
            End If
            result.Add("msg", msg)
            result.Add("pk", pkcode)

        Catch ex As Exception
            oGenFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Page method that builds table rows for the bed picker. Every column of each row becomes a
    ''' lower-case data- attribute for client script, and four cells show bed number, room type,
    ''' station and status.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetBedList(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim oGenFun As New GenFunction
        Dim SftBll As New BedShiftListBLL
        Dim result As New Dictionary(Of String, String)
        Dim SearchBuilder As New StringBuilder()
        Try
            Dim dt As DataTable = SftBll.GetBedList(paramData.Item("hocode"), paramData.Item("nscode"), paramData.Item("all") = "Y")
            For Each dr As DataRow In dt.Rows
                SearchBuilder.Append("<tr")
                For Each dc As DataColumn In dt.Columns
                    SearchBuilder.Append(" data-" + dc.ColumnName.ToLower() + "='" + HttpUtility.HtmlAttributeEncode(dr(dc).ToString()) + "'")
                Next
                ' Status text: OCCUPIED "Y" shows "Shared, occupied"; otherwise BDC_SHAREDBED "Y"
                ' shows "Shared, vacant"; anything else shows "Vacant".
                SearchBuilder.Append("><td>" + HttpUtility.HtmlEncode(dr("BDC_NO").ToString()) + "</td><td>" + HttpUtility.HtmlEncode(dr("RTC_DESC").ToString()) + "</td><td>" + HttpUtility.HtmlEncode(dr("NSC_DESC").ToString()) + "</td><td>" + If(dr("OCCUPIED").ToString() = "Y", "Shared, occupied", If(dr("BDC_SHAREDBED").ToString() = "Y", "Shared, vacant", "Vacant")) + "</td></tr>")
            Next
            result.Add("rows", SearchBuilder.ToString())
        Catch ex As Exception
            oGenFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns True only when the user's menu data for module "NS" contains the unique ID
    ''' BEDSHFTALLBEDLIST. No rows or an exception gives False. The loop can set False on earlier
    ''' rows, but Exit For stops at the first match, so the result is correct.
    ''' </summary>
    Private Function LoadSpecificRights() As Boolean
        Dim oMenuBLL As New MenuBLL()
        Dim t As New DataTable()
        Dim oGenFunc As New GenFunction()
        Dim retVal As Boolean
        Dim dr As DataRow

        Try
            t = oMenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "S", "")
            If t.Rows.Count > 0 Then
                For Each dr In t.Select()
                    If (IIf(IsDBNull(dr("CMENU_UNIQUEID")) = True, "", dr("CMENU_UNIQUEID")) = "BEDSHFTALLBEDLIST") Then
                        retVal = True
                        Exit For
                    Else
                        retVal = False
                    End If
                Next
            Else
                retVal = False
            End If


            Return retVal
        Catch ex As Exception
            oGenFunc.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Registers a script block for the current response, optionally wrapped in a document-ready
    ''' handler. ScriptManager ignores a second block with the same type and key, so the key joins
    ''' the time to the second with a value from Rnd. This lets several scripts in one request all
    ''' be sent.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & CType(Rnd(1500), String), Script, True)
    End Sub

    ''' <summary>
    ''' Switches between the shift form and the room-rent history. The save button is hidden before
    ''' DisplayDetails, which shows it again only when returning to the form. This runs after
    ''' Page_Load, so it overrides the visibility set by EditDelRights.
    ''' </summary>
    Protected Sub ViewButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewButton.Click
        Dim oGenFunc As New GenFunction()
        Try

            Dim dt As New DataTable()
            Dim dtdtl As DataTable
            Dim oBedBll As New InPatientBLL()
            Dim sbedshiftingapp As String = ""
            btSave.Visible = False
            DisplayDetails()

            If Me.hidPatientIP.Value <> "" Then
                ' The rent history is bound even when empty, so an earlier result is cleared. The
                ' pagination script runs after binding so it sees the new rows.
                dtdtl = oBedBll.GetPatientRommRentDetails(Me.hidPatientIP.Value, Session("HoCode").ToString())
                If dtdtl.Rows.Count > 0 Then
                    Me.rptPtRoomSearch.DataSource = dtdtl
                    Me.rptPtRoomSearch.DataBind()
                Else
                    Me.rptPtRoomSearch.DataSource = dtdtl
                    Me.rptPtRoomSearch.DataBind()
                End If
                oGenFunc.RunScript(Me, "setMultiServicePageNation()", False)

            End If
        Catch ex As Exception
            oGenFunc.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' The button's own text records which view is showing: "Back" means history is visible and the
    ''' form is restored; any other text opens the history. SaveBedShift sets the text back to "View
    ''' Previous" so the two stay in step.
    ''' </summary>
    Private Sub DisplayDetails()
        Dim oGenFunc As New GenFunction()
        If Me.ViewButton.Text = "Back" Then
            oGenFunc.RunScript(Me, "$('#divPatientRoomRent').hide();", False)
            oGenFunc.RunScript(Me, "$('#DivHid').show();", False)
            Me.ViewButton.Text = "View Previous"
            btSave.Visible = True
        Else
            rptPtRoomSearch.Visible = True
            oGenFunc.RunScript(Me, "$('#divPatientRoomRent').show();", False)
            oGenFunc.RunScript(Me, "$('#DivHid').hide();", False)
            Me.ViewButton.Text = "Back"
        End If
    End Sub

    ''' <summary>
    ''' Only when opened with From=IP does the user's Add right for BEDSHIFTING set the save
    ''' button's visibility; from any other caller the visibility is left as it is.
    ''' </summary>
    Private Sub EditDelRights(Optional ByVal sFrom As String = "")
        Dim oMenuBLL As New MenuBLL()
        Dim t As New DataTable()
        Dim oUrDto As UserRightsDto
        Dim sbldr As New StringBuilder
        Dim oUserProfileDAL As UserProfileDAL
        oUrDto = New UserRightsDto()
        oUserProfileDAL = New UserProfileDAL()
        If Request("From") = "IP" Then
            oUrDto = oUserProfileDAL.GetUserRightsByUniqueid(Session("UserCode"), "IP", "BEDSHIFTING", Session("HoCode"))
            If oUrDto.Add = True Then
                btSave.Visible = True
            Else
                btSave.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Page method that marks the cleaning request for a vacated bed. An empty bedcode returns
    ''' False without a call. A missing key or any other exception also returns False, and
    ''' apostrophes in the reason are doubled before it is passed on.
    ''' </summary>
    <WebMethod()>
    Public Shared Function CleaningRequest(ByVal paramData As Dictionary(Of String, String)) As Boolean
        Dim oNsBll As New InPatientBLL()
        Dim oGenFunc As New GenFunction
        Dim oClRequest As New CleaningRequestDto

        Dim oHkBll As New HouseKeepingBLL()
        Try
            If paramData("bedcode") <> "" Then
                oClRequest.sbedcode = paramData.Item("bedcode")
                oClRequest.MH_CODE = CType(HttpContext.Current.Session("HoCode"), String)
                oClRequest.dtCleanedDate = DateTime.Now
                oClRequest.cStatus = paramData.Item("status")
                oClRequest.sRemarks = paramData("reason").Replace("'", "''")
                oClRequest.sEmpId = ""
                oClRequest.sCleanedLocation = ""
                oClRequest.ReqFrom = "NS"
                oClRequest.DoCode = paramData("docode")
                oClRequest.ipno = paramData("ipno")
                Return oHkBll.updateCompleteClRequest(oClRequest)
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
