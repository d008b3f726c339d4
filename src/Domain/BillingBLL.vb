Namespace Cylaza.Mediware.CAS.Domain
    Public Class BillingBLL
        ''' <summary>One row per doctor and hospital the doctor works at, by doctor name, numbered in Sl.
        ''' sFilter is a SQL condition on these tables, or empty for every hospital.</summary>
        Public Function GetDoctors(ByVal sFilter As String) As DataTable
            Dim sql As String = "SELECT ROW_NUMBER() OVER (ORDER BY doctor.doc_name, hospital.mhc_desc) AS Sl," &
                " doctor.doc_name AS DOC_NAME, doctor.doc_qual AS DOC_QUAL, speciality.spc_desc AS SPC_DESC," &
                " department.dpc_desc AS DPC_DESC, hospital.mhc_desc AS mhc_desc" &
                " FROM doctor_multi JOIN doctor ON doctor.doc_code = doctor_multi.doc_code" &
                " JOIN hospital ON hospital.mh_code = doctor_multi.mh_code" &
                " LEFT JOIN speciality ON speciality.spc_code = doctor.spc_code" &
                " LEFT JOIN department ON department.dpc_code = doctor.dpc_code"
            If sFilter.Trim.Length > 0 Then sql &= " WHERE" & sFilter
            Return DataAccess.GetTable(sql & " ORDER BY Sl")
        End Function
    End Class
End Namespace
