Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' A portal user's linked patients and their health-package bookings. A linked patient with a
    ''' hospital number has it as PT_NO; one not registered yet has "M" and the member number.
    ''' </summary>
    Public Class PortalUserBLL
        Private Const PatientNumber As String = "COALESCE(m.PPN_PTNO, CONCAT('M', m.PPN_MEMBERSLNO))"

        Public Function GetLinkedPatients(ByVal portalUserCode As String) As DataTable
            Return DbHelper.GetDataTable("SELECT m.PPN_ACTIVE, m.PPN_PTNAME AS PatientName, " & PatientNumber & " AS PT_NO, m.PPN_MEMBERSLNO, m.PPN_PTNAME AS PTC_PTNAME" &
                " FROM PORTALMEMBER m WHERE m.PPN_PUNSLNO = @p0 ORDER BY m.PPN_MEMBERSLNO", Nothing, portalUserCode)
        End Function

        ''' <summary>
        ''' Returns the bookings of every patient linked to the portal user at the hospital, the
        ''' newest first.
        ''' </summary>
        Public Function GetPackageBookingHistory(ByVal portalUserCode As String, ByVal hospitalCode As String) As DataTable
            Return DbHelper.GetDataTable("SELECT b.PBC_SLNO, b.PR_SLNO, IF(m.PPN_PTNO IS NULL, 'Y', 'N') AS PTC_NEWPATIENT, b.PBC_CANCEL, p.PPC_PACKAGEPORTALNAME," &
                " b.PBD_BOOKINGDATE, COALESCE(s.SAC_ALIAS, '') AS SAC_ALIAS, m.PPN_PTNAME AS PTC_PTNAME, b.BILLSTAT, m.PPN_PUNSLNO AS PUN_SLNO, m.PPN_MEMBERSLNO, " & PatientNumber & " AS PT_NO" &
                " FROM PACKAGEBOOKING b JOIN PORTALMEMBER m ON m.PPN_MEMBERSLNO = b.PBC_MEMBERSLNO JOIN PACKAGE p ON p.PPC_SLNO = b.PBC_PPCSLNO" &
                " LEFT JOIN SALUTATION s ON s.SAC_CODE = m.PPN_SACCODE" &
                " WHERE m.PPN_PUNSLNO = @p0 AND b.PBC_MHCODE = @p1 ORDER BY b.PBD_BOOKINGDATE DESC, b.PBC_SLNO DESC", Nothing, portalUserCode, hospitalCode)
        End Function

        ''' <summary>
        ''' Marks the booking cancelled; returns True when it was found.
        ''' </summary>
        Public Function CancelPackage(ByVal booking As PackageBookingDTO) As Boolean
            Return DbHelper.ExecuteNonQuery("UPDATE PACKAGEBOOKING SET PBC_CANCEL = 'Y' WHERE PBC_SLNO = @p0 AND PR_SLNO = @p1", booking.Slno, booking.PrSlno) > 0
        End Function
    End Class
End Namespace
