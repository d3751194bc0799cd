Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The booking of a health package that a portal user cancels.
    ''' </summary>
    Public Class PackageBookingDTO
        Public Property Slno As Integer
        Public Property PrSlno As Integer
        Public Property Isnewpatient As String
    End Class
End Namespace
