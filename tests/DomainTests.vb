<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DomainTests
    Private ReadOnly RoundsBll As New IpPatientRoundsBLL
    Private ReadOnly ConsultBll As New IPConsultBLL

    Private Function NewVisit(ByVal IpNo As String, ByVal PatientNo As String, ByVal DoCode As String) As IPConsultDto
        Dim VistDto As New IPConsultDto
        VistDto.VisitSlNo = IpNo
        VistDto.PatientNo = PatientNo
        VistDto.DoctorCode = DoCode
        VistDto.VisitDate = TestData.AdmitDate()
        VistDto.UserCode = "U01"
        Return VistDto
    End Function

    Private Function NewNote(ByVal Remarks As String, ByVal DoCode As String) As IPProgressNotesDto
        Dim ProgressDto As New IPProgressNotesDto
        ProgressDto.IRC_REMARKS = Remarks
        ProgressDto.IRC_ROUNDSDO_CODE = DoCode
        ProgressDto.NotesType = "P"
        ProgressDto.IRD_ROUNDSDATESelect = "N"
        Return ProgressDto
    End Function

    Private Function SaveNew(ByVal Remarks As String, ByVal VistDto As IPConsultDto) As Integer
        Dim OpnKey As String = ConsultBll.GetIPConsultation(VistDto.VisitSlNo, VistDto.PatientNo, VistDto.DoctorCode, VistDto.VisitDate, "", "", Date.MinValue).OpnKey
        Assert.True(RoundsBll.Save(NewNote(Remarks, VistDto.DoctorCode), VistDto, 0, Val(OpnKey), ""))
        Return Val(ConsultBll.GetIPConsultation(VistDto.VisitSlNo, VistDto.PatientNo, VistDto.DoctorCode, VistDto.VisitDate, "", "", Date.MinValue).OpnKey)
    End Function

    <Fact>
    Public Sub SaveMakesTheConsultationOnceInsertsThenUpdatesInPlace()
        Dim PatientNo As String = TestData.NewCode("PT")
        Dim DoCode As String = TestData.NewDoctor("Dr. Save")
        Dim VistDto As IPConsultDto = NewVisit(TestData.NewAdmission(PatientNo), PatientNo, DoCode)
        Assert.Equal("", ConsultBll.GetIPConsultation(VistDto.VisitSlNo, PatientNo, DoCode, VistDto.VisitDate, "", "", Date.MinValue).OpnKey)

        Dim OpnKey As Integer = SaveNew("first", VistDto)
        Assert.Equal(OpnKey, SaveNew("second", VistDto))
        Dim dtRounds As DataTable = RoundsBll.GetRoundsofDoctor(OpnKey, PatientNo, 0, "P", "", "", "", "N")
        Assert.Equal(New String() {"second", "first"}, dtRounds.Rows.Cast(Of DataRow).Select(Function(Row) Row("IRC_REMARKS").ToString))
        Assert.Equal("Dr. Save", dtRounds.Rows(0)("DOC_NAME"))

        Dim IrnSlno As Integer = dtRounds.Rows(1)("IRN_SLNO")
        Assert.True(RoundsBll.Save(NewNote("first, edited", DoCode), VistDto, IrnSlno, OpnKey, "Y"))
        dtRounds = RoundsBll.GetRoundsofDoctor(OpnKey, PatientNo, IrnSlno, "P", "", "", "", "N")
        Assert.Equal(1, dtRounds.Rows.Count)
        Assert.Equal("first, edited", dtRounds.Rows(0)("IRC_REMARKS"))
        Assert.Equal(2, RoundsBll.GetRoundsofDoctor(OpnKey, PatientNo, 0, "P", "", "", "", "N").Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveStoresTheQuotesThePageDoubledAsTyped()
        Dim PatientNo As String = TestData.NewCode("PT")
        Dim DoCode As String = TestData.NewDoctor("Dr. Quote")
        Dim VistDto As IPConsultDto = NewVisit(TestData.NewAdmission(PatientNo), PatientNo, DoCode)
        Dim ProgressDto As IPProgressNotesDto = NewNote("patient''s pain", DoCode)
        ProgressDto.CarePlan = "don''t walk"
        ProgressDto.IRC_POSTED = "O''Brien''s list"
        Assert.True(RoundsBll.Save(ProgressDto, VistDto, 0, 0, ""))

        Dim Row As DataRow = RoundsBll.GetRoundsofDoctor("", PatientNo, 0, "P", VistDto.VisitSlNo, "", "", "Y").Rows(0)
        Assert.Equal("patient's pain", Row("IRC_REMARKS"))
        Assert.Equal("don't walk", Row("IRC_CAREPLAN"))
        Assert.Equal("O'Brien's list", Row("IRC_POSTED"))
    End Sub

    <Fact>
    Public Sub EditYListsEveryNoteOfTheAdmissionNewestFirst()
        Dim PatientNo As String = TestData.NewCode("PT")
        Dim IpNo As String = TestData.NewAdmission(PatientNo)
        Dim FirstDoctor As IPConsultDto = NewVisit(IpNo, PatientNo, TestData.NewDoctor("Dr. One"))
        Dim SecondDoctor As IPConsultDto = NewVisit(IpNo, PatientNo, TestData.NewDoctor("Dr. Two"))
        Dim FirstKey As Integer = SaveNew("one", FirstDoctor)
        SaveNew("two", SecondDoctor)
        SaveNew("three", FirstDoctor)
        SaveNew("elsewhere", NewVisit(TestData.NewAdmission(PatientNo), PatientNo, FirstDoctor.DoctorCode))

        Dim dtRounds As DataTable = RoundsBll.GetRoundsofDoctor("", PatientNo, 0, "P", IpNo, "", "", "Y")
        Assert.Equal(New String() {"three", "two", "one"}, dtRounds.Rows.Cast(Of DataRow).Select(Function(Row) Row("IRC_REMARKS").ToString))
        dtRounds = RoundsBll.GetRoundsofDoctor(FirstKey, PatientNo, 0, "P", "", "", "", "N")
        Assert.Equal(New String() {"three", "one"}, dtRounds.Rows.Cast(Of DataRow).Select(Function(Row) Row("IRC_REMARKS").ToString))
    End Sub

    <Fact>
    Public Sub DischargeAnswers()
        Dim DischargeBll As New IPDischargeBLL
        Dim Admitted As String = TestData.NewAdmission(TestData.NewCode("PT"))
        Dim Discharged As String = TestData.NewAdmission(TestData.NewCode("PT"), 3)

        Assert.Equal(1, DischargeBll.GetClinicalParamSettings().Rows.Count)
        Assert.Equal("", DischargeBll.CheckDischarge(Admitted))
        Assert.NotEqual("", DischargeBll.CheckDischarge(Discharged))
        Dim Row As DataRow = DischargeBll.CheckPatientDischarge(Admitted).Rows(0)
        Assert.True(IsDBNull(Row("IPC_STATUS")) And IsDBNull(Row("IPD_DISC")))
        Row = DischargeBll.CheckPatientDischarge(Discharged).Rows(0)
        Assert.Equal(Date.Today.AddDays(-3), CDate(Row("IPD_DISC")))
    End Sub

    <Fact>
    Public Sub ConvertToDateTakesOnlyTheExactFormat()
        Dim GenFn As New GenFunction
        Dim Result As Date = #1/2/2000#
        Assert.True(GenFn.ConvertToDate("15/12/2026 03:04:05 PM", Result, "dd/MM/yyyy hh:mm:ss tt"))
        Assert.Equal(#12/15/2026 3:04:05 PM#, Result)
        Assert.False(GenFn.ConvertToDate("", Result, "dd/MM/yyyy"))
        Assert.False(GenFn.ConvertToDate("12/31/2026", Result, "dd/MM/yyyy"))
        Assert.Equal(#12/15/2026 3:04:05 PM#, Result)
    End Sub
End Class
