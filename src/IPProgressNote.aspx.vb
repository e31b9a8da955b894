Imports System.Text

''' <summary>
''' Code-behind for the inpatient progress note page. Page_Load fills the fixed option lists and the
''' operation table once per page, then calls Load_ProgressNotes and LoadPreviousProgressNotesDate.
''' Those two share state through hdnOpnKey and hdnIrnSlno: the first sets both values and the
''' second reads them to build the date list and mark its active entry. Save and Cancel call the
''' same pair again afterwards, so the form and the list stay in step.
''' </summary>
Public Class EMR_IPProgressNote
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field maps to the markup element with the same ID. The jQuery strings sent by RunScript
    ''' select many of these elements by that ID (for example #btSave, #TxtDate and #hdnIrnSlno), so
    ''' renaming a field also breaks those scripts.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' Holds the consultation key for the note on screen. Load_ProgressNotes resets and then sets
    ''' it. LoadPreviousProgressNotesDate and the save call read it.
    ''' </summary>
    Protected WithEvents hdnOpnKey As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidTxtPrepearedCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Serial of the round now shown. Val turns an empty value into 0 for GetRoundsofDoctor and
    ''' Save, and an empty value makes the date list mark its first entry as active.
    ''' </summary>
    Protected WithEvents hdnIrnSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' When this has a value, Load_ProgressNotes uses it as the key and skips the consultation
    ''' lookup.
    ''' </summary>
    Protected WithEvents hdnOpnKeyEdit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnUserCodeEdit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDietCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnPreparedDr As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnPreparedDrCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Selected entry time as text. Load_ProgressNotes and SaveProgressNotes parse it with
    ''' "dd/MM/yyyy hh:mm:ss tt", the same format the date list writes into data-vsddate.
    ''' </summary>
    Protected WithEvents hdnSeldate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Passed as-is as the last argument of RoundsBll.Save.
    ''' </summary>
    Protected WithEvents hdnEdit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents optAdmnNotes As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents optConsultNotes As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents optProgressNotes As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents TxtRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents TxtPrepeared As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents ChkDate As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents TxtDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents ChkTreatment As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents DivTreatment As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents CmbPain As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents CmbSleep As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents CmbUrine As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents CmbMotion As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents CmbDrainage As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents TxtDrainageMl As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CmbDressing As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents txtCarePlan As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents CmbDiet As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CmbPainScore As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents CmbNutrition As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents TxtPosted As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents CmbDesired As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents TblOpProcedure As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivCarePlanIP As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents IPDateSelDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents SummaryDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnEdit As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnCancel As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnSkip As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents update2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents ProgressNote As Global.System.Web.UI.HtmlControls.HtmlForm

    Public serialno As Integer

    ''' <summary>
    ''' Runs on every request. The session check and the treatment-section toggle run on postbacks
    ''' too. Everything inside Not IsPostBack runs only on the first load.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim OpnBll As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        Dim dtOpnList As New DataTable
        Dim RowCnt As Integer
        Dim strHtml As New StringBuilder
        Dim GenFn As New GenFunction

        Try
            GenFn.CheckSession()

            ' Request.Item returns Nothing for a missing key, and in VB Nothing = "" is True. So a
            ' missing CvSlno hides the treatment section just as an empty one does.
            If Request.Item("CvSlno") = "" Then
                RunScript("$('#DivTreatment').hide();", True)
            End If
            If Not IsPostBack Then
                Dim UserBll As New Cylaza.Mediware.CAS.Domain.UserProfileBLL
                ' The doctor code and name from the query string are kept in hidden fields, so
                ' client script can read them as the default "prepared by".
                hdnPreparedDrCode.Value = Request.Item("DoCode")
                hdnPreparedDr.Value = UserBll.GetLoginDoctorName(Request.Item("DoCode"))
                ' The form opens read-only. The same selector list is disabled again after a
                ' successful save and on Cancel.
                RunScript(" $('#btnCancel,#btSave,.ForDisable,#TxtDate,#TxtDrainageMl').attr('disabled', 'disabled');", True)

                ' Each list starts with an empty item. That lets Clear and an unset database
                ' column map to "no selection", and Save then stores an empty string.
                CmbPain.Items.Add("")
                CmbPain.Items.Add("No Pain")
                CmbPain.Items.Add("Pain On Movement Only")
                CmbPain.Items.Add("Mild Pain")
                CmbPain.Items.Add("Moderate Pain")
                CmbPain.Items.Add("Severe Pain")

                CmbSleep.Items.Add("")
                CmbSleep.Items.Add("Had Good Sleep")
                CmbSleep.Items.Add("Had Some Sleep")
                CmbSleep.Items.Add("Disturbed Sleep")
                CmbSleep.Items.Add("Minimal Sleep")
                CmbSleep.Items.Add("No Sleep At All")

                CmbMotion.Items.Add("")
                CmbMotion.Items.Add("Pass Motion")
                CmbMotion.Items.Add("Did Not Pass Motion")

                CmbUrine.Items.Add("")
                CmbUrine.Items.Add("Passed Urine")
                CmbUrine.Items.Add("Pain On Passing Urine")
                CmbUrine.Items.Add("High Colored Urine")
                CmbUrine.Items.Add("Did Not Pass Urine")
                CmbUrine.Items.Add("Difficulty In Passing Urine")

                CmbDrainage.Items.Add("")
                CmbDrainage.Items.Add("Drainage Nil")
                CmbDrainage.Items.Add("Drainage Not Significant")
                CmbDrainage.Items.Add("Drainage Significant")

                CmbDressing.Items.Add("")
                CmbDressing.Items.Add("Dry Dressing")
                CmbDressing.Items.Add("Soaked Dressing")
                CmbDressing.Items.Add("Soaked + Oozing Dressing")

                ' Item order matters here. Index 0 is blank and index 1 is "NA", which
                ' SaveProgressNotes detects by SelectedIndex = 1 and stores as 11.
                ' Load_ProgressNotes maps 11 back to "NA" and 0 back to blank. The items "1" to
                ' "10" round-trip as their own numbers.
                CmbPainScore.Items.Add("")
                CmbPainScore.Items.Add("NA")
                CmbPainScore.Items.Add("1")
                CmbPainScore.Items.Add("2")
                CmbPainScore.Items.Add("3")
                CmbPainScore.Items.Add("4")
                CmbPainScore.Items.Add("5")
                CmbPainScore.Items.Add("6")
                CmbPainScore.Items.Add("7")
                CmbPainScore.Items.Add("8")
                CmbPainScore.Items.Add("9")
                CmbPainScore.Items.Add("10")

                CmbNutrition.Items.Add("")
                CmbNutrition.Items.Add("Normal")
                CmbNutrition.Items.Add("Below Normal")

                CmbDesired.Items.Add("")
                CmbDesired.Items.Add("Recovery")
                CmbDesired.Items.Add("Improvement")
                CmbDesired.Items.Add("Rehabilation")
                CmbDesired.Items.Add("Paliative")

                ' Fetches the inpatient ("IP") operation notes for the patient and doctor in the
                ' query string. These fill the read-only table of procedures shown with the note.
                dtOpnList = OpnBll.GetOperationNotes(Request.Item("pt_no"), 0, Request.Item("DoCode"), "IP", "", "", "", Date.MinValue)
                If dtOpnList.Rows.Count > 0 Then

                    strHtml.AppendLine("<div style='overflow: hidden;'>")
                    strHtml.AppendLine("<table class ='CommonTable TableData TableDataHover' border='0' cellspacing='0' cellpadding='0' id='tblOperativeprocedure' style='width:100%;padding:0px;margin-top:0px'>")

                    strHtml.AppendLine("<thead>")
                    strHtml.AppendLine("<tr>")
                    strHtml.AppendLine("<th>Sl#</th>")
                    strHtml.AppendLine("<th>Date</th>")
                    strHtml.AppendLine("<th>Operative Procedure</th>")
                    strHtml.AppendLine("<th>POD</th>")

                    strHtml.AppendLine("</tr>")
                    strHtml.AppendLine("</thead>")
                    strHtml.AppendLine("<tbody >")


                    Dim difOpnDate As Long
                    RowCnt = 0
                    For Each drRow As DataRow In dtOpnList.Select("")
                        ' The HTML-encoded note code is stored in data-notecode, where client
                        ' script can read it when the row is clicked.
                        strHtml.AppendLine("<tr data-notecode='" + Server.HtmlEncode(drRow("OTNOTE_CODE").ToString) + "'  title='Click to View Details' >")
                        strHtml.AppendLine("<td style='vertical-align:top;'>" + (RowCnt + 1).ToString + "</td>")
                        ' A null OT_DATE makes CDate throw. That ends up in the Catch below, which
                        ' logs it and shows the load error, so the rest of the first-load setup is
                        ' skipped.
                        strHtml.AppendLine("<td style='vertical-align:top;'>" + GenFn.GetDateString(CDate(drRow("OT_DATE")), "dd/MM/yyyy") + "</td>")

                        ' The text is encoded first and the breaks are inserted afterwards, so the
                        ' added <br /> tags are not escaped. CrLf is replaced before the single Cr
                        ' and Lf, so a Windows line ending becomes one break rather than two.
                        strHtml.AppendLine("<td><span style='vertical-align:top;word-break: break-word;white-space: normal;'>" + Server.HtmlEncode(drRow("OPRPROCEDURE").ToString).Replace(vbCrLf, "<br />").Replace(vbCr, "<br />").Replace(vbLf, "<br />") + "</span></td>")
                        ' difference between dates
                        difOpnDate = DateDiff("D", drRow("OT_DATE"), Date.Today)
                        strHtml.AppendLine("<td style='vertical-align:top;'>" + difOpnDate.ToString + "</td>")
                        strHtml.AppendLine("</tr>")
                        RowCnt = RowCnt + 1
                    Next

                    strHtml.AppendLine("</tbody>")
                    strHtml.AppendLine("</table>")
                    strHtml.AppendLine("</div>")
                    TblOpProcedure.InnerHtml = strHtml.ToString
                Else
                    ' With no operation rows the table area shows a red notice instead of an empty
                    ' table.
                    strHtml.AppendLine("<div style='color:red;width:78%'>Operative Procedure Details Not Found.</div>")
                    TblOpProcedure.InnerHtml = strHtml.ToString
                End If


                ' Order matters. Load_ProgressNotes sets hdnOpnKey and hdnIrnSlno, and
                ' LoadPreviousProgressNotesDate reads them both to query rounds and mark the
                ' active item.
                Load_ProgressNotes()
                LoadPreviousProgressNotesDate()
            End If
        Catch ex As Exception
            ' Failures are logged with the method name and URL, and the user sees a generic
            ' message. The page still renders with whatever was set before the exception.
            GenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Progress Note.');", True)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Registers client script through ScriptManager, so it also runs after partial postbacks from
    ''' the update panels.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            ' With addScriptTag True, the script is wrapped in a document-ready handler so its
            ' selectors run once the elements exist. Calls without it, such as ShowSuccess, run as
            ' soon as the block is evaluated.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' ScriptManager keeps only one block per type and key. The key is the current time to the
        ' second plus a random number, so that several blocks registered in one request are not
        ' dropped as duplicates.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub


    ''' <summary>
    ''' Clears the form, works out which consultation key to use, reads the matching rounds and
    ''' copies the first row into the controls. Only row 0 is used. With no rows the form stays as
    ''' Clear left it.
    ''' </summary>
    Private Sub Load_ProgressNotes()
        Dim PrgLoad As New Cylaza.Mediware.CAS.Domain.IpPatientRoundsBLL
        Dim dtRounds As New DataTable
        Dim consult As New Cylaza.Mediware.CAS.Core.IPConsultDto
        Dim IpConsultBll As New Cylaza.Mediware.CAS.Domain.IPConsultBLL
        Dim GenFn As New GenFunction
        Dim AdmitDate As DateTime
        Dim VsdDate As DateTime

        Try
            Clear()
            ' Reset before the lookup, so a failure further down does not leave the previous key
            ' in place.
            hdnOpnKey.Value = ""
            ' The return values of these conversions are not checked here. An empty hdnSeldate is
            ' passed straight on as VsdDate.
            GenFn.ConvertToDate(Request.Item("Admitdate"), AdmitDate, "dd/MM/yyyy")
            GenFn.ConvertToDate(hdnSeldate.Value, VsdDate, "dd/MM/yyyy hh:mm:ss tt")

            ' Without an edit key, the key comes from the consultation that matches the visit
            ' identifiers and the selected time. With one, the key the user picked from the date
            ' list is reused.
            If hdnOpnKeyEdit.Value = "" Then
                consult = IpConsultBll.GetIPConsultation(Request.Item("IPno"), Request.Item("pt_no"), Request.Item("DoCode"), AdmitDate, Request.Item("CvSlno"), Request.Item("TrSlno"), VsdDate)
                hdnOpnKey.Value = consult.OpnKey
            Else
                hdnOpnKey.Value = hdnOpnKeyEdit.Value
            End If


            ' Val gives 0 when hdnIrnSlno is empty. The "P" and "N" arguments match the non-edit
            ' call in LoadPreviousProgressNotesDate.
            dtRounds = PrgLoad.GetRoundsofDoctor(hdnOpnKey.Value, Request.Item("Pt_no"), Val(hdnIrnSlno.Value), "P", "", "", "", "N")

            If dtRounds.Rows.Count > 0 Then
                hdnUserCodeEdit.Value = dtRounds.Rows(0)("US_CODE")
                ' The value is also written on the client through jQuery, so the browser copy
                ' matches the server value. JavaScriptStringEncode keeps quotes in the value from
                ' ending the script string early.
                RunScript("$('#hdnUserCodeEdit').val('" & HttpUtility.JavaScriptStringEncode(dtRounds.Rows(0)("US_CODE").ToString) & "');")
                hdnIrnSlno.Value = dtRounds.Rows(0)("IRN_SLNO")
                RunScript("$('#hdnIrnSlno').val('" & HttpUtility.JavaScriptStringEncode(dtRounds.Rows(0)("IRN_SLNO").ToString) & "');")

                If Not IsDBNull(dtRounds.Rows(0)("IRC_PAIN")) Then
                    CmbPain.Value = dtRounds.Rows(0)("IRC_PAIN")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_SLEEP")) Then
                    CmbSleep.Value = dtRounds.Rows(0)("IRC_SLEEP")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_URINE")) Then
                    CmbUrine.Value = dtRounds.Rows(0)("IRC_URINE")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_MOTION")) Then
                    CmbMotion.Value = dtRounds.Rows(0)("IRC_MOTION")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_DRAINAGE")) Then
                    CmbDrainage.Value = dtRounds.Rows(0)("IRC_DRAINAGE")
                    ' The volume cells are shown only when the stored text is exactly "Drainage
                    ' Significant", the same text as the dropdown item.
                    If dtRounds.Rows(0)("IRC_DRAINAGE") = "Drainage Significant" Then
                        RunScript("$('#tdDrainageCheck').show();$('#tdDrainage').show();", True)
                    End If
                End If
                ' A zero volume leaves the box blank rather than showing 0.
                If Val(dtRounds.Rows(0)("IRN_DRAINAGEVOL")) <> 0 Then
                    TxtDrainageMl.Value = dtRounds.Rows(0)("IRN_DRAINAGEVOL")
                End If

                If Not IsDBNull(dtRounds.Rows(0)("IRC_DRESSING")) Then
                    CmbDressing.Value = dtRounds.Rows(0)("IRC_DRESSING")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_REMARKS")) Then
                    TxtRemarks.Value = dtRounds.Rows(0)("IRC_REMARKS")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("DOC_NAME")) Then
                    TxtPrepeared.Value = dtRounds.Rows(0)("DOC_NAME")
                End If
                ' Clear does not reset txtCarePlan, so this Else branch is what blanks it when the
                ' stored care plan is null.
                If Not IsDBNull(dtRounds.Rows(0)("IRC_CAREPLAN")) Then
                    txtCarePlan.Value = dtRounds.Rows(0)("IRC_CAREPLAN")
                Else
                    txtCarePlan.Value = ""
                End If
                ' A stored rounds date ticks ChkDate. It is shown in the same format that
                ' SaveProgressNotes parses back.
                If Not IsDBNull(dtRounds.Rows(0)("IRD_ROUNDSDATE")) Then
                    ChkDate.Checked = True
                    TxtDate.Value = GenFn.GetDateString(CDate(dtRounds.Rows(0)("IRD_ROUNDSDATE")), "dd/MM/yyyy hh:mm:ss tt")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_DIET")) Then
                    CmbDiet.Value = dtRounds.Rows(0)("IRC_DIET")
                End If
                ' 0 is treated as "no score" and 11 as "NA". Any other number selects the item
                ' with the same text, for example 7 selects "7".
                If Not IsDBNull(dtRounds.Rows(0)("IRN_PAINSCORE")) Then
                    If dtRounds.Rows(0)("IRN_PAINSCORE") = 0 Then
                        CmbPainScore.Value = ""
                    ElseIf dtRounds.Rows(0)("IRN_PAINSCORE") = 11 Then
                        CmbPainScore.Value = "NA"
                    Else
                        CmbPainScore.Value = dtRounds.Rows(0)("IRN_PAINSCORE")
                    End If

                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_NUTRITION")) Then
                    CmbNutrition.Value = dtRounds.Rows(0)("IRC_NUTRITION")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_POSTED")) Then
                    TxtPosted.Value = dtRounds.Rows(0)("IRC_POSTED")
                Else
                    TxtPosted.Value = ""
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_DESIRED")) Then
                    CmbDesired.Value = dtRounds.Rows(0)("IRC_DESIRED")
                End If
                If Not IsDBNull(dtRounds.Rows(0)("IRC_ROUNDSDO_CODE")) Then
                    hidTxtPrepearedCode.Value = dtRounds.Rows(0)("IRC_ROUNDSDO_CODE")
                End If
                ' Clear leaves ChkTreatment unchanged. It is set only here, and only when the
                ' column is not null.
                If Not IsDBNull(dtRounds.Rows(0)("IRC_TREATFINISH")) Then
                    If dtRounds.Rows(0)("IRC_TREATFINISH") = "Y" Then
                        ChkTreatment.Checked = True
                    Else
                        ChkTreatment.Checked = False
                    End If
                End If

                ' All three radios are cleared first. A note type other than A, C or P leaves none
                ' checked, and SaveProgressNotes then falls back to "P".
                optAdmnNotes.Checked = False
                optConsultNotes.Checked = False
                optProgressNotes.Checked = False

                If dtRounds.Rows(0)("IRC_NOTETYPE").ToString = "A" Then
                    optAdmnNotes.Checked = True
                ElseIf dtRounds.Rows(0)("IRC_NOTETYPE").ToString = "C" Then
                    optConsultNotes.Checked = True
                ElseIf dtRounds.Rows(0)("IRC_NOTETYPE").ToString = "P" Then
                    optProgressNotes.Checked = True
                End If
            End If
        Catch ex As Exception
            ' Only logged. The user gets no message, and the form stays cleared apart from any
            ' fields filled before the failure.
            GenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Drops unsaved edits by reloading the stored note and date list. It then returns the page to
    ''' its read-only state and re-enables the New button.
    ''' </summary>
    Protected Sub btnCancel_ServerClick(sender As Object, e As EventArgs) Handles btnCancel.ServerClick
        hdnChanged.Value = "0"

        Load_ProgressNotes()
        LoadPreviousProgressNotesDate()

        RunScript(" $('#btnCancel').attr('disabled', 'disabled');$('#divProgressType input').attr('disabled', 'disabled'); $('#btSave').attr('disabled', 'disabled');$('.ForDisable').attr('disabled', 'disabled'); $('#TxtDate').attr('disabled', 'disabled');$('#TxtDrainageMl').attr('disabled', 'disabled');", True)
        RunScript("$('#btnNew').removeAttr('disabled');", True)

    End Sub

    ''' <summary>
    ''' Checks run in this order: the discharge and grace-period rule, the admit date, the DTOs,
    ''' then required notes and prepared-by, then the date format and the future-date check. Only
    ''' then does it save and reload. Each rejection shows a warning and re-enables the edit
    ''' controls so the user can correct and retry. Returns True only when the save succeeds.
    ''' </summary>
    Private Function SaveProgressNotes() As Boolean
        Try
            Dim ProgressDto As New Cylaza.Mediware.CAS.Core.IPProgressNotesDto
            Dim RoundsBll As New Cylaza.Mediware.CAS.Domain.IpPatientRoundsBLL
            Dim VistDto As New Cylaza.Mediware.CAS.Core.IPConsultDto
            Dim GenFn As New GenFunction
            Dim Admitdate As DateTime
            Dim objClinBll As New Cylaza.Mediware.CAS.Domain.IPDischargeBLL
            Dim gracedays As Double = 0
            Dim dtClinParam As New DataTable
            Dim dtDischarge As New DataTable
            Dim DischargeDate As String
            Dim graceEndDate As Date
            Dim datecompare As Date
            Dim DischargeStatus As String
            Dim currdate As Date
            Dim currdatestring As String
            Dim currdatecompare As Date


            ' The grace period in days comes from the clinical settings. It stays 0 when the
            ' settings table has no row.
            dtClinParam = objClinBll.GetClinicalParamSettings()

            If dtClinParam.Rows.Count > 0 Then
                gracedays = dtClinParam.Rows(0)("cpn_progressnoteseditdays")
            End If
            ' currdate ends up as today's date, the value that is compared with the discharge and
            ' grace dates below.
            GenFn.ConvertToDate(Date.Now.Date, currdate, "dd/MM/yyyy")

            ' Discharge condition
            If gracedays > 0 Then
                dtDischarge = objClinBll.CheckPatientDischarge(Request.Item("IPNo"))

                If dtDischarge.Rows.Count > 0 Then
                    ' The grace rule applies only when both the status and the discharge date are
                    ' present. Otherwise the save goes ahead.
                    If Not IsDBNull(dtDischarge.Rows(0)("IPC_STATUS")) And Not IsDBNull(dtDischarge.Rows(0)("IPD_DISC")) Then
                        DischargeDate = GenFn.GetDateString(CDate(dtDischarge.Rows(0)("IPD_DISC")), "dd/MM/yyyy")

                        ' to convert into date format 
                        GenFn.ConvertToDate(DischargeDate, datecompare, "dd/MM/yyyy")
                        ' Example: with discharge on day D and a grace value of 2, the end date is
                        ' D+2. Saving on D+2 passes and saving on D+3 is refused. Convert.ToInt32
                        ' rounds a fractional grace value, so 2.5 becomes 2.
                        graceEndDate = datecompare.AddDays(Convert.ToInt32(gracedays))

                        If Date.Compare(currdate, datecompare) >= 0 AndAlso Date.Compare(currdate, graceEndDate) > 0 Then
                            GenFn.RunScript(Me, "ShowError('Warning','Patient Note Not Edited After The Grace Day\'s.');", False)
                            RunScript("$('#btnNew,#btnEdit').attr('disabled', 'disabled'); $('#btSave,#btnCancel').removeAttr('disabled'); $('.ForDisable').removeAttr('disabled');", True)
                            Return False
                        End If
                    End If
                End If
            Else

                ' Any non-empty string from CheckDischarge is treated as discharged.
                DischargeStatus = objClinBll.CheckDischarge(Request.Item("IPNo"))
                If DischargeStatus <> "" Then
                    RunScript("ShowError('Warning','Patient Already Discharged');")
                    RunScript("$('#btnNew,#btnEdit').attr('disabled', 'disabled'); $('#btSave,#btnCancel').removeAttr('disabled'); $('.ForDisable').removeAttr('disabled');", True)
                    Return False
                End If

            End If

            ' An unparseable admit date throws. The Catch turns that into the "Failed to Save"
            ' message.
            If Not GenFn.ConvertToDate(Request.Item("AdmitDate"), Admitdate, "dd/MM/yyyy") Then
                Throw New Exception("Invalid Admit Date")
            End If

            VistDto.DoctorCode = Request.Item("DoCode")
            VistDto.VisitSlNo = Request.Item("IpNo")
            VistDto.PatientNo = Request.Item("pt_no")
            VistDto.VisitDate = Admitdate
            ' The selected entry time is sent both as the visit's previous entry date and as the
            ' note's PrevVsdDate.
            GenFn.ConvertToDate(hdnSeldate.Value, VistDto.PrevEntDate, "dd/MM/yyyy hh:mm:ss tt")
            ProgressDto.PrevVsdDate = VistDto.PrevEntDate
            VistDto.CVSlno = Request.Item("CvSlno")
            VistDto.TRSlno = Request.Item("TrSlno")
            VistDto.UserCode = Session("UserCode")
            ProgressDto.CV_SLNO = Request.Item("CvSlno")
            ProgressDto.IRC_PAIN = CmbPain.Value
            ProgressDto.IRC_SLEEP = CmbSleep.Value
            ProgressDto.IRC_URINE = CmbUrine.Value
            ProgressDto.IRC_MOTION = CmbMotion.Value
            ProgressDto.IRC_DRAINAGE = CmbDrainage.Value
            ProgressDto.IRN_DRAINAGEVOL = Val(TxtDrainageMl.Value)
            ProgressDto.IRC_DRESSING = CmbDressing.Value
            ' Single quotes are doubled in the three free-text fields before they reach the
            ' business layer. For example, it's becomes it''s.
            ProgressDto.IRC_REMARKS = Replace(TxtRemarks.Value, "'", "''")
            ProgressDto.CarePlan = Replace(txtCarePlan.Value, "'", "''")
            ProgressDto.IRC_ROUNDSDO_CODE = hidTxtPrepearedCode.Value
            ' This flag is replaced straight away by the TxtDate check below. Whether the date box
            ' has text decides the final "Y" or "N", not the checkbox.
            ProgressDto.IRD_ROUNDSDATESelect = IIf(ChkDate.Checked, "Y", "N")
            If Trim(TxtDate.Value) <> "" Then
                GenFn.ConvertToDate(TxtDate.Value, ProgressDto.IRD_ROUNDSDATE, "dd/MM/yyyy hh:mm:ss tt")
                ProgressDto.IRD_ROUNDSDATESelect = "Y"
            Else
                ProgressDto.IRD_ROUNDSDATE = Nothing
                ProgressDto.IRD_ROUNDSDATESelect = "N"
            End If
            ProgressDto.IRC_DIET = CmbDiet.Value
            ' SelectedIndex 1 is the "NA" item, stored as 11. The blank item gives Val("") = 0,
            ' and the item "4" gives 4.
            If CmbPainScore.SelectedIndex = 1 Then
                ProgressDto.IRN_PAINSCORE = 11
            Else
                ProgressDto.IRN_PAINSCORE = Val(CmbPainScore.Value)
            End If

            ProgressDto.IRC_NUTRITION = CmbNutrition.Value
            ProgressDto.IRC_POSTED = Replace(TxtPosted.Value, "'", "''")
            ProgressDto.IRC_DESIRED = CmbDesired.Value



            ProgressDto.IRC_TREATFINISH = IIf(ChkTreatment.Checked, "Y", "N")

            ' When no radio is checked the type defaults to "P".
            If optAdmnNotes.Checked = True Then
                ProgressDto.NotesType = "A"
            ElseIf optConsultNotes.Checked = True Then
                ProgressDto.NotesType = "C"
            Else
                ProgressDto.NotesType = "P"
            End If

            ' Notes are required. With blank remarks nothing is saved, and the Else branch asks
            ' for notes.
            If TxtRemarks.Value.Trim <> "" Then

                ' Both the hidden doctor code and the visible name must be present. If either one
                ' is blank the save is refused.
                If hidTxtPrepearedCode.Value.Trim = "" Or TxtPrepeared.Value.Trim = "" Then
                    RunScript("ShowError('Warning','Select Prepared By')", True)
                    RunScript("var visible = $('#imgMenuSelector').is(':visible'); if (visible == true) {$('#imgMenuSelector').show(); } else{$('#imgMenuSelector').hide();}")
                    RunScript("$('#btnNew,#btnEdit').attr('disabled', 'disabled'); $('#btSave,#btnCancel').removeAttr('disabled'); $('.ForDisable').removeAttr('disabled');", True)
                    ' After the controls are re-enabled, the date box is locked again unless
                    ' ChkDate is ticked.
                    If Not ChkDate.Checked Then
                        RunScript("$('#TxtDate').attr('disabled', 'disabled');", True)
                    End If

                    TxtPrepeared.Focus()
                    Return False
                End If

                If ProgressDto.IRD_ROUNDSDATESelect = "Y" Then

                    ' The date must match the format exactly: two-digit day and month, four-digit
                    ' year, 12-hour time with seconds and AM/PM, parsed with the invariant
                    ' culture. Any other form is rejected before the save.
                    If Date.TryParseExact(TxtDate.Value, "dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, datecompare) Then
                    Else
                        RunScript("ShowError('Warning','Please Enter Valid Date Format')", True)
                        RunScript("$('#btnNew,#btnEdit').attr('disabled', 'disabled'); $('#btSave,#btnCancel').removeAttr('disabled'); $('.ForDisable').removeAttr('disabled');", True)
                        TxtDate.Focus()
                        Return False
                    End If

                    ' The current time goes through the same format and the same parse as the
                    ' entered date. Both values then have one-second precision and the same style
                    ' handling, so the comparison below compares like with like.
                    currdatestring = Date.Now().ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                    If Date.TryParseExact(currdatestring, "dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, currdatecompare) Then
                    Else
                    End If
                    ' An entered time later than now is refused. A time equal to the current
                    ' second is accepted.
                    If Date.Compare(currdatecompare, datecompare) < 0 Then
                        RunScript("ShowError('Warning','Cannot Enter Future Date')", True)
                        RunScript("$('#btnNew,#btnEdit').attr('disabled', 'disabled'); $('#btSave,#btnCancel').removeAttr('disabled'); $('.ForDisable').removeAttr('disabled');", True)
                        If Not ChkDate.Checked Then
                            RunScript("$('#TxtDate').attr('disabled', 'disabled');", True)
                        End If
                        TxtDate.Focus()
                        Return False
                    End If
                End If

                ' Val gives 0 for an empty serial or key. After a successful save the form is
                ' locked again and reloaded, which refreshes hdnOpnKey, hdnIrnSlno and the date
                ' list from stored data.
                If RoundsBll.Save(ProgressDto, VistDto, Val(hdnIrnSlno.Value), Val(hdnOpnKey.Value), hdnEdit.Value) Then
                    RunScript("ShowSuccess();")
                    RunScript(" $('#btnCancel,#btSave,.ForDisable,#TxtDate,#TxtDrainageMl').attr('disabled', 'disabled');", True)
                    RunScript("$('#btnNew').removeAttr('disabled');", True)
                    Load_ProgressNotes()
                    LoadPreviousProgressNotesDate()
                    hdnChanged.Value = "0"
                    Return True
                Else
                    ' A failed save returns without showing any message.
                    Return False
                End If
            Else
                RunScript("ShowError('Warning','Enter Notes')", True)
                RunScript("var visible = $('#imgMenuSelector').is(':visible'); if (visible == true) {$('#imgMenuSelector').show(); } else{$('#imgMenuSelector').hide();}")
                RunScript("$('#btnNew,#btnEdit').attr('disabled', 'disabled'); $('#btSave,#btnCancel').removeAttr('disabled'); $('.ForDisable').removeAttr('disabled');", True)

                If Not ChkDate.Checked Then
                    RunScript("$('#TxtDate').attr('disabled', 'disabled');", True)
                End If
                TxtRemarks.Focus()
            End If
            ' Reached only from the "Enter Notes" branch.
            Return False
        Catch ex As Exception
            ' The GenFn declared inside Try is out of scope in this Catch, so a new GenFunction is
            ' created for logging.
            Dim GenFun As New GenFunction
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Progress Note.');")
            Return False
        End Try
    End Function

    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        ' The Boolean result is ignored. Every outcome is reported to the user through the
        ' registered scripts.
        SaveProgressNotes()
    End Sub


    ''' <summary>
    ''' Builds the side list of earlier progress note times. Each item carries data-* attributes
    ''' that client script reads, and hdnOpnKey and hdnIrnSlno decide which item is marked active.
    ''' It must run after Load_ProgressNotes has set those hidden values.
    ''' </summary>
    Private Sub LoadPreviousProgressNotesDate()
        Dim DateRound As New Cylaza.Mediware.CAS.Domain.IpPatientRoundsBLL
        Dim dtRounds As New DataTable
        Dim GenFn As New GenFunction

        Dim strHtml As String = ""
        Dim strDtls As String = ""
        Dim sDtRoundsDate As String = ""
        Dim iteration As Integer

        Try

            ' In edit mode the rounds are looked up by visit (IpNo, CvSlno, TrSlno) with "Y".
            ' Otherwise they are looked up by the current consultation key with "N".
            If Request.Item("Edit") = "Y" Then
                dtRounds = DateRound.GetRoundsofDoctor("", Request.Item("Pt_no"), 0, "P", Request.Item("IpNo"), Request.Item("CvSlno"), Request.Item("TrSlno"), "Y")
            Else
                dtRounds = DateRound.GetRoundsofDoctor(hdnOpnKey.Value, Request.Item("Pt_no"), 0, "P", "", "", "", "N")
            End If
            ' With no rounds the selector is hidden and the notes area takes the full width.
            ' IPDateSelDiv keeps its earlier content.
            If dtRounds.Rows.Count = 0 Then
                RunScript("$('#IPAdmissionSelector').hide();$('#DivProgressNotesOuter').css('width','100%');", True)
                Exit Sub
            Else
                RunScript("$('#IPAdmissionSelector').show();$('#DivProgressNotesOuter').css('width','85%');", True)
            End If

            strHtml = "<h2 style='margin: 0px; padding: 5px; color: black; font-size: 14px; background-color:#ccc;border: 1px solid rgb(245, 228, 228);'>"
            strHtml += "Select Progress Time"
            strHtml += "<img id='btnCloseIPAdmission' src='../Img/whiteclose.png' style='cursor: pointer;"
            strHtml += "float: right; background-color: #d3471b;margin-top:-3px;display:none;' /></h2>"
            strHtml += "<div id='divDateDiv' style='overflow-y:auto;padding:5px'>"
            strHtml += "<ul style='padding-left: 0px; margin-top: 0px;text-align:center' class='phrase' id='test'>"
            For iteration = 0 To dtRounds.Rows.Count - 1
                strDtls = ""
                strDtls = strDtls & " data-IrnSlno='" & Server.HtmlEncode(IIf(IsDBNull(dtRounds.Rows(iteration)("IRN_SLNO")), "", dtRounds.Rows(iteration)("IRN_SLNO")).ToString) & "'"
                strDtls = strDtls & " data-opnkeyEdit='" & Server.HtmlEncode(IIf(IsDBNull(dtRounds.Rows(iteration)("OPN_KEY")), "", dtRounds.Rows(iteration)("OPN_KEY")).ToString) & "'"
                strDtls = strDtls & " data-UsCode='" & Server.HtmlEncode(IIf(IsDBNull(dtRounds.Rows(iteration)("US_CODE")), "", dtRounds.Rows(iteration)("US_CODE")).ToString) & "'"
                strDtls = strDtls & " data-docode='" & Server.HtmlEncode(IIf(IsDBNull(dtRounds.Rows(iteration)("Do_Code")), "", dtRounds.Rows(iteration)("Do_Code")).ToString) & "'"

                ' data-Entdate uses the rounds date when there is one, falls back to the visit
                ' date, and is left out when both are null.
                If Not IsDBNull(dtRounds.Rows(iteration)("IRD_ROUNDSDATE")) Then
                    strDtls = strDtls & " data-Entdate='" & GenFn.GetDateString(CDate(dtRounds.Rows(iteration)("IRD_ROUNDSDATE")), "dd/MM/yyyy hh:mm:ss tt") & "'"
                ElseIf Not IsDBNull(dtRounds.Rows(iteration)("vsd_date")) Then
                    strDtls = strDtls & " data-Entdate='" & GenFn.GetDateString(CDate(dtRounds.Rows(iteration)("vsd_date")), "dd/MM/yyyy hh:mm:ss tt") & "'"
                End If
                If Not IsDBNull(dtRounds.Rows(iteration)("vsd_date")) Then
                    strDtls = strDtls & " data-vsddate='" & GenFn.GetDateString(CDate(dtRounds.Rows(iteration)("vsd_date")), "dd/MM/yyyy hh:mm:ss tt") & "'"
                End If

                ' Every item gets the same current key here. data-opnkeyEdit carries each row's
                ' own key.
                strDtls = strDtls & " data-OpnKey='" & Server.HtmlEncode(hdnOpnKey.Value) & "'"

                ' An item is active when both its serial and its key match the hidden values. For
                ' example, hdnIrnSlno "7" with the same OPN_KEY marks the row whose IRN_SLNO is 7.
                ' With no serial set, the first row is marked active instead.
                If (hdnIrnSlno.Value <> "" AndAlso hdnIrnSlno.Value = IIf(IsDBNull(dtRounds.Rows(iteration)("IRN_SLNO")), "", dtRounds.Rows(iteration)("IRN_SLNO"))) And hdnOpnKey.Value = dtRounds.Rows(iteration)("OPN_KEY").ToString Then

                    strHtml = strHtml & " <li class='IPMenuActive' " & strDtls & ">"
                ElseIf hdnIrnSlno.Value = "" AndAlso iteration = 0 Then
                    strHtml = strHtml & " <li class='IPMenuActive' " & strDtls & " >"
                Else
                    strHtml = strHtml & " <li " & strDtls & ">"
                End If
                ' The visible text uses "dd MMM yyyy" with a month name. The data attributes keep
                ' "dd/MM/yyyy", the format the load and save code parse.
                If Not IsDBNull(dtRounds.Rows(iteration)("IRD_ROUNDSDATE")) Then
                    sDtRoundsDate = GenFn.GetDateString(CDate(dtRounds.Rows(iteration)("IRD_ROUNDSDATE")), "dd MMM yyyy hh:mm:ss tt")

                ElseIf Not IsDBNull(dtRounds.Rows(iteration)("vsd_date")) Then
                    sDtRoundsDate = GenFn.GetDateString(CDate(dtRounds.Rows(iteration)("vsd_date")), "dd MMM yyyy hh:mm:ss tt")
                Else
                    sDtRoundsDate = ""
                End If
                strHtml = strHtml + "<span class='DClass'>" & sDtRoundsDate & "</span> "
                strHtml = strHtml + "</li>"
            Next

            strHtml = strHtml & "</ul>"
            strHtml = strHtml & "</div>"

            IPDateSelDiv.InnerHtml = strHtml

        Catch ex As Exception
            ' Only logged. The selector keeps whatever HTML it had before.
            GenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Resets the entry fields to blank and unticks ChkDate. txtCarePlan, ChkTreatment and the
    ''' note-type radios are not touched here; Load_ProgressNotes sets them when a row is found.
    ''' </summary>
    Private Sub Clear()
        CmbPain.Value = ""
        CmbSleep.Value = ""
        CmbUrine.Value = ""
        CmbMotion.Value = ""
        CmbDrainage.Value = ""
        TxtDrainageMl.Value = ""
        CmbDressing.Value = ""
        TxtRemarks.Value = ""
        TxtPrepeared.Value = ""
        TxtDate.Value = ""
        CmbDiet.Value = ""
        CmbPainScore.Value = ""
        CmbNutrition.Value = ""
        TxtPosted.Value = ""
        CmbDesired.Value = ""
        hidTxtPrepearedCode.Value = ""
        ChkDate.Checked = False
    End Sub
End Class
