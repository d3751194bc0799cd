Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Package History, served by the portal that start.sh starts, on the sample data of db/data.sql:
''' portal user 1 has bookings 101 to 105 and 108 at MH01 (the installation's hospital) and 106
''' and 107 at MH02; user 2's booking 201 and user 3's 301 are never user 1's.
''' </summary>
Public Class PackageHistoryTests
    ''' <summary>
    ''' The tests share one database and run one at a time, since the assembly disables
    ''' parallelization, so each test that changes data restores it in a Finally block.
    ''' </summary>
    <Fact>
    Public Sub OpensWithTheUsersBookingsAtTheInstallationsHospital()
        Dim visit = Portal.SignedIn("1")
        ' MH01 comes preselected because it is in the HOSPITAL table; MH02 comes from
        ' MULTIHOSPITAL.
        Assert.Matches("<option selected=""selected"" value=""MH01"">City General Hospital</option>\s*<option value=""MH02"">Lakeside Hospital</option>\s*</select>", visit.Html)
        ' The patient values come from the COALESCE in PortalUserBLL. John Smith has the hospital
        ' number MH01000010. Mary Smith has none yet, so her value is M followed by her member
        ' number, giving M11.
        Assert.Matches("<option selected=""selected"" value=""All"">ALL</option>\s*<option value=""MH01000010""[^>]*>JOHN SMITH</option>\s*<option value=""M11""[^>]*>MARY SMITH</option>\s*</select>", visit.Html)
        Assert.Matches("Sno\.\s*</th>\s*<th[^>]*>\s*Package\s*</th>\s*<th[^>]*>\s*Booking Date\s*</th>\s*<th[^>]*>\s*Patient\s*</th>", visit.Html)
        ' Both lists are sorted, so only which bookings appear is checked. The MH02 bookings 106
        ' and 107 must be absent.
        Assert.Equal({"101", "105", "102", "104", "108", "103"}.OrderBy(Function(s) s), visit.Bookings().OrderBy(Function(s) s))
        ' The \/ in the format is a literal slash, not the culture's date separator. The patient
        ' cell shows the salutation alias followed by the name.
        Assert.Matches("<td>\s*2\s*<input[^>]*>[\s\S]*Master Health Check\s*</td>\s*<td>\s*" & Date.Today.ToString("dd\/MM\/yyyy") & "\s*<input[^>]*>\s*</td>\s*<td>\s*Mr\.John Smith\s*</td>", visit.Row("101"))
    End Sub

    <Fact>
    Public Sub ChangingTheHospitalShowsItsBookings()
        Dim visit = Portal.SignedIn("1")
        visit.PostBack("cmbHospital", "cmbHospital", "MH02")
        ' Here the order is compared as well as the content.
        Assert.Equal({"106", "107"}, visit.Bookings())
        Assert.Contains("<option selected=""selected"" value=""MH02"">", visit.Html)
    End Sub

    <Fact>
    Public Sub AVisitorWithoutAPortalUserIsSentToSignInAndBack()
        Dim visit As New Portal
        ' Send records each 302 before following it, so Redirects shows the bounce to sign-in.
        visit.Send(Portal.PagePath)
        Assert.Equal({"/PP/Login.aspx"}, visit.Redirects)
        Assert.DoesNotContain("rptList", visit.Html)
        visit.Send("/PP/Login.aspx", New Dictionary(Of String, String) From {{"PortalUserCode", "2"}})
        Assert.Equal(Portal.PagePath, visit.Redirects.Last())
        Assert.Equal({"201"}, visit.Bookings())
    End Sub

    <Fact>
    Public Sub AFailureLoadingHospitalsIsLoggedAndThePageStillOpens()
        Dim log As String = Path.Combine(Portal.SiteFolder(), "App_Data", "ErrorLog.txt")
        ' The log's starting length lets the reader seek past older entries and read only what
        ' this visit appended.
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        ' With no installation hospital, LoadHospital's Retrieve(...)(0) has no record to take.
        Portal.Execute("DELETE FROM HOSPITAL WHERE HospitalCode = @p0", "MH01")
        Try
            Dim visit = Portal.SignedIn("1")
            ' The hospital select renders with no options, yet the page still returns 200 and
            ' still builds the patient list.
            Assert.DoesNotContain("<option", Regex.Match(visit.Html, "<select name=""cmbHospital"".*?</select>", RegexOptions.Singleline).Value)
            Assert.Contains("<option selected=""selected"" value=""All"">ALL</option>", visit.Html)
        Finally
            ' Puts MH01 back even when an assertion has failed, so the later tests still find it.
            Portal.Execute("INSERT INTO HOSPITAL VALUES (@p0)", "MH01")
        End Try
        Using reader As New StreamReader(log)
            reader.BaseStream.Seek(before, SeekOrigin.Begin)
            ' The logged entry names the method, the page and the exception type.
            Assert.Matches("Method : LoadHospital , Exception: [\s\S]*PackageHistory\.aspx[\s\S]*ArgumentOutOfRangeException", reader.ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub CancelShowsOnlyForUnbilledActiveBookingsOfTheLastThreeDays()
        Dim visit = Portal.SignedIn("1")
        For Each booking In {"101", "102", "108"}
            Assert.Contains("class=""ActionButton cancel""", visit.Row(booking))
        Next
        ' 105 is billed, 103 was booked ten days ago, 104 is cancelled.
        For Each booking In {"105", "103", "104"}
            Assert.DoesNotContain("ActionButton", visit.Row(booking))
        Next
    End Sub

    <Fact>
    Public Sub StatusShowsCancelledOnlyForCancelledBookings()
        Dim visit = Portal.SignedIn("1")
        Assert.Contains("<b>Cancelled</b>", visit.Row("104"))
        For Each booking In {"101", "102", "103", "105", "108"}
            Assert.Contains("<b>Active</b>", visit.Row(booking))
        Next
    End Sub

    <Fact>
    Public Sub TheHospitalBlockIsHiddenWhenOnlyOneHospitalIsActive()
        Assert.DoesNotMatch("id=""divHospital""[^>]*display", Portal.SignedIn("1").Html)
        ' Deactivating MH02 leaves MH01 as the only active hospital.
        Portal.Execute("UPDATE MULTIHOSPITAL SET Active = @p0 WHERE MH_Code = @p1", "N", "MH02")
        Try
            Assert.Matches("<div id=""divHospital"" class=""option_box"" style=""display:none;"">", Portal.SignedIn("1").Html)
        Finally
            Portal.Execute("UPDATE MULTIHOSPITAL SET Active = @p0 WHERE MH_Code = @p1", "Y", "MH02")
        End Try
    End Sub

    <Fact>
    Public Sub CancellingABookingMarksItCancelledAndSaysSo()
        Dim visit = Portal.SignedIn("1")
        Assert.Contains("<script src=""../Scripts/jquery-1.10.2.min.js""", visit.Html)
        Assert.Contains("function ShowError(type, message)", visit.Html)
        ' Send asserts a 200 response, so this checks that the script is actually served.
        Call New Portal().Send("/Scripts/jquery-1.10.2.min.js")
        Try
            ' A booking that is no longer there is not cancelled: the overlay goes and the user is told.
            visit.PostBack("btndummy", "hidpbslno", "999", "hidprslno", "999", "hidnewpat", "N")
            Assert.Contains("$('#AppDialog01').hide();$('#BodyCover').hide();ShowError('error', 'Package could not be cancelled');", visit.Html)
            visit.PostBack("btndummy", "hidpbslno", "101", "hidprslno", "501", "hidnewpat", "N")
            ' Execute returns the first column of the first row, here the flag.
            Assert.Equal("Y", Portal.Execute("SELECT PBC_CANCEL FROM PACKAGEBOOKING WHERE PBC_SLNO = @p0", 101))
            Assert.Contains("ShowError('info', 'Package cancelled successfully')", visit.Html)
            Assert.Contains("<b>Cancelled</b>", visit.Row("101"))
            Assert.DoesNotContain("ActionButton", visit.Row("101"))
        Finally
            Portal.Execute("UPDATE PACKAGEBOOKING SET PBC_CANCEL = @p0 WHERE PBC_SLNO = @p1", "N", 101)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingAPatientShowsOnlyTheirBookings()
        Dim visit = Portal.SignedIn("1")
        ' The member number 10 narrows the list to one patient. The bookings come newest first:
        ' 105, 101, then 103.
        visit.PostBack("btndummy1", "cmbPatient", "MH01000010", "hidMemberslno", "10")
        Assert.Equal({"105", "101", "103"}, visit.Bookings())
        visit.PostBack("btndummy1", "cmbPatient", "M11", "hidMemberslno", "11")
        Assert.Equal({"102", "104", "108"}, visit.Bookings())
        visit.PostBack("btndummy1", "cmbPatient", "All", "hidMemberslno", "")
        ' ALL with an empty member number brings back all six bookings at MH01.
        Assert.Equal(6, visit.Bookings().Count)
        ' User 3's only link is inactive: the list still offers ALL.
        Assert.Matches("<select name=""cmbPatient""[^>]*>\s*<option selected=""selected"" value=""All"">ALL</option>\s*</select>", Portal.SignedIn("3").Html)
    End Sub
End Class
