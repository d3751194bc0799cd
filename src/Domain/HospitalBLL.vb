Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Reads the installation's own hospital.
    ''' </summary>
    Public Class HospitalBLL
        ''' <summary>
        ''' Returns the installation's hospitals (the HOSPITAL table) that fit the criteria.
        ''' </summary>
        Public Function Retrieve(ByVal criteria As Criteria) As List(Of HospitalDto)
            Dim hospitals As New List(Of HospitalDto)
            For Each row As DataRow In DbHelper.GetDataTable("SELECT HospitalCode FROM HOSPITAL", criteria).Rows
                hospitals.Add(New HospitalDto With {.HospitalCode = row("HospitalCode")})
            Next
            Return hospitals
        End Function
    End Class
End Namespace
