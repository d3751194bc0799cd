Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' A hospital of the installation.
    ''' </summary>
    Public Class HospitalDto
        Public Property HospitalCode As String
    End Class
End Namespace
