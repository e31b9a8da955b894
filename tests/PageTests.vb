Imports System.Globalization
Imports System.IO

' One test a job of the page, against the running site, as a browser signs in, opens the page and posts it back.
Public Class PageTests
    Private ReadOnly PatientNo As String = TestData.NewCode("PT")
    Private ReadOnly DoCode As String = TestData.NewDoctor("Dr. Page Test")
    Private ReadOnly Web As New Browser

    Private Function PageUrl(ByVal IpNo As String, Optional ByVal Extra As String = "&CvSlno=1&TrSlno=1") As String
        Return "EMR/IPProgressNote.aspx?pt_no=" & PatientNo & "&DoCode=" & DoCode & "&IPNo=" & IpNo & "&Admitdate=" & TestData.AdmitDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & Extra
    End Function

    Private Function OpenSignedIn(ByVal Address As String) As String
        Web.Open(Address)
        Return Web.SignIn("U01")
    End Function

    ' Save as a browser posts it after New: the notes and Prepared By filled in.
    Private Function SaveNote(ByVal Remarks As String, Optional ByVal More As Dictionary(Of String, String) = Nothing) As String
        Dim Changes As New Dictionary(Of String, String) From {{"TxtRemarks", Remarks}, {"TxtPrepeared", "Dr. Page Test"}, {"hidTxtPrepearedCode", DoCode}, {"hdnIrnSlno", ""}, {"hdnEdit", ""}}
        For Each Change As KeyValuePair(Of String, String) In If(More, New Dictionary(Of String, String))
            Changes(Change.Key) = Change.Value
        Next
        Return Web.PostBack("btSave", Changes)
    End Function

    <Fact>
    Public Sub OpenSignsInThenShowsTheDoctorAndNoProcedures()
        Dim IpNo As String = TestData.NewAdmission(PatientNo)
        Web.Open(PageUrl(IpNo, ""))
        Assert.Contains("Login.aspx?ReturnUrl=", Web.Url)
        Web.SignIn("U01")
        Assert.EndsWith(PageUrl(IpNo, ""), Web.Url)
        Assert.Equal("Dr. Page Test", Web.Fields()("hdnPreparedDr"))
        Assert.Contains("Operative Procedure Details Not Found.", Web.Html)
        Assert.Contains("$('#DivTreatment').hide();", Web.Html)
        Assert.Contains("$('#IPAdmissionSelector').hide();", Web.Html)
    End Sub

    <Fact>
    Public Sub OpenShowsTheProceduresAndTheLatestNote()
        Dim IpNo As String = TestData.NewAdmission(PatientNo)
        TestData.Execute("INSERT INTO operation_notes (pt_no, do_code, visit_type, ot_date, oprprocedure) VALUES (@p0, @p1, 'IP', current_date - 2, 'Open reduction of the femur')", PatientNo, DoCode)
        OpenSignedIn(PageUrl(IpNo))
        SaveNote("older note")
        SaveNote("latest note")

        OpenSignedIn(PageUrl(IpNo))
        Assert.Matches("Open reduction of the femur</span></td>\s*<td style='vertical-align:top;'>2</td>", Web.Html)
        Assert.Equal("latest note", Web.Fields()("TxtRemarks"))
        Assert.Equal(2, Regex.Matches(Web.Html, "<li ").Count)
        Assert.DoesNotContain("$('#DivTreatment').hide();", Web.Html)
    End Sub

    <Fact>
    Public Sub EditYListsTheNotesOfEveryDoctor()
        Dim IpNo As String = TestData.NewAdmission(PatientNo)
        Dim Other As New IPConsultDto With {.VisitSlNo = IpNo, .PatientNo = PatientNo, .DoctorCode = TestData.NewDoctor("Dr. Other"), .VisitDate = TestData.AdmitDate(), .UserCode = "U02"}
        Assert.True(New IpPatientRoundsBLL().Save(New IPProgressNotesDto With {.IRC_REMARKS = "other doctor's note", .NotesType = "P"}, Other, 0, 0, ""))
        OpenSignedIn(PageUrl(IpNo))
        SaveNote("my note")

        OpenSignedIn(PageUrl(IpNo, "&Edit=Y"))
        Assert.Equal(2, Regex.Matches(Web.Html, "<li ").Count)
        OpenSignedIn(PageUrl(IpNo))
        Assert.Equal(1, Regex.Matches(Web.Html, "<li ").Count)
    End Sub

    <Fact>
    Public Sub SaveStoresANewNoteAndListsItsTime()
        Dim IpNo As String = TestData.NewAdmission(PatientNo)
        OpenSignedIn(PageUrl(IpNo))
        Assert.Contains("ShowSuccess();", SaveNote("Patient's wound is clean"))
        Assert.Equal("Patient's wound is clean", Web.Fields()("TxtRemarks"))
        Assert.NotEqual("", Web.Fields()("hdnIrnSlno"))
        Assert.Equal(1, Regex.Matches(Web.Html, "<li class='IPMenuActive'").Count)
    End Sub

    <Fact>
    Public Sub SaveRefusesWhatItsRulesForbid()
        OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo)))
        Assert.Contains("ShowError('Warning','Enter Notes')", SaveNote(""))
        Assert.Contains("ShowError('Warning','Select Prepared By')", SaveNote("a note", New Dictionary(Of String, String) From {{"hidTxtPrepearedCode", ""}}))
        Assert.Contains("ShowError('Warning','Please Enter Valid Date Format')", SaveNote("a note", New Dictionary(Of String, String) From {{"ChkDate", Web.Ticked("ChkDate")}, {"TxtDate", "31/02/2026 10:00:00 AM"}}))
        Dim Tomorrow As String = Date.Now.AddDays(1).ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
        Assert.Contains("ShowError('Warning','Cannot Enter Future Date')", SaveNote("a note", New Dictionary(Of String, String) From {{"ChkDate", Web.Ticked("ChkDate")}, {"TxtDate", Tomorrow}}))
        Assert.True(Web.Fields().ContainsKey("ChkDate"))
        Assert.Equal(0, Regex.Matches(Web.Html, "<li ").Count)
    End Sub

    <Fact>
    Public Sub SaveRefusesADischargedPatient()
        Try
            TestData.Execute("UPDATE clinical_params SET cpn_progressnoteseditdays = 0")
            OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo, 1)))
            Assert.Contains("ShowError('Warning','Patient Already Discharged')", SaveNote("a note"))

            TestData.Execute("UPDATE clinical_params SET cpn_progressnoteseditdays = 2")
            OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo, 3)))
            Assert.Contains("Patient Note Not Edited After The Grace Day", SaveNote("a note"))
            OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo, 2)))
            Assert.Contains("ShowSuccess();", SaveNote("within the grace days"))
        Finally
            TestData.Execute("UPDATE clinical_params SET cpn_progressnoteseditdays = 2")
        End Try
    End Sub

    <Fact>
    Public Sub EditSavesTheSameNote()
        OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo)))
        SaveNote("first text")
        Dim IrnSlno As String = Web.Fields()("hdnIrnSlno")
        Web.PostBack("btSave", New Dictionary(Of String, String) From {{"TxtRemarks", "edited text"}, {"hdnEdit", "Y"}})
        Assert.Equal(IrnSlno, Web.Fields()("hdnIrnSlno"))
        Assert.Equal("edited text", Web.Fields()("TxtRemarks"))
        Assert.Equal(1, Regex.Matches(Web.Html, "<li ").Count)
    End Sub

    <Fact>
    Public Sub CancelShowsTheStoredNote()
        OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo)))
        SaveNote("stored text")
        Web.PostBack("btnCancel", New Dictionary(Of String, String) From {{"TxtRemarks", "typed, not saved"}, {"hdnChanged", "1"}})
        Assert.Equal("stored text", Web.Fields()("TxtRemarks"))
        Assert.Equal("0", Web.Fields()("hdnChanged"))
    End Sub

    <Fact>
    Public Sub PickingAProgressTimeShowsThatNote()
        OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo)))
        SaveNote("first note")
        Dim First As Dictionary(Of String, String) = Web.Fields()
        SaveNote("second note")
        Web.PostBack("btnCancel", New Dictionary(Of String, String) From {{"hdnIrnSlno", First("hdnIrnSlno")}, {"hdnOpnKeyEdit", First("hdnOpnKey")}})
        Assert.Equal("first note", Web.Fields()("TxtRemarks"))
        Assert.Matches("<li class='IPMenuActive'  data-IrnSlno='" & First("hdnIrnSlno") & "'", Web.Html)
    End Sub

    <Fact>
    Public Sub ErrorsAreWrittenToTheLogFile()
        OpenSignedIn(PageUrl(TestData.NewAdmission(PatientNo)).Replace("&Admitdate=", "&Admitdate=not-a-date"))
        Assert.Contains("ShowError('Error','Failed to Save Progress Note.')", SaveNote("a note"))
        Dim LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
        Assert.Contains("Method : SaveProgressNotes , Exception: Invalid Admit Date Exception Path : /" & Web.Url.Substring(Web.Url.IndexOf("EMR/")), File.ReadAllText(LogFile))
    End Sub
End Class
