Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls

Partial Class LP_PendingProcedureSearch
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Dim _billing As New Cylaza.Sysatro.CAS.Domain.BillingBLL
    ''' <summary>
    ''' Holds the table from the latest query so that the grid can be bound to it after each search.
    ''' </summary>
    Dim _dt As New DataTable
    ''' <summary>
    ''' Shared helper that this page uses to register client scripts, parse the date fields and
    ''' write the error log.
    ''' </summary>
    Dim _genFun As New GenFunction
    Dim CallFrom As String = ""
    Dim decimalCount As Integer

    ''' <summary>
    ''' On the first visit both dates default to today and the grid loads at once, so the page opens
    ''' on today's pending procedures.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Registered before the IsPostBack check, so dateload() is queued on every request,
            ' postbacks included.
            _genFun.RunScript(Me, "dateload();", False)
            If Not IsPostBack Then
                txtFrom.Text = Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                txtTo.Text = Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                GetData()
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Private Sub RunScript(ByVal Script As String)
        ' The key joins a timestamp and a random number, so two blocks registered in the same
        ' second don't share a key and get dropped as duplicates.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub

    Protected Sub BtnShow_Click(sender As Object, e As EventArgs) Handles BtnShow.Click
        Try
            GetData()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Validates both dates, builds a string of SQL conditions from the session and the search
    ''' fields, runs LP_PendingProc with it and binds the result to the grid, stopping at the first
    ''' failed check.
    ''' </summary>
    Public Sub GetData()
        Try
            Dim searchstring As String
            Dim FromDate1 As Date
            Dim ToDate1 As Date
            searchstring = ""
            Dim LPBLL As New Cylaza.Sysatro.CAS.Domain.LabPortalBLL

            If txtFrom.Text = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select from date');", False)
                txtFrom.Focus()
                Exit Sub
            ElseIf _genFun.ConvertToDate(txtFrom.Text, FromDate1, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select a valid from date');", False)
                txtFrom.Focus()
                Exit Sub
            End If

            If txtTo.Text = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select to date');", False)
                txtTo.Focus()
                Exit Sub
            ElseIf _genFun.ConvertToDate(txtTo.Text, ToDate1, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select a valid to date');", False)
                txtTo.Focus()
                Exit Sub
            End If

            ' The converted patient number is written back into the field, so the user sees that
            ' form and the filter built below uses it.
            If (txtPatientNo.Value.Trim.Length > 0) Then
                Dim patientDetails As New Cylaza.Sysatro.CAS.Domain.PatientBLL
                txtPatientNo.Value = patientDetails.PatientNumberConvert(txtPatientNo.Value.Trim)
            End If

            ' Every fragment starts with "and", so the string is a chain of conditions; these two
            ' limit the rows to the codes held in the session.
            searchstring = searchstring + " and  patprocdreqmst.PRC_MHCODE ='" & Session("HoCode") & "'  "
            searchstring = searchstring + " and  patprocdreqmst.PRC_RHCODE ='" & Session("LPRHCode") & "'  "

            If txtTo.Text = "" Then
                searchstring = searchstring & " and patprocdreqmst.PRD_DATE between TO_DATE ('" & FromDate1.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00',  'dd/MM/yyyy hh24:mi:ss')  And TO_DATE ('" & FromDate1.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59',  'dd/MM/yyyy hh24:mi:ss')  "
            Else
                ' The range runs from 00:00:00 of the from day to 23:59:59 of the to day, so both
                ' end days are included in full; equal from and to dates give exactly one whole
                ' day.
                searchstring = searchstring & "and patprocdreqmst.PRD_DATE between TO_DATE ('" & FromDate1.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00',  'dd/MM/yyyy hh24:mi:ss')  And TO_DATE ('" & ToDate1.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59',  'dd/MM/yyyy hh24:mi:ss')  "

            End If

            If txtPatientNo.Value.Trim.Length > 0 And txtPatientNo.Value <> "" Then
                ' Single quotes are doubled so that a quote in the number stays inside the string
                ' literal; the match is exact.
                searchstring = searchstring + " and patprocdreqmst.PT_NO ='" & txtPatientNo.Value.Replace("'", "''") & "'  "
            End If

            If txtMrnId.Value.Trim.Length > 0 And txtMrnId.Value <> "" Then
                ' Case-insensitive substring match on the MRN; quotes are removed, not doubled, so
                ' "O'Neil" searches for "ONEIL".
                searchstring = searchstring & " and (upper(patient.PTC_REFCLINICPTNO) LIKE '%" & txtMrnId.Value.Trim.ToUpper().Replace("'", "") & "%'  )     "
            End If

            If txtPatientName.Value.Trim.Length > 0 And txtPatientName.Value <> "" Then
                searchstring = searchstring & " and (upper(patient.PTC_PTNAME) LIKE '%" & txtPatientName.Value.Trim.ToUpper().Replace("'", "") & "%'  )"
            End If

            _dt = LPBLL.LP_PendingProc(searchstring)

            If _dt.Rows.Count > 0 Then
                ' Val gives 0 for empty or non-numeric text, so the page size changes only when
                ' the hidden field holds a number above 1; CInt rounds, so 12.6 gives 13.
                If Val(hidHeight.Value) > 1 Then
                    rptProcedureSearch.PageSize = CInt(Val(hidHeight.Value))
                End If
                ' Binding Nothing first clears the grid before the new table is bound.
                rptProcedureSearch.DataSource = Nothing
                rptProcedureSearch.DataBind()
                rptProcedureSearch.DataSource = _dt
                rptProcedureSearch.DataBind()
            Else

                ' An empty table is still bound so that old rows disappear, and dateload() is
                ' queued again through the page's own RunScript.
                rptProcedureSearch.DataSource = _dt
                rptProcedureSearch.DataBind()
                RunScript("dateload();")
                Exit Sub
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Errors are logged first, then reported to the user in general terms without the
            ' exception text.
            _genFun.RunScript(Me, "ShowError('Error','The pending procedures could not be loaded');", False)
        End Try
    End Sub

    Protected Sub rptProcedureSearch_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles rptProcedureSearch.PageIndexChanging
        ' The grid holds no data of its own between requests, so after the new index is set the
        ' query runs again to fill that page.
        rptProcedureSearch.PageIndex = e.NewPageIndex
        GetData()
    End Sub

    ''' <summary>
    ''' Restores the defaults of a first visit and reloads, so the grid again shows only today's
    ''' pending procedures.
    ''' </summary>
    Protected Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Try
            txtFrom.Text = Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            txtTo.Text = Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            txtPatientNo.Value = ""
            txtPatientName.Value = ""
            txtMrnId.Value = ""
            GetData()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


End Class
