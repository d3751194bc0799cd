Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Reads the hospitals that share this portal.
    ''' </summary>
    Public Class MultiHospitalBLL
        Public Function RetrieveAsDt(ByVal criteria As Criteria) As DataTable
            Return DbHelper.GetDataTable("SELECT MH_Code, MultiHospitalName FROM MULTIHOSPITAL", criteria)
        End Function
    End Class
End Namespace
