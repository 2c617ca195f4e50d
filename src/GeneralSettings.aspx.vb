' Code-behind for a page that edits per-hospital portal settings. It binds the hospital-dependent
' dropdowns, loads the saved settings row for the chosen hospital into the form, validates the
' form and saves it as a PortalGenSettingsDTO through PortalUserBLL. Control runs from the first
' load through FillHospital into FillPortalSettings, and again whenever cmbHospital changes, so
' most loaders read cmbHospital.SelectedValue and must run after that list is set. The folder list
' lstPhysicalFolders and the comma-separated hidSelids hidden field are kept in step by the add
' and remove buttons and by the settings loader. A payment-gateway repeater and dialog are filled
' and saved separately, the shared LoadAjax web method returns HTML list fragments for client-side
' lookups, and section visibility is driven by script snippets the handlers queue through
' GenFunction.RunScript.
Imports System
Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Services
Imports System.IO
Imports System.Web.UI.WebControls

Partial Class PP_GeneralSettings
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' One helper instance per request serves the portal session check, error logging and queuing
    ''' client script for every handler.
    ''' </summary>
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' Business-layer instance reused for user lookup and for loading and saving general settings;
    ''' other methods create their own PortalUserBLL instead.
    ''' </summary>
    Dim _PortalUsrBll As New PortalUserBLL
    ''' <summary>
    ''' The portal session check runs before the Try, so anything it throws is not caught by this
    ''' handler's logger.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFun.CheckPotalSession()
        Try
            ' On the initial request the hospital selector's enabled state is set and every list
            ' is bound. FillHospital must come first because the outlet, doctor, lab-outlet and
            ' OP-counter loaders read cmbHospital.SelectedValue.
            If Not IsPostBack Then
                ' A missing CentralHospital session value leaves the dropdown's markup default
                ' untouched; only "Y" enables choosing another hospital.
                If Not IsNothing(Session("CentralHospital")) Then
                    If Session("CentralHospital") = "Y" Then
                        cmbHospital.Enabled = True
                    Else
                        cmbHospital.Enabled = False
                    End If
                End If
                FillHospital()
                ' These run after FillHospital, which may already have bound some of the same
                ' lists through FillPortalSettings, so they bind against the hospital it selected.
                FillPortalUsers()
                FillPortalOutlets()
                FillPortalDoctors()
                FillPortalLabBillingOutlets()
                FillPortalOPCounters()


            Else
                ' On postbacks the folder-mapping block is shown or hidden to match the
                ' attachments dropdown, so its visibility follows the current choice even when the
                ' handler that runs does not touch it.
                If cmbPatientFileAttachments.SelectedValue = "Y" Then
                    DivPhysicalFolderMapping.Style.Remove("display")
                Else
                    DivPhysicalFolderMapping.Style.Add("display", "none")
                End If
            End If
        Catch ex As Exception
            ' Failures are only logged with the method name and request URL; the page still
            ' renders with whatever the controls held when the exception occurred.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Binds the active multi-hospital list and preselects the code from the first hospital record.
    ''' When that code is found in the list, it resets the form and loads that hospital's counters,
    ''' gateways, procedures and saved settings.
    ''' </summary>
    Private Sub FillHospital()
        Try
            Dim objHospital As New HospitalBLL
            Dim objMultiHospitalBll As New MultiHospitalBLL
            Dim objCriteria As New Criteria
            Dim objHospitalDto As HospitalDto
                Dim selectItem As New ListItem("------Select------", "")
                ' The criteria object is still empty here, so this takes the first row of an
                ' unfiltered lookup; the Active filter is added afterwards and applies to the
                ' multi-hospital query only. No rows makes the index throw, which the Catch logs.
                objHospitalDto = objHospital.Retrieve(objCriteria)(0)
                objCriteria.Add("Active", "=", "Y", "")
                cmbHospital.DataSource = objMultiHospitalBll.RetrieveAsDt(objCriteria)
                cmbHospital.DataTextField = "MultiHospitalName"
                cmbHospital.DataValueField = "MH_Code"
                cmbHospital.DataBind()
                ' The placeholder goes in after DataBind so binding does not discard it; index 0
                ' then means no hospital, which the > 0 checks rely on.
                cmbHospital.Items.Insert(0, selectItem)
                ' A hospital code absent from the active list makes this assignment throw, and the
                ' Catch then skips the loading below.
                cmbHospital.SelectedValue = objHospitalDto.HospitalCode
            ' Index 0 is the placeholder, so the dependent loads run only when a real hospital is
            ' selected.
            If cmbHospital.SelectedIndex > 0 Then
                Clear()
                FillPortalOPCounters()
                LoadPaymentGateways()
                LoadProcedures()
                FillPortalSettings()

            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Binds portal users into the default-user list; allUsers is passed straight to GetUsers with
    ''' an empty first argument and defaults to "N".
    ''' </summary>
    Private Sub FillPortalUsers(Optional ByVal allUsers As Char = "N")
        Dim _dtUsers As DataTable

        Try
            Dim selectItem As New ListItem("------Select------", "")
            _dtUsers = _PortalUsrBll.GetUsers("", allUsers)
            cmbDefltPrtluser.DataSource = _dtUsers
            cmbDefltPrtluser.DataTextField = "USC_NAME"
            cmbDefltPrtluser.DataValueField = "US_CODE"
            cmbDefltPrtluser.DataBind()
            ' Placeholder at index 0 with an empty value; btnUpdate treats SelectedIndex <= 0 as
            ' no user chosen.
            cmbDefltPrtluser.Items.Insert(0, selectItem)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Binds outlets of the currently selected hospital; when no hospital is selected, the
    ''' placeholder's empty value is what GetOutlets receives.
    ''' </summary>
    Private Sub FillPortalOutlets()
        Dim _dtOut As DataTable
        Dim _bll As New PortalUserBLL
        Try
            Dim selectItem As New ListItem("------Select------", "")
            _dtOut = _bll.GetOutlets(cmbHospital.SelectedValue)
            cmbDefPrtlOut.DataSource = _dtOut
            cmbDefPrtlOut.DataTextField = "OUC_DESC"
            cmbDefPrtlOut.DataValueField = "OU_CODE"
            cmbDefPrtlOut.DataBind()
            cmbDefPrtlOut.Items.Insert(0, selectItem)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Binds only bill counters whose OUTLETWISE_ITEMS is 'N', under a placeholder item.
    ''' </summary>
    Private Sub FillPortalLabBillingOutlets()
        Dim _dtLbo As DataTable
        Dim selectItem As New ListItem("------Select------", "")
        Dim _bll As New PortalUserBLL
        Try
            _dtLbo = _bll.GetBillCounters(cmbHospital.SelectedValue)
            ' CopyToDataTable throws when no rows match the filter, so for a hospital with no such
            ' counters the list keeps its previous items and only a log entry is written.
            cmbDefLabOut.DataSource = _dtLbo.Select("OUTLETWISE_ITEMS='N'").CopyToDataTable
            cmbDefLabOut.DataTextField = "BCC_DESC"
            cmbDefLabOut.DataValueField = "BC_CODE"
            cmbDefLabOut.DataBind()
            cmbDefLabOut.Items.Insert(0, selectItem)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the doctor source by hospital mode. Central mode asks for the selected hospital's
    ''' doctors with an empty criteria; otherwise all active doctors are listed regardless of
    ''' cmbHospital.
    ''' </summary>
    Private Sub FillPortalDoctors()
        Try
            Dim _dtDoc As DataTable
            Dim selectItem As New ListItem("------Select------", "")
            Dim _crit As New Criteria
            ' If the session value is missing, VB compares Nothing as an empty string, so the
            ' non-central branch runs.
            If Session("CentralHospital") = "Y" Then
                _dtDoc = New DoctorBLL().GetMultiHospitalDoctors(_crit, cmbHospital.SelectedValue)
            Else
                _crit.Add("Active", "=", "Y", " ")
                _dtDoc = New DoctorBLL().RetrieveAsDt(_crit, "")
            End If
            cmbDefPrtlDoc.DataSource = _dtDoc
            cmbDefPrtlDoc.DataTextField = "DocName"
            cmbDefPrtlDoc.DataValueField = "DoCode"
            cmbDefPrtlDoc.DataBind()
            cmbDefPrtlDoc.Items.Insert(0, selectItem)

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region
    
    ''' <summary>
    ''' Page method called from client script. Being Shared, it has no page instance and reads the
    ''' session through HttpContext. It returns an HTML &lt;Ul&gt; fragment, a session-expired
    ''' fragment, a no-data fragment, an empty string for an unrecognised Type, or the text "Error
    ''' Happens" on any exception, including a missing dictionary key.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim mDt As DataTable
        Dim _bll As New PortalUserBLL
        Dim sb As StringBuilder = New StringBuilder
        Try
            ' Len of a missing session value is 0, so both an absent and an empty PortalUserCode
            ' produce the expired message.
            If Len(HttpContext.Current.Session("PortalUserCode")) <= 0 Then
                sb.AppendLine("<Ul>")
                sb.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                sb.AppendLine("</Ul>")
                Return sb.ToString()
            End If
            Select Case paramData("Type")
                ' Needs the keys mhcode and sFilter; each procedure becomes a link that calls
                ' InsertProcedure with the description first and the code second.
                Case "Procedure"
                    mDt = _bll.GetProcedures(paramData("mhcode"), paramData("sFilter"))
                    If mDt.Rows.Count > 0 Then sb.AppendLine("<Ul>")
                    For Each dRow As DataRow In mDt.Rows
                        ' Values pass through JsArgument before going into the javascript: href,
                        ' and the visible label goes through HighlightMatches, which HTML-encodes
                        ' it. For description "Blood Test" and filter "test", the label becomes
                        ' "Blood " followed by a red "test".
                        sb.AppendLine("<li><a href=""javascript:InsertProcedure('" & JsArgument(dRow("PDC_DESC").ToString) & "','" & JsArgument(dRow("pd_code").ToString) & "');"">" & HighlightMatches(dRow("PDC_DESC").ToString, paramData("sFilter"), paramData("sFilter").ToString) & "</a></li>")
                    Next
                    ' The opening tag was written only when rows existed, so the empty case writes
                    ' its own complete list with a single no-data item.
                    If mDt.Rows.Count > 0 Then
                        sb.AppendLine("</Ul>")
                    Else
                        sb.AppendLine("<Ul>")
                        sb.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sb.AppendLine("</Ul>")
                    End If
                ' Needs sFilter and SelId; here the link passes the serial number first and the
                ' description second, the reverse of the Procedure link.
                Case "Files"
                    mDt = _bll.GetFileNames(paramData("sFilter"), paramData("SelId"))
                    If mDt.Rows.Count > 0 Then sb.AppendLine("<Ul>")
                    For Each drr As DataRow In mDt.Rows
                        ' Description and filter are both upper-cased, so the label and its red
                        ' match appear in capitals; the matching itself is case-insensitive either
                        ' way.
                        sb.AppendLine("<li><a href=""javascript:FileNames('" & JsArgument(drr("PHY_SLNO").ToString) & "','" & JsArgument(drr("PHY_DESC").ToString) & "');"">" & HighlightMatches(drr("PHY_DESC").ToString.ToUpper, paramData("sFilter"), paramData("sFilter").ToString.ToUpper) & "</a></li>")
                    Next
                    If mDt.Rows.Count > 0 Then
                        sb.AppendLine("</Ul>")
                    Else
                        sb.AppendLine("<Ul>")
                        sb.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sb.AppendLine("</Ul>")
                    End If
            End Select
            Return sb.ToString()
        Catch ex As Exception
            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error Happens"
        End Try
    End Function
    Private Shared Function JsArgument(ByVal value As String) As String
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(value).Replace("%", "\u0025"))
    End Function
    ''' <summary>
    ''' Builds an HTML-encoded copy of text in which each case-insensitive occurrence of filter is
    ''' replaced by the encoded shown text inside a red span. Regex.Escape makes the filter literal,
    ''' so "a.b" matches only those three characters. A null or empty filter returns the whole text
    ''' encoded, avoiding an empty pattern that would match between every character.
    ''' </summary>
    Private Shared Function HighlightMatches(ByVal text As String, ByVal filter As String, ByVal shown As String) As String
        If String.IsNullOrEmpty(filter) Then Return HttpUtility.HtmlEncode(text)
        Dim result As New StringBuilder
        Dim pos As Integer = 0
        For Each m As Match In Regex.Matches(text, Regex.Escape(filter), RegexOptions.IgnoreCase)
            result.Append(HttpUtility.HtmlEncode(text.Substring(pos, m.Index - pos)))
            result.Append("<span style='color:red'>").Append(HttpUtility.HtmlEncode(shown)).Append("</span>")
            ' Regex matches come in order and do not overlap, so pos never passes the next match.
            ' After "Blood Test" with filter "test", pos is 10 and the tail appended below is
            ' empty.
            pos = m.Index + m.Length
        Next
        result.Append(HttpUtility.HtmlEncode(text.Substring(pos)))
        Return result.ToString()
    End Function
#Region "Update Settings"
    ''' <summary>
    ''' Validates the form in a fixed order and stops at the first failure with a warning. It then
    ''' copies the settings into a PortalGenSettingsDTO, saves it and reloads the saved values. The
    ''' two scripts queued first are sent on every exit path, including validation returns, so the
    ''' main block stays visible after the postback.
    ''' </summary>
    Protected Sub btnUpdate_ServerClick(sender As Object, e As System.EventArgs) Handles btnUpdate.ServerClick
        _genFun.RunScript(Me, "$('#DivMain').show();", True)
        _genFun.RunScript(Me, "ResetDivisions();", True)

        Try
            SvingMasg.InnerText = "Saving..."
            Dim objGenSettDto As New PortalGenSettingsDTO
            Dim _isSaved As Boolean = False
            Dim _lstAttchments As List(Of PortalAttachmentsDTO)
            Dim _dtoAttchMent As PortalAttachmentsDTO
            _genFun.RunScript(Me, "$('#divMessage').hide()", True)
            If cmbHospital.SelectedIndex <= 0 Then
                divMessage.InnerText = "Must Select Hospital !"
                _genFun.RunScript(Me, "$('#divMessage').show();", True)
                cmbHospital.Focus()
                Return
            End If
            ' Val reads only a leading number, so "3 days" gives 3, while "abc" or an empty box
            ' gives 0 and is rejected.
            If CInt(Val(txtAppGraceDays.Value.Trim)) <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Grace Period Should Be Greater Than Zero ');", True)
                txtAppGraceDays.Focus()
                Return
            End If
            If cmbDefltPrtluser.SelectedIndex <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Must Select A Default User');", True)
                cmbDefltPrtluser.Focus()
                Return
            End If
            If cmbDefPrtlOut.SelectedIndex <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Must Select A Default Outlet');", True)
                cmbDefPrtlOut.Focus()
                Return
            End If
            ' Unlike its neighbours this tests < 0. A DropDownList with items reports index 0 when
            ' nothing else is chosen, so this stops only an empty list and the placeholder passes.
            If cmbDefLabOut.SelectedIndex < 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Must Select A Default Lab Billing Outlet ');", True)
                cmbDefLabOut.Focus()
                Return
            End If
            If cmbDefPrtlDoc.SelectedIndex <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Must Select A Default Doctor');", True)
                cmbDefPrtlDoc.Focus()
                Return
            End If
            If cmbOpCounter.SelectedIndex <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Must Select A OP Counter');", True)
                cmbOpCounter.Focus()
                Return
            End If
            ' Fee rows are checked only when payment is enabled. A ticked row needs a procedure
            ' past the blank first item from LoadProcedures and a non-blank amount. The amount is
            ' not parsed here, so non-numeric text is later saved through Val as 0 or as its
            ' leading number.
            If cmbEnablePayment.SelectedValue = "Y" Then

                If chkAdv.Checked = True Then
                    If cmbAdvProcedure.SelectedIndex = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please Select a Valid Procedure');", True)
                        cmbAdvProcedure.Focus()
                        Return
                    ElseIf txtAdvAmount.Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please Enter a Valid Amount ');", True)
                        txtAdvAmount.Focus()
                        Return
                    End If
                End If
                If chkCons.Checked = True Then
                    If cmbConsProcedure.SelectedIndex = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please Select a Valid Procedure');", True)
                        cmbConsProcedure.Focus()
                        Return
                    ElseIf txtConsAmount.Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please Enter a Valid Amount ');", True)
                        txtConsAmount.Focus()
                        Return
                    End If
                End If
                If chkNewReg.Checked = True Then
                    If cmbNewRegProcedure.SelectedIndex = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please Select a Valid Procedure');", True)
                        cmbNewRegProcedure.Focus()
                        Return
                    ElseIf txtNewRegAmount.Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please Enter a Valid Amount ');", True)
                        txtNewRegAmount.Focus()
                        Return
                    End If
                End If
            End If
            With objGenSettDto
                .MultiHospitalCode = cmbHospital.SelectedValue.Trim
                .GracePeriod = Val(txtAppGraceDays.Value.Trim)
                .UserCode = cmbDefltPrtluser.SelectedValue
                ' hidMode is passed through as FillPortalSettings set it.
                .Mode = hidMode.Value.Trim
                .NewUser = cmbAllownewuser.SelectedValue
                .AdvbookDays = txtAdvbookdays.Value.Trim
                .LabResult = cmbLabResultView.SelectedValue
                .DonorRegistration = cmbDonorReg.SelectedValue
                .TreatmentView = cmbTreatment.SelectedValue
                .OuCode = cmbDefPrtlOut.SelectedValue
                .DoCode = cmbDefPrtlDoc.SelectedValue
                .PackageRequired = cmbOPPackage.SelectedValue
                .LabBillingOutletCode = cmbDefLabOut.SelectedValue
                .EnableRadResult = cmbEnableRadResult.SelectedValue
                .EnableTabularView = cmbTabLabResult.SelectedValue
                .EnableFileAttachments = cmbPatientFileAttachments.SelectedValue
                .ResultViewAfterDrView = cmbDrView.SelectedValue
                .OPCounterCode = cmbOpCounter.SelectedValue
                ' Single quotes are removed from the location text before it is stored.
                .Location = txtLocation.Value.Replace("'", "")
                .AllowDistributedDB = cmbDistDb.SelectedValue
                .AllowOTPGeneration = cmbOTPGeneration.SelectedValue
                .AllowInsValidation = ddlinsurance.SelectedValue
                ' Every item in the folder list is sent, selected or not, and each is tagged with
                ' the chosen default user's code.
                _lstAttchments = New List(Of PortalAttachmentsDTO)
                If .EnableFileAttachments = "Y" Then
                    For Each Lit As ListItem In lstPhysicalFolders.Items
                        _dtoAttchMent = New PortalAttachmentsDTO
                        _dtoAttchMent.FileNumber = Lit.Value
                        _dtoAttchMent.UserCode = cmbDefltPrtluser.SelectedValue
                        _lstAttchments.Add(_dtoAttchMent)
                    Next
                End If
                ' With attachments enabled, an empty folder list aborts the save; when attachments
                ' are disabled, ListOfAttachments is left unset on the DTO.
                If .EnableFileAttachments = "Y" Then
                    If _lstAttchments.Count = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please choose folder name');", True)
                        txtPhysicalFile.Focus()
                        Return
                    End If
                    .ListOfAttachments = _lstAttchments
                End If

                .EnableMobileNoValidation = cmbMobileValidation.SelectedValue
                ' A blank entry becomes 10; otherwise Val's number is used, e.g. "9" gives 9. IIf
                ' evaluates both arms, which does no harm here because Val of an empty string is
                ' 0.
                .NoofValidDigits = IIf(txtnoofValidDigits.Value.Trim.Length = 0, 10, Val(txtnoofValidDigits.Value.Trim))
                .DefCountryCode = txtDefCountryCode.Value.Trim
                .Payment = cmbEnablePayment.SelectedValue
                ' With payment off, none of the fee, procedure or gateway fields are assigned, so
                ' they keep the DTO's defaults.
                If .Payment = "Y" Then
                    If chkAdv.Checked = True Then
                        .AdvBookingProcedure = cmbAdvProcedure.SelectedValue
                        .AdvBookingAmt = Val(txtAdvAmount.Value.Trim)
                    Else
                        ' An unticked row is stored as an empty procedure and a zero amount,
                        ' whatever its controls still hold.
                        .AdvBookingProcedure = String.Empty
                        .AdvBookingAmt = 0
                    End If
                    If chkCons.Checked = True Then
                        .ConsultationProcedure = cmbConsProcedure.SelectedValue
                        .ConsultationAmt = Val(txtConsAmount.Value.Trim)
                    Else
                        .ConsultationProcedure = String.Empty
                        .ConsultationAmt = 0
                    End If
                    If chkNewReg.Checked = True Then
                        .RegistrationProcedure = cmbNewRegProcedure.SelectedValue
                        .RegistrationAmt = Val(txtNewRegAmount.Value.Trim)
                    Else
                        .RegistrationProcedure = String.Empty
                        .RegistrationAmt = 0
                    End If
                    ' The total is taken as entered on the page and is not recomputed from the
                    ' three amounts here.
                    .FeeAmt = Val(txtTotal.Value.Trim)
                    If chkEnablePG.Checked Then
                        .GateWay = "Y"
                        ' The gateway whose Default box is ticked supplies the code and name. If
                        ' several are ticked, the last one in the repeater wins; if none is
                        ' ticked, both stay unset.
                        For k As Integer = 0 To RptPGList.Items.Count - 1
                            If CType(RptPGList.Items(k).FindControl("chkDefault"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked Then
                                .PaymentGatewayCode = CType(RptPGList.Items(k).FindControl("hidpgcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                .PaymentGatewayName = CType(RptPGList.Items(k).FindControl("hidpgcdesc"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            End If
                        Next
                    End If
                    ' This is checked after the gateway block, so the box forces GateWay to "N"
                    ' even when chkEnablePG has set "Y".
                    If chkDepAGUser.Checked Then
                        .GateWay = "N"
                    End If
                End If

                ' Only the checked state is written; an unchecked box leaves DefaultHospital at
                ' the DTO's default.
                If chkDefualtHospital.Checked Then
                    .DefaultHospital = "Y"
                End If
            End With
            _isSaved = _PortalUsrBll.SaveGeneralSettings(objGenSettDto)
            ' On success the grace days are cached in session and the form is reloaded from
            ' storage, so it shows what was actually saved.
            If _isSaved = True Then
                Session("GraceDays") = CInt(Val(txtAppGraceDays.Value.Trim))
                FillPortalSettings()
                _genFun.RunScript(Me, "ShowError('Info','Data Updated Successfully');", True)
            Else
                SvingMasg.InnerText = "Error"
                _genFun.RunScript(Me, "ShowError('Warning','Error On Updating Settings');", True)
                Return
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The raw exception message is shown to the user in divMessage as well as logged.
            divMessage.InnerText = ex.Message
            _genFun.RunScript(Me, "$('#divMessage').show();", True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the saved settings row for the selected hospital and copies each column into its
    ''' control, substituting a fixed default when a column is DBNull. Only the first row is used.
    ''' With no row, the form is put into "S" mode and otherwise keeps the values that Clear or
    ''' earlier loads set.
    ''' </summary>
    Private Sub FillPortalSettings()
        Try
            Dim _dtSettings As DataTable = _PortalUsrBll.GetPortalGeneralSettings(cmbHospital.SelectedValue.Trim)
            _genFun.RunScript(Me, "$('#DivMain').slideDown(300);", True)
            If _dtSettings.Rows.Count > 0 Then
                ' Lists are rebound before any SelectedValue is set, so the selections below apply
                ' to the current hospital's items.
                FillPortalUsers()
                FillPortalLabBillingOutlets()
                FillPortalOutlets()
                FillPortalDoctors()
                ' Marks the form as editing an existing row; btnUpdate copies this value into the
                ' DTO's Mode.
                hidMode.Value = "U"

                ' A null or zero grace period shows as 1, in line with btnUpdate's rule that it
                ' must be above zero.
                If IsDBNull(_dtSettings.Rows(0).Item("PSN_APPGRACEDAY")) _
                    OrElse _dtSettings.Rows(0).Item("PSN_APPGRACEDAY") = 0 Then
                    txtAppGraceDays.Value = "1"
                Else
                    txtAppGraceDays.Value = _dtSettings.Rows(0).Item("PSN_APPGRACEDAY")
                End If
                ' A SelectedValue setter throws when the value is not in the list, and the Catch
                ' then stops the rest of the load. The outlet, lab-outlet and doctor blocks below
                ' check with FindByValue first to avoid that.
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_DEFPORTALUSCODE")) Then
                    cmbDefltPrtluser.SelectedIndex = 0
                Else
                    cmbDefltPrtluser.SelectedValue = _dtSettings.Rows(0).Item("PSC_DEFPORTALUSCODE")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ALLOWREGISTRATION")) Then
                    ' Index 1 is the second item declared in the page markup, used as the fallback
                    ' for several of these lists.
                    cmbAllownewuser.SelectedIndex = 1
                Else
                    cmbAllownewuser.SelectedValue = _dtSettings.Rows(0).Item("PSC_ALLOWREGISTRATION")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("MHN_MAXFUTUREAPPOINTDAYS")) Then
                    ' A missing future-booking limit shows as 7.
                    txtAdvbookdays.Value = "7"
                Else
                    txtAdvbookdays.Value = _dtSettings.Rows(0).Item("MHN_MAXFUTUREAPPOINTDAYS")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLELABRESULT")) Then
                    cmbLabResultView.SelectedIndex = 1
                Else
                    cmbLabResultView.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLELABRESULT")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLERADRESULT")) Then
                    cmbEnableRadResult.SelectedIndex = 1
                Else
                    cmbEnableRadResult.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLERADRESULT")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLEBBDONAR")) Then
                    cmbDonorReg.SelectedIndex = 1
                Else
                    cmbDonorReg.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLEBBDONAR")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLETREATMENTVIEW")) Then
                    cmbTreatment.SelectedIndex = 1
                Else
                    cmbTreatment.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLETREATMENTVIEW")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_DEFPORTALOUCODE")) Then
                    ' -1 clears any selection, so the DropDownList falls back to its first item,
                    ' the placeholder, which btnUpdate's <= 0 check then rejects.
                    cmbDefPrtlOut.SelectedIndex = -1
                Else
                    If Not IsNothing(cmbDefPrtlOut.Items.FindByValue(_dtSettings.Rows(0).Item("PSC_DEFPORTALOUCODE"))) Then
                        cmbDefPrtlOut.SelectedValue = _dtSettings.Rows(0).Item("PSC_DEFPORTALOUCODE")
                    Else
                        cmbDefPrtlOut.SelectedIndex = -1
                    End If

                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_DEFPORTLBCODE")) Then
                    cmbDefLabOut.SelectedIndex = -1
                Else
                    If Not IsNothing(cmbDefLabOut.Items.FindByValue(_dtSettings.Rows(0).Item("PSC_DEFPORTLBCODE"))) Then

                        cmbDefLabOut.SelectedValue = _dtSettings.Rows(0).Item("PSC_DEFPORTLBCODE")
                    Else
                        cmbDefLabOut.SelectedIndex = -1

                    End If

                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_DEFPORTALDOCODE")) Then
                    cmbDefPrtlDoc.SelectedIndex = -1
                Else
                    If Not IsNothing(cmbDefPrtlDoc.Items.FindByValue(_dtSettings.Rows(0).Item("PSC_DEFPORTALDOCODE"))) Then
                        cmbDefPrtlDoc.SelectedValue = _dtSettings.Rows(0).Item("PSC_DEFPORTALDOCODE")
                    Else
                        cmbDefPrtlDoc.SelectedIndex = -1
                    End If

                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLEPACKAGEBOOKING")) Then
                    ' Assigning the integer 1 selects the item whose value is "1".
                    cmbOPPackage.SelectedValue = 1
                Else
                    cmbOPPackage.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLEPACKAGEBOOKING")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLEPFILEATTACHMENTS")) Then
                    cmbPatientFileAttachments.SelectedValue = 1
                Else
                    cmbPatientFileAttachments.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLEPFILEATTACHMENTS")
                    ' When attachments are on, every attachment folder returned is bound into the
                    ' list, and each serial number is appended after hidSelids' current contents;
                    ' e.g. an empty field with folders 4 and 7 becomes ",4,7".
                    If _dtSettings.Rows(0).Item("PSC_ENABLEPFILEATTACHMENTS") = "Y" Then
                        Dim _mDt As DataTable = New PortalUserBLL().GetAttachmentFoders("")
                        If Not IsNothing(_mDt) Then
                            lstPhysicalFolders.DataSource = _mDt
                            lstPhysicalFolders.DataTextField = "PHY_DESC"
                            lstPhysicalFolders.DataValueField = "PHY_SLNO"
                            lstPhysicalFolders.DataBind()
                            Dim _SelIds As String = hidSelids.Value
                            For Each drr As DataRow In _mDt.Rows
                                _SelIds = _SelIds & "," & drr("PHY_SLNO").ToString.Trim
                            Next
                            hidSelids.Value = _SelIds
                        End If
                        DivPhysicalFolderMapping.Style.Remove("display")
                    Else
                        DivPhysicalFolderMapping.Style.Add("display", "none")
                    End If
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLETABULARVIEW")) Then
                    cmbTabLabResult.SelectedValue = 1
                Else
                    cmbTabLabResult.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLETABULARVIEW")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_ENABLEMOBILEVALIDATION")) Then
                    cmbMobileValidation.SelectedValue = 1
                Else
                    cmbMobileValidation.SelectedValue = _dtSettings.Rows(0).Item("PSC_ENABLEMOBILEVALIDATION")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSN_VALIDMOBILEDIGITS")) Then
                    ' The fallback of 10 digits matches btnUpdate's default for a blank entry.
                    txtnoofValidDigits.Value = 10
                Else
                    txtnoofValidDigits.Value = _dtSettings.Rows(0).Item("PSN_VALIDMOBILEDIGITS")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_DEFCOUNTRYCODE")) Then
                    txtDefCountryCode.Value = "091"
                Else
                    txtDefCountryCode.Value = _dtSettings.Rows(0).Item("PSC_DEFCOUNTRYCODE")
                End If
                If IsDBNull(_dtSettings.Rows(0).Item("PSC_RESULTAFTERDRVIEW")) Then
                    cmbDrView.SelectedIndex = 1
                Else
                    cmbDrView.SelectedValue = _dtSettings.Rows(0).Item("PSC_RESULTAFTERDRVIEW")
                End If
                ' The OP counter, distributed-DB, OTP and insurance lists take the saved value
                ' directly, so a value missing from the list throws into the Catch.
                If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_OPCNTRCODE")) Then
                    cmbOpCounter.SelectedValue = _dtSettings.Rows(0).Item("PSC_OPCNTRCODE")
                Else
                    cmbOpCounter.SelectedIndex = -1
                End If
                If Not IsDBNull(_dtSettings.Rows(0).Item("MHC_LOCATIONS")) Then
                    txtLocation.Value = _dtSettings.Rows(0).Item("MHC_LOCATIONS")
                Else
                    txtLocation.Value = ""
                End If
                If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_DISTRIBUTED")) Then
                    cmbDistDb.SelectedValue = _dtSettings.Rows(0).Item("PSC_DISTRIBUTED")
                Else
                    cmbDistDb.SelectedIndex = -1
                End If
                If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_OTPGENERATIONREQ")) Then
                    cmbOTPGeneration.SelectedValue = _dtSettings.Rows(0).Item("PSC_OTPGENERATIONREQ")
                Else
                    cmbOTPGeneration.SelectedIndex = -1
                End If
                If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_INSURANCE")) Then
                    ddlinsurance.SelectedValue = _dtSettings.Rows(0).Item("PSC_INSURANCE")
                Else
                    ddlinsurance.SelectedIndex = -1
                End If
                If _dtSettings.Rows(0).Item("PSC_DEFAULTHOSPITAL") = "Y" Then
                    chkDefualtHospital.Checked = True
                Else
                    chkDefualtHospital.Checked = False
                End If

                ' Gateways and procedure lists are rebound before the payment section sets their
                ' selections.
                LoadPaymentGateways()
                LoadProcedures()
                If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_PAYMENT")) Then
                    cmbEnablePayment.SelectedValue = _dtSettings.Rows(0).Item("PSC_PAYMENT")
                    If _dtSettings.Rows(0).Item("PSC_PAYMENT") = "Y" Then
                        DivPaymentDetailsDiv.Style.Remove("display")
                        ' ADVEXST, CONSEXST and REGEXST flag whether each fee row was configured.
                        ' A configured row is ticked, and its procedure and amount controls have
                        ' their client-side disabled attribute removed.
                        If _dtSettings.Rows(0).Item("ADVEXST") = "Y" Then
                            chkAdv.Checked = True
                            Me.cmbAdvProcedure.ClearSelection()
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_ADVCODE")) Then
                                cmbAdvProcedure.SelectedValue = _dtSettings.Rows(0).Item("PSC_ADVCODE")
                                cmbAdvProcedure.Attributes.Remove("disabled")
                            End If
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PSN_ADVFEE")) Then
                                ' FormatNumber without digit grouping gives two decimals, e.g.
                                ' 1500 shows as 1500.00, which Val reads back in full on save,
                                ' where a grouped "1,500.00" would read as 1.
                                txtAdvAmount.Value = FormatNumber(_dtSettings.Rows(0).Item("PSN_ADVFEE"), 2, , , TriState.False)
                                txtAdvAmount.Attributes.Remove("disabled")
                            Else
                                txtAdvAmount.Value = String.Empty
                            End If
                        Else
                            ' An unconfigured row is unticked, its procedure is reset to the blank
                            ' item and its amount is cleared.
                            chkAdv.Checked = False
                            cmbAdvProcedure.SelectedIndex = 0
                            txtAdvAmount.Value = String.Empty
                        End If
                        If _dtSettings.Rows(0).Item("CONSEXST") = "Y" Then
                            chkCons.Checked = True
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_CONCODE")) Then
                                cmbConsProcedure.SelectedValue = _dtSettings.Rows(0).Item("PSC_CONCODE")
                                cmbConsProcedure.Attributes.Remove("disabled")
                            End If
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PSN_CONFEE")) Then
                                txtConsAmount.Value = FormatNumber(_dtSettings.Rows(0).Item("PSN_CONFEE"), 2, , , TriState.False)
                                txtConsAmount.Attributes.Remove("disabled")
                            Else
                                txtConsAmount.Value = String.Empty
                            End If
                        Else
                            chkCons.Checked = False
                            cmbConsProcedure.SelectedIndex = 0
                            txtConsAmount.Value = String.Empty
                        End If
                        If _dtSettings.Rows(0).Item("REGEXST") = "Y" Then

                            chkNewReg.Checked = True
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_REGCODE")) Then
                                cmbNewRegProcedure.SelectedValue = _dtSettings.Rows(0).Item("PSC_REGCODE")
                                cmbNewRegProcedure.Attributes.Remove("disabled")
                            End If
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PSN_REGFEE")) Then
                                txtNewRegAmount.Value = FormatNumber(_dtSettings.Rows(0).Item("PSN_REGFEE"), 2, , , TriState.False)
                                txtNewRegAmount.Attributes.Remove("disabled")
                            Else
                                txtNewRegAmount.Value = String.Empty
                            End If
                        Else
                            chkNewReg.Checked = False
                            cmbNewRegProcedure.SelectedIndex = 0
                            txtNewRegAmount.Value = String.Empty
                        End If
                        If Not IsDBNull(_dtSettings.Rows(0).Item("PSN_APPAMOUNT")) Then
                            txtTotal.Value = FormatNumber(_dtSettings.Rows(0).Item("PSN_APPAMOUNT"), 2, , , TriState.False)
                        Else
                            txtTotal.Value = String.Empty
                        End If

                        ' Only "Y" and "N" change the two gateway boxes; any other non-null value
                        ' leaves them as Clear set them.
                        If Not IsDBNull(_dtSettings.Rows(0).Item("PSC_PAYGATEWAY")) Then
                            If _dtSettings.Rows(0).Item("PSC_PAYGATEWAY") = "Y" Then
                                chkEnablePG.Checked = True
                            ElseIf _dtSettings.Rows(0).Item("PSC_PAYGATEWAY") = "N" Then
                                chkDepAGUser.Checked = True
                            End If
                        Else
                            chkEnablePG.Checked = False
                            chkDepAGUser.Checked = False
                        End If
                        If chkEnablePG.Checked Then
                            divPGDetails.Style.Remove("display")
                        Else
                            divPGDetails.Style.Add("display", "none")
                        End If

                        ' The repeater is bound again so that the Default box can be ticked on
                        ' fresh items for the saved PG_SLNO.
                        LoadPaymentGateways()
                        Dim _pgCode As String

                        For k As Integer = 0 To RptPGList.Items.Count - 1
                            _pgCode = CType(RptPGList.Items(k).FindControl("hidpgcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim
                            ' A null PG_SLNO shows a warning and returns at the first repeater
                            ' item, skipping ResetDivisions. With an empty repeater the loop does
                            ' not run and no warning appears.
                            If Not IsDBNull(_dtSettings.Rows(0).Item("PG_SLNO")) Then

                                If _pgCode = _dtSettings.Rows(0).Item("PG_SLNO") Then
                                    CType(RptPGList.Items(k).FindControl("chkDefault"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True
                                End If
                            Else
                                _genFun.RunScript(Me, "ShowError('Warning','Please check payment gateway settings');", True)
                                Return
                            End If

                        Next
                        _genFun.RunScript(Me, "ResetDivisions();", True)
                    Else
                        DivPaymentDetailsDiv.Style.Add("display", "none")
                    End If
                End If
            Else
                ' With no saved row, "S" mode is recorded for btnUpdate and the gateway details
                ' are hidden.
                hidMode.Value = "S"
                txtLocation.Value = ""
                divPGDetails.Style.Add("display", "none")
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Failed To Load General Settings ');", True)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the fields that FillPortalSettings may leave untouched, so values from a previously
    ''' shown hospital do not carry over. Setting cmbEnablePayment to "N" needs that item in the
    ''' markup; otherwise the setter throws and the rest of the reset is skipped.
    ''' </summary>
    Private Sub Clear()
        Try
            txtAppGraceDays.Value = 1
            chkActive.Checked = False
            chkAdv.Checked = False
            chkCons.Checked = False
            chkEnablePG.Checked = False
            chkDepAGUser.Checked = False
            txtAdvAmount.Value = String.Empty
            txtConsAmount.Value = String.Empty
            chkNewReg.Checked = False
            txtNewRegAmount.Value = String.Empty
            txtTotal.Value = String.Empty
            cmbEnablePayment.SelectedValue = "N"
            txtLocation.Value = ""
            chkDefualtHospital.Checked = False
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the hospital-dependent lists and settings when a real hospital is picked; choosing
    ''' the placeholder leaves the previous hospital's data on screen. The default-user list is
    ''' rebound only through FillPortalSettings, when a saved row exists.
    ''' </summary>
    Protected Sub cmbHospital_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHospital.SelectedIndexChanged
        Try
            If cmbHospital.SelectedIndex > 0 Then
                Clear()
                FillPortalOPCounters()
                FillPortalOutlets()
                FillPortalLabBillingOutlets()
                FillPortalDoctors()
                LoadPaymentGateways()
                LoadProcedures()
                FillPortalSettings()
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Adds the folder chosen in the lookup, with its serial in hidFileNo and its name in
    ''' txtPhysicalFile, by copying the current items into a table plus one new row and rebinding.
    ''' An empty hidFileNo adds an item with an empty value, and a number already listed is added
    ''' again. The number is also appended to hidSelids, and both inputs are cleared.
    ''' </summary>
    Protected Sub btnpermit_ServerClick(sender As Object, e As EventArgs) Handles btnpermit.ServerClick
        _genFun.RunScript(Me, "$('#DivMain').show();", True)
        Try
            Dim _dt As New DataTable
            Dim _dr As DataRow
            _dt.Columns.Add("PHY_SLNO")
            _dt.Columns.Add("PHY_DESC")
            For Each lit As System.Web.UI.WebControls.ListItem In lstPhysicalFolders.Items
                _dr = _dt.NewRow()
                _dr("PHY_SLNO") = lit.Value
                _dr("PHY_DESC") = lit.Text
                _dt.Rows.Add(_dr)
            Next
            _dr = _dt.NewRow()
            _dr("PHY_SLNO") = hidFileNo.Value.Trim
            _dr("PHY_DESC") = txtPhysicalFile.Value.Trim
            _dt.Rows.Add(_dr)
            lstPhysicalFolders.DataSource = _dt
            lstPhysicalFolders.DataTextField = "PHY_DESC"
            lstPhysicalFolders.DataValueField = "PHY_SLNO"
            lstPhysicalFolders.DataBind()
            hidSelids.Value = hidSelids.Value & "," & hidFileNo.Value.Trim
            hidFileNo.Value = String.Empty
            txtPhysicalFile.Value = String.Empty


        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the folder list without the selected items and drops their numbers from hidSelids.
    ''' </summary>
    Protected Sub btnremove_ServerClick(sender As Object, e As EventArgs) Handles btnremove.ServerClick
        _genFun.RunScript(Me, "$('#DivMain').show();", True)

        Dim lstDeleted As New ArrayList
        Dim _dt As New DataTable
        Dim _dr As DataRow

        Dim _removedRows() As DataRow
        Try
            _dt.Columns.Add("PHY_SLNO")
            _dt.Columns.Add("PHY_DESC")
            ' Starts with -1 so the IN list is never empty; selecting 4 and 9 gives "-1,4,9" and
            ' the filter [PHY_SLNO] IN (-1,4,9).
            Dim _SelIds As String = "-1"
            For Each lit As System.Web.UI.WebControls.ListItem In lstPhysicalFolders.Items
                _dr = _dt.NewRow()
                _dr("PHY_SLNO") = lit.Value
                _dr("PHY_DESC") = lit.Text
                _dt.Rows.Add(_dr)
                If lit.Selected Then
                    _SelIds = _SelIds & "," & lit.Value
                    lstDeleted.Add(lit.Value)
                End If
            Next
            ' The warning appears only when the list has no items at all; with items but none
            ' selected, the list is rebound unchanged.
            If _dt.Rows.Count > 0 Then
                _removedRows = _dt.Select("[PHY_SLNO] IN (" & _SelIds & ")")
                If _removedRows.Count > 0 Then
                    For Each _drr As DataRow In _removedRows
                        _dt.Rows.Remove(_drr)
                    Next
                End If
                _dt.AcceptChanges()
                lstPhysicalFolders.DataSource = _dt
                lstPhysicalFolders.DataTextField = "PHY_DESC"
                lstPhysicalFolders.DataValueField = "PHY_SLNO"
                lstPhysicalFolders.DataBind()
                Dim _SelItem As String = hidSelids.Value
                For Each item As String In lstDeleted
                    ' Contains is a substring test, so it can be true because of a longer number;
                    ' the Split/Where step then removes only exact entries. With ",4,14" and 4
                    ' removed, the pieces "", "4", "14" become "", "14", joined as ",14".
                    If _SelItem.Contains(item) = True Then
                        _SelItem = String.Join(",", _SelItem.Split(","c).Where(Function(id) id <> item))
                    End If
                Next
                ' Removed numbers are taken out of hidSelids as whole ",n" pieces, and any
                ' trailing comma is trimmed.
                hidSelids.Value = _SelItem.TrimEnd(","c)
            Else
                _genFun.RunScript(Me, "ShowError('Warning',' Please Select an Item to Remove');", True)
                Return
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

