Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Class PP_PackageHistory
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared helper used for the portal session check, client script injection, date parsing and
    ''' exception logging throughout the page.
    ''' </summary>
    Dim _genFun As New GenFunction

#Region "Page Events"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The portal session is checked first, on every request including postbacks, before any
        ' data is read from Session.
        _genFun.CheckPotalSession()
        If Not IsPostBack Then
            ' LoadHospital must run before LoadHistory because LoadHistory filters bookings by
            ' cmbHospital.SelectedValue.
            LoadHospital()
            LoadHistory()
            FillPatient()
        End If
    End Sub

    Private Sub LoadHospital()
        Try
            Dim _HospitalBLL As New HospitalBLL
            Dim _MultiHospBLL As New MultiHospitalBLL
            Dim _Criteria As New Criteria
            ' The first hospital returned with an empty criteria set supplies the hospital that is
            ' selected by default.
            Dim _dtoHosp As HospitalDto = _HospitalBLL.Retrieve(_Criteria)(0)

            _Criteria.Add("Active", "=", "Y", "")
            cmbHospital.DataSource = _MultiHospBLL.RetrieveAsDt(_Criteria)
            cmbHospital.DataTextField = "MultiHospitalName"
            cmbHospital.DataValueField = "MH_Code"
            cmbHospital.DataBind()
            cmbHospital.SelectedValue = _dtoHosp.HospitalCode

            ' The active list is fetched again here; when exactly one active hospital exists, the
            ' chooser is hidden because there is nothing to pick.
            If _MultiHospBLL.RetrieveAsDt(_Criteria).Rows.Count = 1 Then
                divHospital.Style.Add("display", "none")
            Else
                divHospital.Style.Remove("display")
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Private Sub FillPatient()
        Try
            Dim _ProfileBLL As New PortalUserBLL
            ' Patients linked to the logged-in portal user fill the patient filter; nothing is
            ' bound when the user has no linked patients.
            Dim dtBenifciary As DataTable = _ProfileBLL.GetLinkedPatients(Session("PortalUserCode"))
            If dtBenifciary.Rows.Count > 0 Then
                Dim _active = dtBenifciary.Select("PPN_ACTIVE=1")
                ' Clone yields an empty table with the same columns, so binding by PatientName and
                ' PT_NO still works when no patient is active, where CopyToDataTable would throw
                ' on an empty row array.
                Dim _dt = If(_active.Length > 0, _active.CopyToDataTable(), dtBenifciary.Clone())
                cmbPatient.DataSource = _dt
                cmbPatient.DataTextField = "PatientName"
                cmbPatient.DataValueField = "PT_NO"
                cmbPatient.DataBind()
                Dim cnt As Integer = 0
                ' Attributes are matched to rows by position, so this loop has to run before "ALL"
                ' is inserted at index 0, or every item would take the next row's values.
                For Each item As ListItem In cmbPatient.Items
                    item.Attributes.Add("data-memberid", _dt.Rows(cnt).Item("PPN_MEMBERSLNO"))
                    item.Attributes.Add("data-patname", _dt.Rows(cnt).Item("PTC_PTNAME"))
                    cnt = cnt + 1
                Next

                cmbPatient.Items.Insert(0, New ListItem("ALL", "All"))
                cmbPatient.SelectedIndex = 0
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter from optional arguments; with no arguments, every booking
    ''' for the selected hospital is bound unchanged.
    ''' </summary>
    Private Sub LoadHistory(Optional ByVal Punslno As String = "", Optional ByVal Memberslno As String = "")
        Dim _Dt As DataTable = New PortalUserBLL().GetPackageBookingHistory(Session("PortalUserCode").ToString, cmbHospital.SelectedValue)
        Dim strCondition As String = ""
        If Not IsNothing(_Dt) Then
            If Punslno <> "" Then
                strCondition &= " PUN_SLNO=" & Punslno.Trim & ""
            End If
            If Memberslno <> "" Then
                ' A value that is not 10 characters long is treated as a member serial number:
                ' "M0001234" loses its leading M and CInt turns it into 1234, giving
                ' PPN_MEMBERSLNO=1234, while a 10-character value is compared as text against
                ' PT_NO.
                If Memberslno.Trim.Length <> 10 Then
                    Memberslno = Memberslno.TrimStart("M")
                    strCondition &= " AND PPN_MEMBERSLNO=" & CInt(Memberslno.Trim) & ""
                Else
                    strCondition &= " AND PT_NO='" & Memberslno.Trim.Replace("'", "''") & "'"
                End If
            End If
            If strCondition.Trim.Length > 0 Then
                Dim _filteredDt = _Dt.Select(strCondition)
                ' An empty DataTable is bound when nothing matches, so the repeater is cleared
                ' instead of keeping earlier rows.
                If _filteredDt.Count > 0 Then

                    rptList.DataSource = _filteredDt.CopyToDataTable()
                    rptList.DataBind()
                Else
                    rptList.DataSource = New DataTable
                    rptList.DataBind()
                End If

            Else
                rptList.DataSource = _Dt
                rptList.DataBind()
            End If
        End If
    End Sub

    Protected Sub btndummy_ServerClick(sender As Object, e As EventArgs) Handles btndummy.ServerClick
        Try
            ' The overlay and dialog are shown first; each outcome below hides them again.
            _genFun.RunScript(Me, " $('#BodyCover').show();$('#AppDialog01').show();", True)
            Dim _dto As PackageBookingDTO = New PackageBookingDTO
            ' The booking to cancel is identified by hidden fields that the client fills in before
            ' raising this postback.
            _dto.Slno = hidpbslno.Value
            _dto.PrSlno = hidprslno.Value
            _dto.Isnewpatient = hidnewpat.Value

            Dim Result As Object = New PortalUserBLL().CancelPackage(_dto)
            ' Only a Boolean True counts as success; False or a result of any other type falls
            ' through to the error message.
            If TypeOf Result Is Boolean AndAlso CBool(Result) = True Then
                _genFun.RunScript(Me, " $('#AppDialog01').hide();$('#BodyCover').hide();ShowError('info', 'Package cancelled successfully');", True)
                ' The history is reloaded without filters, so any patient filter is dropped after
                ' a cancellation.
                LoadHistory()
            Else
                _genFun.RunScript(Me, " $('#AppDialog01').hide();$('#BodyCover').hide();ShowError('error', 'Package could not be cancelled');", True)
            End If
        Catch ex As Exception
            _genFun.RunScript(Me, " $('#AppDialog01').hide();$('#BodyCover').hide();ShowError('error', 'Package could not be cancelled');", True)
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub cmbHospital_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHospital.SelectedIndexChanged
        ' Changing the hospital reloads the history unfiltered.
        LoadHistory()
    End Sub

    Protected Sub btndummy1_ServerClick(sender As Object, e As EventArgs) Handles btndummy1.ServerClick
        If cmbPatient.SelectedValue = "All" Then
            LoadHistory()
        Else
            ' The portal user code is passed as the PUN_SLNO filter, and the selected patient
            ' value decides between a member or PT_NO filter.
            LoadHistory(Session("PortalUserCode").ToString, cmbPatient.SelectedValue)
        End If

    End Sub

    Protected Sub rptList_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptList.ItemDataBound
        ' Header, footer and separator rows carry no booking fields, so only data rows are
        ' checked.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim dt As Date
            _genFun.ConvertToDate(CType(e.Item.FindControl("hidBookDt"), HtmlControls.HtmlInputHidden).Value, dt, "dd/MM/yyyy")
            ' Bookings dated more than three days before today lose the button: with today the
            ' 10th, a booking on the 6th is hidden while one on the 7th stays visible.
            If dt < DateTime.Now.Date.AddDays(-3) Then
                e.Item.FindControl("btnupdatecontact").Visible = False
            End If
            ' Cancelled bookings, marked "Y", also lose the button whatever their date.
            If CType(e.Item.FindControl("hidcancel"), HtmlControls.HtmlInputHidden).Value = "Y" Then
                e.Item.FindControl("btnupdatecontact").Visible = False
            End If
        End If
    End Sub
#End Region

End Class
