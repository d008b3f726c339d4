' Code-behind for a page that lists doctors in a repeater, optionally narrowed to one hospital. On
' first load it fills the hospital dropdown, preselects the session's hospital and runs a search.
' Later searches come from the button click, and both paths go through SearchDoctors.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI

Partial Class Billing_DoctorSearch
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Dim _genFun As New GenFunction
    Dim _billing As New Cylaza.Mediware.CAS.Domain.BillingBLL
    Dim _dtDoctor As DataTable
    ''' <summary>
    ''' Starts empty on every request, since each request builds a new page instance; SearchDoctors
    ''' appends to it.
    ''' </summary>
    Dim _sFilter As String = ""
    Dim _SettingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFun.CheckSession()
        _genFun.RunScript(Me, "setPageNation()", False)
        If Not Me.IsPostBack Then
            cmbHospital.DataSource = _SettingsBLL.GetHospital("", "T")
            cmbHospital.DataTextField = "MHC_DESC"
            cmbHospital.DataValueField = "MH_CODE"
            cmbHospital.DataBind()
            ' Inserted after DataBind so it stays first. SearchDoctors treats index 0 as no
            ' hospital filter.
            cmbHospital.Items.Insert(0, "ALL HOSPITALS")
            cmbHospital.Value = Session("HoCode")
            ' Called directly so the first view already shows the doctor list without a postback.
            btnPatientSearch_Click(sender, e)
        End If

    End Sub

    Private Sub SearchDoctors()

        If cmbHospital.Value.Trim.Length > 0 And cmbHospital.SelectedIndex > 0 Then
            ' Single quotes in the hospital code are doubled before the code is spliced into the
            ' filter text.
            _sFilter &= " doctor_multi.mh_code = '" & cmbHospital.Value.Trim.Replace("'", "''") & "'"
        End If

        _dtDoctor = _billing.GetDoctors(_sFilter)
        rptDoctor.DataSource = _dtDoctor
        rptDoctor.DataBind()


    End Sub

    Protected Sub btnPatientSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPatientSearch.Click
        SearchDoctors()
    End Sub
End Class
