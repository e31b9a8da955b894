Namespace Cylaza.Mediware.CAS.Domain
    Public Class OperationNotesBLL

        ' A zero, empty or MinValue argument filters nothing.
        Public Function GetOperationNotes(ByVal PatientNo As String, ByVal NoteCode As Integer, ByVal DoctorCode As String, ByVal VisitType As String,
                                          ByVal IpNo As String, ByVal CvSlno As String, ByVal TrSlno As String, ByVal OtDate As Date) As DataTable
            Return GetTable("SELECT otnote_code, ot_date, oprprocedure FROM operation_notes" &
                            " WHERE (@PatientNo = '' OR pt_no = @PatientNo) AND (@NoteCode = 0 OR otnote_code = @NoteCode)" &
                            " AND (@DoctorCode = '' OR do_code = @DoctorCode) AND (@VisitType = '' OR visit_type = @VisitType)" &
                            " AND (@IpNo = '' OR ip_no = @IpNo) AND (@CvSlno = '' OR cv_slno = @CvSlno) AND (@TrSlno = '' OR tr_slno = @TrSlno)" &
                            " AND (@AnyDate OR ot_date = @OtDate) ORDER BY ot_date, otnote_code",
                            "PatientNo", If(PatientNo, ""), "NoteCode", NoteCode, "DoctorCode", If(DoctorCode, ""), "VisitType", If(VisitType, ""),
                            "IpNo", If(IpNo, ""), "CvSlno", If(CvSlno, ""), "TrSlno", If(TrSlno, ""), "AnyDate", OtDate = Date.MinValue, "OtDate", OtDate)
        End Function
    End Class
End Namespace
