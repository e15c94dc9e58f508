Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Globalization

Partial Class EMR_Infertilitysurgical

    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request, not on postbacks. It checks the session, then prepares the
    ''' form in a fixed order: it marks the record as new, hides Print, fills the patient's name and
    ''' age, and finally loads any saved surgical record.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then

            If Not IsPostBack Then
                Dim GenFun As New GenFunction
                GenFun.CheckSession()

                ' "Y" tells Save to call Create rather than Update. This must be set before
                ' LoadData, because LoadData switches it to "N" when a stored record is found for
                ' this visit.
                hdnnew.Value = "Y"

                btnPrint.Visible = False

                ' FillNameage runs before LoadData, so a stored infertility record overwrites the
                ' name and age taken from the patient master. When nothing is stored, the master
                ' values stay.
                FillNameage()
                LoadData()
            End If
            ' Queued only on the first load. On postbacks, Save queues disablecontrols itself on
            ' each path that ends the save.
            Me.RunScript("disablecontrols();")
        End If
    End Sub
    ''' <summary>
    ''' Registers an inline client script for the current response. The key joins the current time,
    ''' to the second, with a Rnd value. This lets several scripts queued in one request get
    ''' separate keys, so the error message and the button re-enable from Save's Finally block both
    ''' reach the browser instead of being dropped as duplicates.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Looks up the patient by PT_NO and uses only the first row. The patient's sex decides which
    ''' half of the form is prefilled: "F" fills the wife's name and age, and any other value fills
    ''' the husband's. Any exception is logged and False is returned. The caller ignores that
    ''' result, so the fields just stay empty.
    ''' </summary>
    Public Function FillNameage() As Boolean
        Dim dt As New DataTable

        Dim PatientBLL As New PatientBLL
        Try
            ' Request() searches the query string, form, cookies and server variables with a
            ' case-insensitive key. That is why "PT_NO" here and "pt_no" elsewhere read the same
            ' value.
            dt = PatientBLL.GetPatientById(Request("PT_NO"), "", "", "", "")

            If dt.Rows.Count > 0 Then
                If dt.Rows(0)("PTC_SEX") = "F" Then
                    txtwifename.Value = IIf(IsDBNull(dt.Rows(0)("PTC_PTNAME")), "", dt.Rows(0)("PTC_PTNAME"))
                    txtwifeage.Value = IIf(IsDBNull(dt.Rows(0)("PTN_YEARAGE")), "", dt.Rows(0)("PTN_YEARAGE"))
                Else
                    txthusname.Value = IIf(IsDBNull(dt.Rows(0)("PTC_PTNAME")), "", dt.Rows(0)("PTC_PTNAME"))
                    txthusage.Value = IIf(IsDBNull(dt.Rows(0)("PTN_YEARAGE")), "", dt.Rows(0)("PTN_YEARAGE"))
                End If
            End If

            Return True
        Catch Ex As Exception
            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & Ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, Ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fetches the consultation for the visit, patient and doctor from the request. Stored surgical
    ''' data is read only when that consultation has a nonzero OpnKey. When a row comes back, its
    ''' first row is copied into every control and hdnnew becomes "N". With no consultation or no
    ''' row, the controls keep their current values and hdnnew is left unchanged.
    ''' </summary>
    Public Function LoadData() As Boolean
        Dim Gen As New GenFunction
        Dim OpConsultDto As New OpConsultDto
        Dim InfertilityBLL As New InfertilityBLL
        Dim OpConsultBLL As New OpConsultBLL
        Dim Dt As DataTable = New DataTable
        Dim ObstDt As DataTable = New DataTable

        Try
            OpConsultDto = OpConsultBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
            If OpConsultDto.OpnKey <> 0 Then
                Dt = InfertilityBLL.GetInfertilityData(Request("pt_no"), Request("VisitNo"), OpConsultDto.OpnKey, Request("DoCode"))
                ObstDt = InfertilityBLL.GetObst_Data(Request("pt_no"), Request("VisitNo"), OpConsultDto.OpnKey, Request("DoCode"))

                ' An empty result is normal for a visit with no saved surgical record. The form
                ' then stays in "new" mode.
                If Dt.Rows.Count > 0 Then
                    btnPrint.Visible = False

                    Me.hdnopnkey.Value = IIf(IsDBNull(Dt.Rows(0)("OPN_KEY")), "", Dt.Rows(0)("OPN_KEY"))
                    txthusname.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HUSNAME")), "", Dt.Rows(0)("IN_HUSNAME"))
                    txthusoccupation.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HUSOCC")), "", Dt.Rows(0)("IN_HUSOCC"))
                    txthusqalification.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HUSEDU")), "", Dt.Rows(0)("IN_HUSEDU"))
                    txthusage.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HUSAGE")), "", Dt.Rows(0)("IN_HUSAGE"))

                    txtwifename.Value = IIf(IsDBNull(Dt.Rows(0)("IN_WIFENAME")), "", Dt.Rows(0)("IN_WIFENAME"))
                    txtwifeoccupation.Value = IIf(IsDBNull(Dt.Rows(0)("IN_WIFEOCC")), "", Dt.Rows(0)("IN_WIFEOCC"))
                    txtwifequalification.Value = IIf(IsDBNull(Dt.Rows(0)("IN_WIFEEDU")), "", Dt.Rows(0)("IN_WIFEEDU"))
                    txtwifeage.Value = IIf(IsDBNull(Dt.Rows(0)("IN_WIFEAGE")), "", Dt.Rows(0)("IN_WIFEAGE"))
                    ' The outer null check is needed because IIf evaluates both of its arguments.
                    ' Without the check, CDate would run on a null date and throw. With it, the
                    ' IIf's empty-string branch is never the one used.
                    If Not IsDBNull(Dt.Rows(0)("IN_LAP_DATE")) Then
                        ' Written as day/month/year with two digits each, in the invariant
                        ' culture. This matches the format Save parses, so a loaded date saves
                        ' back unchanged.
                        txtdate.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_DATE")), "", CDate(Dt.Rows(0)("IN_LAP_DATE")).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
                    End If
                    selutrus.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_UTRUS")), "", Dt.Rows(0)("IN_LAP_UTRUS"))
                    txtutrusabnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_UTRUSDATA")), "", Dt.Rows(0)("IN_LAP_UTRUSDATA"))
                    selrightovery.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_ROVARY")), "", Dt.Rows(0)("IN_LAP_ROVARY"))
                    ' One data column serves two controls. When the ovary finding is "PCO", the
                    ' detail is the choice in the PCO dropdown. Otherwise it is free text. Only
                    ' the matching control is filled, and the other keeps whatever it held. Save
                    ' applies the same split.
                    If selrightovery.Value = "PCO" Then
                        selrightoverypco.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_ROVARYDATA")), "", Dt.Rows(0)("IN_LAP_ROVARYDATA"))
                    Else
                        txtrightoveryabnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_ROVARYDATA")), "", Dt.Rows(0)("IN_LAP_ROVARYDATA"))
                    End If
                    selleftovery.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_LOVARY")), "", Dt.Rows(0)("IN_LAP_LOVARY"))
                    If selleftovery.Value = "PCO" Then
                        selleftoverypco.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_LOVARYDATA")), "", Dt.Rows(0)("IN_LAP_LOVARYDATA"))
                    Else
                        txtleftoveryabnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_LOVARYDATA")), "", Dt.Rows(0)("IN_LAP_LOVARYDATA"))
                    End If
                    txtcystectomy.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_CYSTECTOMY")), "", Dt.Rows(0)("IN_LAP_CYSTECTOMY"))
                    sellod.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_LOD")), "", Dt.Rows(0)("IN_LAP_LOD"))
                    selrighttube.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_RTUBE")), "", Dt.Rows(0)("IN_LAP_RTUBE"))
                    sellefttube.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_LTUBE")), "", Dt.Rows(0)("IN_LAP_LTUBE"))

                    seladhesion.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_ADHESION")), "", Dt.Rows(0)("IN_LAP_ADHESION"))
                    selendometriosis.Value = IIf(IsDBNull(Dt.Rows(0)("IN_LAP_ENDOMETRIOSIS")), "", Dt.Rows(0)("IN_LAP_ENDOMETRIOSIS"))
                    txtotherlapro.Value = IIf(IsDBNull(Dt.Rows(0)("IFC_SURLSOTHER")), "", Dt.Rows(0)("IFC_SURLSOTHER"))

                    selcavity.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HYS_CAVITY")), "", Dt.Rows(0)("IN_HYS_CAVITY"))
                    txtcavityabnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HYS_CAVITYDATA")), "", Dt.Rows(0)("IN_HYS_CAVITYDATA"))

                    selgalactorrhea.Value = IIf(IsDBNull(Dt.Rows(0)("IN_GALACTORHEA")), "", Dt.Rows(0)("IN_GALACTORHEA"))
                    selhirsutisam.Value = IIf(IsDBNull(Dt.Rows(0)("IN_HIRSUITISM")), "", Dt.Rows(0)("IN_HIRSUITISM"))
                    txtbaseline.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_SCAN")), "", Dt.Rows(0)("IN_BAS_SCAN"))
                    selbaseutrus.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_UTRUS")), "", Dt.Rows(0)("IN_BAS_UTRUS"))
                    txtbaseutrusnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_UTRYSDATA")), "", Dt.Rows(0)("IN_BAS_UTRYSDATA"))
                    selbaserightovery.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_ROVARY")), "", Dt.Rows(0)("IN_BAS_ROVARY"))
                    ' This is the same PCO split as the laparoscopy ovaries, applied to the
                    ' baseline scan columns.
                    If selbaserightovery.Value = "PCO" Then
                        selbaserightoverypco.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_ROVARYDATA")), "", Dt.Rows(0)("IN_BAS_ROVARYDATA"))
                    Else
                        txtbaserightoveryabnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_ROVARYDATA")), "", Dt.Rows(0)("IN_BAS_ROVARYDATA"))
                    End If
                    selbaseleftovery.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_LOVARY")), "", Dt.Rows(0)("IN_BAS_LOVARY"))
                    If selbaseleftovery.Value = "PCO" Then
                        selbaseleftoverypco.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_LOVARYDATA")), "", Dt.Rows(0)("IN_BAS_LOVARYDATA"))
                    Else
                        txtbaseleftoveryabnormal.Value = IIf(IsDBNull(Dt.Rows(0)("IN_BAS_LOVARYDATA")), "", Dt.Rows(0)("IN_BAS_LOVARYDATA"))
                    End If
                    txtbaseothers.Value = IIf(IsDBNull(Dt.Rows(0)("IFC_SURBSOTHER")), "", Dt.Rows(0)("IFC_SURBSOTHER"))

                    ' From here on, Save updates the existing record instead of creating another.
                    hdnnew.Value = "N"

                End If
            End If
            Return True
        Catch ex As Exception
            Gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Save's Boolean result is discarded. The user sees the outcome only through the client
    ''' scripts that Save queues.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Save()
    End Sub
    ''' <summary>
    ''' Builds the surgical record from the form and writes it as type "SURG" through Create or
    ''' Update, chosen by hdnnew. Husband and wife names are required. A blank one shows a warning
    ''' and returns before anything is written. The laparoscopy date is optional, but the VisitDate
    ''' query value must parse or the save fails through the exception handler. After a successful
    ''' write, the form is reloaded from the stored record.
    ''' </summary>
    Public Function Save() As Boolean
        Dim InfertilityBLL As New InfertilityBLL
        Dim InfertilityDto As New InfertilityDto
        Dim Gen As New GenFunction
        Dim InfertilityObstDto As List(Of InfertilityObstDto)
        Dim InfertilitySemenDto As List(Of InfertilitySemenDto)
        Dim OpConsultBLL As New OpConsultBLL
        Dim OpConsultDto As New OpConsultDto
        Dim LapDt As DateTime
        Dim VisitDt As DateTime


        ' This page collects no obstetric or semen rows. Empty lists are passed so the shared
        ' Create/Update calls still get their collections.
        InfertilityObstDto = New List(Of InfertilityObstDto)
        InfertilitySemenDto = New List(Of InfertilitySemenDto)
        Try

            InfertilityDto.VisitSlno = Request("VisitNo")
            InfertilityDto.PtNo = Request("Pt_No")
            InfertilityDto.DoCode = Request("DoCode")

            If Not txthusname.Value = "" Then
                InfertilityDto.IN_HUSNAME = txthusname.Value
            Else
                ' The warning script also reruns disablecontrols and focuses the missing field.
                ' Returning inside Try still runs the Finally block, so the save button is
                ' re-enabled.
                RunScript("ShowError('Warning','Husband Name Missing ');disablecontrols();$('#txthusname').focus();")
                Return False
            End If

            InfertilityDto.IN_HUSOCC = txthusoccupation.Value
            InfertilityDto.IN_HUSEDU = txthusqalification.Value
            InfertilityDto.IN_HUSAGE = txthusage.Value
            If Not txtwifename.Value = "" Then
                InfertilityDto.IN_WIFENAME = txtwifename.Value
            Else
                RunScript("ShowError('Warning','Wife Name Missing ');disablecontrols();$('#txtwifename').focus();")
                Return False
            End If
            InfertilityDto.IN_WIFEOCC = txtwifeoccupation.Value
            InfertilityDto.IN_WIFEEDU = txtwifequalification.Value
            InfertilityDto.IN_WIFEAGE = txtwifeage.Value

            ' An empty or unparsable date, such as "31-12" or text in another layout, stores
            ' Nothing instead of failing the save.
            If Gen.ConvertToDate(txtdate.Value.Trim, LapDt, "dd/MM/yyyy") = True Then
                InfertilityDto.IN_LAP_DATE = LapDt
            Else
                InfertilityDto.IN_LAP_DATE = Nothing
            End If

            InfertilityDto.IN_LAP_UTRUS = selutrus.Value
            InfertilityDto.IN_LAP_UTRUSDATA = txtutrusabnormal.Value
            InfertilityDto.IN_LAP_ROVARY = selrightovery.Value
            ' When the ovary finding is "PCO", the detail comes from the PCO dropdown. Otherwise
            ' it comes from the abnormal-finding text box, mirroring how LoadData splits the
            ' column.
            If InfertilityDto.IN_LAP_ROVARY = "PCO" Then
                InfertilityDto.IN_LAP_ROVARYDATA = selrightoverypco.Value
            Else
                InfertilityDto.IN_LAP_ROVARYDATA = txtrightoveryabnormal.Value
            End If
            InfertilityDto.IN_LAP_LOVARY = selleftovery.Value
            If InfertilityDto.IN_LAP_LOVARY = "PCO" Then
                InfertilityDto.IN_LAP_LOVARYDATA = selleftoverypco.Value
            Else
                InfertilityDto.IN_LAP_LOVARYDATA = txtleftoveryabnormal.Value
            End If

            ' Only this field has its apostrophes doubled before it is stored: "a'b" becomes
            ' "a''b". Every other text field is passed as typed.
            InfertilityDto.IN_LAP_CYSTECTOMY = txtcystectomy.Value.Replace("'", "''")
            InfertilityDto.IN_LAP_LOD = sellod.Value
            InfertilityDto.IN_LAP_RTUBE = selrighttube.Value
            InfertilityDto.IN_LAP_LTUBE = sellefttube.Value
            InfertilityDto.IN_LAP_ADHESION = seladhesion.Value
            InfertilityDto.IN_LAP_ENDOMETRIOSIS = selendometriosis.Value
            InfertilityDto.IFC_SURLSOTHER = txtotherlapro.Value
            InfertilityDto.IN_HYS_CAVITY = selcavity.Value
            InfertilityDto.IN_HYS_CAVITYDATA = txtcavityabnormal.Value
            InfertilityDto.IN_GALACTORHEA = selgalactorrhea.Value
            InfertilityDto.IN_HIRSUITISM = selhirsutisam.Value
            InfertilityDto.IN_BAS_SCAN = txtbaseline.Value
            InfertilityDto.IN_BAS_UTRUS = selbaseutrus.Value
            InfertilityDto.IN_BAS_UTRYSDATA = txtbaseutrusnormal.Value
            InfertilityDto.IN_BAS_ROVARY = selbaserightovery.Value

            If InfertilityDto.IN_BAS_ROVARY = "PCO" Then
                InfertilityDto.IN_BAS_ROVARYDATA = selbaserightoverypco.Value
            Else
                InfertilityDto.IN_BAS_ROVARYDATA = txtbaserightoveryabnormal.Value
            End If
            InfertilityDto.IN_BAS_LOVARY = selbaseleftovery.Value
            If InfertilityDto.IN_BAS_LOVARY = "PCO" Then
                InfertilityDto.IN_BAS_LOVARYDATA = selbaseleftoverypco.Value
            Else
                InfertilityDto.IN_BAS_LOVARYDATA = txtbaseleftoveryabnormal.Value
            End If

            InfertilityDto.IFC_SURBSOTHER = txtbaseothers.Value

            ' This check runs after the DTO is built but before any database call. A bad or
            ' missing VisitDate throws into the Catch block, which logs it and shows the generic
            ' failure message.
            If Not Gen.ConvertToDate(Request("VisitDate"), VisitDt, "dd/MM/yyyy") Then
                Throw New Exception("Invalid Visit Date")
            End If

            OpConsultDto.DoctorCode = Request("DoCode")

            ' The consultation is fetched again here instead of being taken from hdnopnkey. The
            ' returned object replaces the one above, so the doctor code is assigned again below.
            ' Patient, user, visit, doctor and date are then set from the request and session.
            OpConsultDto = OpConsultBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
            OpConsultDto.PatientNo = Request("pt_no")
            OpConsultDto.UserCode = Session("UserCode")
            OpConsultDto.VisitSlNo = Request("VisitNo")
            OpConsultDto.DoctorCode = Request("DoCode")
            OpConsultDto.VisitDate = VisitDt

            ' hdnnew is "Y" only when no stored record was found on load. Setting it to "N" after
            ' a successful Create makes a second click update the record instead of inserting a
            ' duplicate.
            If hdnnew.Value = "Y" Then
                If InfertilityBLL.Create(InfertilityDto, OpConsultDto, InfertilityObstDto, InfertilitySemenDto, "SURG") Then
                    hdnnew.Value = "N"
                    ' Reloading picks up values as stored, including keys such as OPN_KEY, so
                    ' later saves use the new record. LoadData runs once more after the branch,
                    ' and that second call repeats the same reload.
                    LoadData()
                    ' The success script and the disablecontrols script queued later are both
                    ' emitted, because RunScript gives each one its own key.
                    Me.RunScript("ShowSuccess();NextPage();")
                    btnPrint.Visible = False
                Else
                    Me.RunScript("ShowError('Error','Failed to save data.');disablecontrols();")
                    Return False
                End If
            Else
                If InfertilityBLL.Update(InfertilityDto, OpConsultDto, InfertilityObstDto, InfertilitySemenDto, "SURG") Then
                    LoadData()
                    Me.RunScript("ShowSuccess();NextPage();")
                    btnPrint.Visible = False
                Else
                    Me.RunScript("ShowError('Error','Failed to save data.');disablecontrols();")
                    Return False
                End If
            End If
            LoadData()
            RunScript("disablecontrols();")
            Return True
        Catch ex As Exception
            Gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Me.RunScript("ShowError('Error','Failed to save data.');disablecontrols();")
            Return False
        Finally
            ' The Finally block runs on every exit: success, validation return, failed write or
            ' exception. The save button is therefore re-enabled on the client in each case.
            Me.RunScript("$('#btSave').removeAttr('disabled');")
        End Try
    End Function
End Class
