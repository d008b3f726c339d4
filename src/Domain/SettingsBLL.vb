Namespace Cylaza.Mediware.CAS.Domain
    Public Class SettingsBLL
        ''' <summary>The hospitals whose active flag is status, by name; a non-empty code narrows it to that hospital.</summary>
        Public Function GetHospital(ByVal code As String, ByVal status As String) As DataTable
            Return DataAccess.GetTable("SELECT mh_code AS MH_CODE, mhc_desc AS MHC_DESC FROM hospital" &
                " WHERE mh_active = @p0 AND (@p1 = '' OR mh_code = @p1) ORDER BY mhc_desc", status, code)
        End Function
    End Class
End Namespace