#Region "Payment Gateway"

    ''' <summary>
    ''' Saves the gateway dialog: validation first, then a PortalPGSettingsDTO for the selected
    ''' hospital. An empty hidPgcode makes it a new gateway ("N"); a code placed there by the
    ''' repeater's ViewDetails makes it an edit ("E") of that serial number.
    ''' </summary>
    Protected Sub btnSavePayment_ServerClick(sender As Object, e As EventArgs) Handles btnSavePayment.ServerClick
        _genFun.RunScript(Me, "$('#DivMain').show();", True)
        _genFun.RunScript(Me, "ResetDivisions();", True)
        Try
            If ValidateData() = False Then
                Return
            End If
            Dim objPGSettDto As New PortalPGSettingsDTO
            With objPGSettDto

                .Pg_Name = txtGatewayName.Value.Trim
                ' The merchant ID is stored as typed, without the Trim applied to the other
                ' fields.
                .Pg_MerchantId = txtMerchantID.Value
                .Pg_SaltKey = txtSaltKey.Value.Trim
                .Pg_BaseUrl = txtBaseUrl.Value.Trim
                .Pg_ServiceProvider = txtServiceProvider.Value.Trim
                .Pg_SuccessUrl = txtSuccessUrl.Value.Trim
                .Pg_FailureUrl = txtFailureUrl.Value.Trim
                If chkActive.Checked = True Then
                    .Pg_Active = "Y"
                Else
                    .Pg_Active = "N"
                End If
                If hidPgcode.Value.Trim.Length = 0 Then
                    .Mode = "N"
                Else
                    .Mode = "E"
                    .Pg_Slno = hidPgcode.Value.Trim
                End If
                .MultiHospitalCode = cmbHospital.SelectedValue

            End With
            Dim _result As Object = New PortalUserBLL().SaveEditPaymentGateWay(objPGSettDto)
            ' The BLL returns either a Boolean or some other value. A non-Boolean is shown as text
            ' in divPGSuccess with the dialog reopened, and the gateway list is refreshed only
            ' after a True result.
            If TypeOf _result Is Boolean Then
                If _result = True Then
                    _genFun.RunScript(Me, "ShowError('Info','Data Updated Successfully');", True)
                    _genFun.RunScript(Me, "ShowDialog();", False)
                    LoadPaymentGateways()
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Error While Updating Data');", True)
                    Return
                End If

            Else
                divPGSuccess.InnerText = _result
                _genFun.RunScript(Me, "$('#divPGSuccess').show();", True)
                _genFun.RunScript(Me, "ShowDialog();", False)
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Checks the gateway fields in order and reports only the first blank one. Each failure script
    ''' also re-shows BodyCover and divNewPat, so the dialog is still open after the postback. An
    ''' exception returns False without logging.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Try
            If txtGatewayName.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Payment Gateway Name'); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtGatewayName.Focus()
                Return False
            ElseIf txtMerchantID.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Merchant ID '); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtMerchantID.Focus()
                Return False
            ElseIf txtSaltKey.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Salt/Hash Key'); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtSaltKey.Focus()
                Return False
            ElseIf txtServiceProvider.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Service Provider Name'); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtServiceProvider.Focus()
                Return False
            ElseIf txtBaseUrl.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Base Url '); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtBaseUrl.Focus()
                Return False
            ElseIf txtSuccessUrl.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Success Url'); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtSuccessUrl.Focus()
                Return False
            ElseIf txtFailureUrl.Value.Trim.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please Enter Failure Url'); $('#BodyCover').show(); $('#divNewPat').show();", True)
                txtFailureUrl.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Binds the selected hospital's saved gateways, fetched with the arguments "" and "P", into
    ''' the repeater. A Nothing result binds an empty table, so the repeater renders no rows instead
    ''' of keeping the previous ones.
    ''' </summary>
    Public Sub LoadPaymentGateways()
        Try
            Dim _mDt As DataTable = New PortalUserBLL().GetSavedGateways(cmbHospital.SelectedValue, "", "P")
            If Not IsNothing(_mDt) Then
                RptPGList.DataSource = _mDt
                RptPGList.DataBind()
            Else
                RptPGList.DataSource = New DataTable
                RptPGList.DataBind()
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Binds one procedure table into the three fee lists, giving the second and third their own
    ''' copies. Each list gets its own blank ListItem with value "0", because one ListItem instance
    ''' in several lists would share its Selected state; btnUpdate treats index 0 as no procedure.
    ''' </summary>
    Private Sub LoadProcedures()
        Dim pItem As New ListItem(" ", "0")
        Dim cItem As New ListItem(" ", "0")
        Dim rItem As New ListItem(" ", "0")
        Try
            Dim _mDt As DataTable = New PortalUserBLL().GetProceduresForConsultation(cmbHospital.SelectedValue)
            If Not IsNothing(_mDt) Then
                cmbAdvProcedure.DataSource = _mDt
                cmbAdvProcedure.DataTextField = "PDC_DESC"
                cmbAdvProcedure.DataValueField = "PD_CODE"
                cmbAdvProcedure.DataBind()
                cmbAdvProcedure.Items.Insert(0, pItem)
                cmbConsProcedure.DataSource = _mDt.Copy
                cmbConsProcedure.DataTextField = "PDC_DESC"
                cmbConsProcedure.DataValueField = "PD_CODE"
                cmbConsProcedure.DataBind()
                cmbConsProcedure.Items.Insert(0, cItem)

                cmbNewRegProcedure.DataSource = _mDt.Copy
                cmbNewRegProcedure.DataTextField = "PDC_DESC"
                cmbNewRegProcedure.DataValueField = "PD_CODE"
                cmbNewRegProcedure.DataBind()
                cmbNewRegProcedure.Items.Insert(0, rItem)
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Handles the repeater's ViewDetails command by re-reading the hospital's gateways, finding
    ''' the row whose PG_SLNO equals the command argument and copying it into the dialog. Storing
    ''' the code in hidPgcode makes a later btnSavePayment an edit; other command names do nothing.
    ''' </summary>
    Protected Sub RptPGList_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptPGList.ItemCommand
        _genFun.RunScript(Me, "$('#DivMain').show();", True)
        _genFun.RunScript(Me, "ResetDivisions();", True)
        Try
            Select Case e.CommandName
                Case "ViewDetails"
                    _genFun.RunScript(Me, "ShowDialog();", False)
                    Dim _code As Object = e.CommandArgument
                    Dim _mDt As DataTable = New PortalUserBLL().GetSavedGateways(cmbHospital.SelectedValue, "", "P")
                    If Not IsNothing(_mDt) Then
                        If _mDt.Rows.Count > 0 Then
                            ' The argument is compared as a quoted string. When no row matches,
                            ' the dialog opens with whatever values it already held.
                            Dim drr() As DataRow = _mDt.Select("[PG_SLNO]='" & _code & "'")
                            If drr.Count > 0 Then
                                hidPgcode.Value = _code
                                txtGatewayName.Value = drr(0)("PGC_PAYGATEWAYNAME")
                                txtMerchantID.Value = drr(0)("PGC_MERCHANTKEY")
                                txtSaltKey.Value = drr(0)("PGC_HASHKEY")

                                txtServiceProvider.Value = drr(0)("PGC_SERVICEPROVIDER")
                                txtBaseUrl.Value = drr(0)("PGC_SENTURL")
                                txtSuccessUrl.Value = drr(0)("PGC_SUCCESSURL")
                                txtFailureUrl.Value = drr(0)("PGC_FAILUREURL")
                                If drr(0)("PGC_ACTIVE") = "Y" Then
                                    chkActive.Checked = True
                                Else
                                    chkActive.Checked = False
                                End If


                            End If
                        End If
                    End If
            End Select
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Binds the selected hospital's OP counters under a placeholder; since it reads
    ''' cmbHospital.SelectedValue, it must follow FillHospital or a hospital change, and btnUpdate
    ''' requires a choice past index 0.
    ''' </summary>
    Private Sub FillPortalOPCounters()
        Dim _dtCun As DataTable
        Dim selectItem As New ListItem("------Select------", "")

        Try

            _dtCun = New PortalUserBLL().GetOPCounters(cmbHospital.SelectedValue)
            cmbOpCounter.DataSource = _dtCun
            cmbOpCounter.DataTextField = "CNC_DESC"
            cmbOpCounter.DataValueField = "CN_CODE"
            cmbOpCounter.DataBind()
            cmbOpCounter.Items.Insert(0, selectItem)

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


End Class
