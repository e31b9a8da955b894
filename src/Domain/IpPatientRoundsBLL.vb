Namespace Cylaza.Mediware.CAS.Domain
    Public Class IpPatientRoundsBLL

        ' Edit "N": the notes of consultation OpnKey (only note IrnSlno when it is not 0); Edit "Y": every note of admission IpNo. Newest first.
        Public Function GetRoundsofDoctor(ByVal OpnKey As String, ByVal PatientNo As String, ByVal IrnSlno As Integer, ByVal Mode As String,
                                          ByVal IpNo As String, ByVal CvSlno As String, ByVal TrSlno As String, ByVal Edit As String) As DataTable
            Return GetTable("SELECT n.*, c.do_code, d.doc_name FROM progress_notes n JOIN consultations c ON c.opn_key = n.opn_key" &
                            " LEFT JOIN doctors d ON d.do_code = n.irc_roundsdo_code WHERE c.pt_no = @PatientNo" &
                            " AND (CASE WHEN @Edit = 'Y' THEN c.ip_no = @IpNo ELSE n.opn_key = @OpnKey AND (@IrnSlno = 0 OR n.irn_slno = @IrnSlno) END)" &
                            " ORDER BY n.irn_slno DESC",
                            "PatientNo", PatientNo, "Edit", Edit, "IpNo", If(IpNo, ""), "OpnKey", CInt(Val(OpnKey)), "IrnSlno", IrnSlno)
        End Function

        ' Makes the consultation when OpnKey is 0, then inserts the note, or updates note IrnSlno when Edit is "Y".
        Public Function Save(ByVal ProgressDto As Core.IPProgressNotesDto, ByVal VistDto As Core.IPConsultDto, ByVal IrnSlno As Integer, ByVal OpnKey As Integer, ByVal Edit As String) As Boolean
            Using Con As NpgsqlConnection = OpenConnection(), Tran As NpgsqlTransaction = Con.BeginTransaction()
                If OpnKey = 0 Then
                    OpnKey = NewCommand(Con, "INSERT INTO consultations (ip_no, pt_no, do_code, visit_date, cv_slno, tr_slno, us_code)" &
                                        " VALUES (@IpNo, @PatientNo, @DoctorCode, @VisitDate, @CvSlno, @TrSlno, @UserCode) RETURNING opn_key",
                                        New Object() {"IpNo", VistDto.VisitSlNo, "PatientNo", VistDto.PatientNo, "DoctorCode", VistDto.DoctorCode, "VisitDate", VistDto.VisitDate,
                                                      "CvSlno", VistDto.CVSlno, "TrSlno", VistDto.TRSlno, "UserCode", VistDto.UserCode}).ExecuteScalar()
                End If
                Dim Sql As String
                If Edit = "Y" Then
                    Sql = "UPDATE progress_notes SET us_code = @UserCode, ird_roundsdate = @RoundsDate, irc_notetype = @NoteType, irc_roundsdo_code = @RoundsDoCode," &
                          " irc_treatfinish = @TreatFinish, irc_pain = @Pain, irc_sleep = @Sleep, irc_urine = @Urine, irc_motion = @Motion, irc_drainage = @Drainage," &
                          " irn_drainagevol = @DrainageVol, irc_dressing = @Dressing, irc_remarks = @Remarks, irc_careplan = @CarePlan, irc_diet = @Diet," &
                          " irn_painscore = @PainScore, irc_nutrition = @Nutrition, irc_posted = @Posted, irc_desired = @Desired, cv_slno = @CvSlno" &
                          " WHERE irn_slno = @IrnSlno"
                Else
                    Sql = "INSERT INTO progress_notes (opn_key, us_code, ird_roundsdate, irc_notetype, irc_roundsdo_code, irc_treatfinish, irc_pain, irc_sleep, irc_urine," &
                          " irc_motion, irc_drainage, irn_drainagevol, irc_dressing, irc_remarks, irc_careplan, irc_diet, irn_painscore, irc_nutrition, irc_posted, irc_desired, cv_slno)" &
                          " VALUES (@OpnKey, @UserCode, @RoundsDate, @NoteType, @RoundsDoCode, @TreatFinish, @Pain, @Sleep, @Urine, @Motion, @Drainage, @DrainageVol," &
                          " @Dressing, @Remarks, @CarePlan, @Diet, @PainScore, @Nutrition, @Posted, @Desired, @CvSlno)"
                End If
                Dim Stored As Integer = NewCommand(Con, Sql, New Object() {"IrnSlno", IrnSlno, "OpnKey", OpnKey, "UserCode", VistDto.UserCode,
                    "RoundsDate", If(ProgressDto.IRD_ROUNDSDATESelect = "Y", CObj(ProgressDto.IRD_ROUNDSDATE), DBNull.Value), "NoteType", ProgressDto.NotesType,
                    "RoundsDoCode", ProgressDto.IRC_ROUNDSDO_CODE, "TreatFinish", ProgressDto.IRC_TREATFINISH, "Pain", ProgressDto.IRC_PAIN, "Sleep", ProgressDto.IRC_SLEEP,
                    "Urine", ProgressDto.IRC_URINE, "Motion", ProgressDto.IRC_MOTION, "Drainage", ProgressDto.IRC_DRAINAGE, "DrainageVol", ProgressDto.IRN_DRAINAGEVOL,
                    "Dressing", ProgressDto.IRC_DRESSING, "Remarks", Replace(ProgressDto.IRC_REMARKS, "''", "'"), "CarePlan", Replace(ProgressDto.CarePlan, "''", "'"),
                    "Diet", ProgressDto.IRC_DIET, "PainScore", ProgressDto.IRN_PAINSCORE, "Nutrition", ProgressDto.IRC_NUTRITION,
                    "Posted", Replace(ProgressDto.IRC_POSTED, "''", "'"), "Desired", ProgressDto.IRC_DESIRED, "CvSlno", ProgressDto.CV_SLNO}).ExecuteNonQuery()
                Tran.Commit()
                Return Stored = 1
            End Using
        End Function
    End Class
End Namespace
