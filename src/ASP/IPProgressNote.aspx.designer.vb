Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class emr_ipprogressnote_aspx
        Inherits Global.EMR_IPProgressNote
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/EMR/IPProgressNote.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/EMR/IPProgressNote.aspx"
                dependencies(1) = "~/EMR/IPProgressNote.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlMeta
            Dim __ctrl As New HtmlMeta()
            CType(__ctrl, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            __ctrl.Content = "text/html; charset=utf-8"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim __ctrl As New HtmlTitle()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Progress Notes"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim __ctrl As New HtmlLink()
            __ctrl.Href = "../css/EMRStyle.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim __ctrl As New HtmlLink()
            __ctrl.Href = "../css/EMRPatientRecord.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim __ctrl As New HtmlLink()
            __ctrl.Href = "../CSS/jquery.datetimepicker.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim __ctrl As New HtmlHead("head")
            Head1 = __ctrl
            __ctrl.ID = "Head1"
            Dim metaControl As HtmlMeta = __BuildControl__control2()
            Dim titleControl As HtmlTitle
            Dim styleLink As HtmlLink, recordLink As HtmlLink, pickerLink As HtmlLink
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(metaControl)
            titleControl = __BuildControl__control3()
            __parser.AddParsedSubObject(titleControl)
            styleLink = __BuildControl__control4()
            __parser.AddParsedSubObject(styleLink)
            recordLink = __BuildControl__control5()
            __parser.AddParsedSubObject(recordLink)
            pickerLink = __BuildControl__control6()
            __parser.AddParsedSubObject(pickerLink)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            Return __ctrl
        End Function

        Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 0, 526, True)
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 526, 6029, True)
            __w.Write(DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture))
            Me.WriteUTF8ResourceString(__w, 6555, 1936, True)
            __w.Write(Session("UserCode"))
            Me.WriteUTF8ResourceString(__w, 8491, 3507, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("' + ""&ctrlId="" + $(this).attr(""id"");" & vbCrLf & "                        }" & vbCrLf & "                        else {" & vbCrLf & "                            if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("ReqAllDocPrepBy")))
            Me.WriteUTF8ResourceString(__w, 11998, 360, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(__w, 12358, 6484, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DefaultDate")))
            Me.WriteUTF8ResourceString(__w, 18842, 1111, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            __w.Write("' + ""&PageFor="" + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("PageFor")))
            __w.Write("' + ""&mode="" + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("OPIP")))
            Me.WriteUTF8ResourceString(__w, 19953, 2137, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim __ctrl As New ScriptManager()
            ScriptManager1 = __ctrl
            __ctrl.ID = "ScriptManager1"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Working...Please Wait...</div>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim __ctrl As New UpdateProgress()
            updateProgress1 = __ctrl
            __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
            __ctrl.ID = "updateProgress1"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnOpnKey() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnOpnKey = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnOpnKey"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidTxtPrepearedCode() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hidTxtPrepearedCode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidTxtPrepearedCode"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnChanged() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnChanged = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnChanged"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnIrnSlno() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnIrnSlno = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnIrnSlno"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnOpnKeyEdit() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnOpnKeyEdit = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnOpnKeyEdit"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnUserCodeEdit() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnUserCodeEdit = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnUserCodeEdit"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDietCode() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnDietCode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnDietCode"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPreparedDr() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnPreparedDr = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnPreparedDr"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPreparedDrCode() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnPreparedDrCode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnPreparedDrCode"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnSeldate() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnSeldate = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnSeldate"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnEdit() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            hdnEdit = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnEdit"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControloptAdmnNotes() As HtmlInputRadioButton
            Dim __ctrl As New HtmlInputRadioButton()
            optAdmnNotes = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            __ctrl.ID = "optAdmnNotes"
            __ctrl.Name = "optAdmnNotes"
            __ctrl.Checked = True
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControloptConsultNotes() As HtmlInputRadioButton
            Dim __ctrl As New HtmlInputRadioButton()
            optConsultNotes = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            __ctrl.ID = "optConsultNotes"
            __ctrl.Name = "optAdmnNotes"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControloptProgressNotes() As HtmlInputRadioButton
            Dim __ctrl As New HtmlInputRadioButton()
            optProgressNotes = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            __ctrl.ID = "optProgressNotes"
            __ctrl.Name = "optAdmnNotes"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtRemarks() As HtmlTextArea
            Dim __ctrl As New HtmlTextArea()
            TxtRemarks = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Name = "TxtRemarks"
            __ctrl.ID = "TxtRemarks"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable Mandatory Dictionary EnableTemplate ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height: 55vh; width: 95%;margin-left:20px;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-templtype", "IPPROGRESS")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtPrepeared() As HtmlInputText
            Dim __ctrl As New HtmlInputText()
            TxtPrepeared = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable Mandatory")
            __ctrl.Name = "TxtPrepeared"
            __ctrl.ID = "TxtPrepeared"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlChkDate() As HtmlInputCheckBox
            Dim __ctrl As New HtmlInputCheckBox()
            ChkDate = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "ChkDate"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "left: 47%;")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtDate() As HtmlInputText
            Dim __ctrl As New HtmlInputText()
            TxtDate = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "TxtDate"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 130px")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlChkTreatment() As HtmlInputCheckBox
            Dim __ctrl As New HtmlInputCheckBox()
            ChkTreatment = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "ChkTreatment"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivTreatment() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            DivTreatment = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "DivTreatment"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 25px;")
            Dim treatmentCheck As HtmlInputCheckBox
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("                        " & vbCrLf & "                                <table style=""width: 100%;"">" & vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td style="""">" & vbCrLf & "                                            "))
            treatmentCheck = __BuildControlChkTreatment()
            __parser.AddParsedSubObject(treatmentCheck)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22090, 286, True))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbPain() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbPain = __ctrl
            __ctrl.Name = "CmbPain"
            __ctrl.ID = "CmbPain"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbSleep() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbSleep = __ctrl
            __ctrl.Name = "CmbSleep"
            __ctrl.ID = "CmbSleep"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbUrine() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbUrine = __ctrl
            __ctrl.Name = "CmbUrine"
            __ctrl.ID = "CmbUrine"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbMotion() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbMotion = __ctrl
            __ctrl.Name = "CmbMotion"
            __ctrl.ID = "CmbMotion"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbDrainage() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbDrainage = __ctrl
            __ctrl.Name = "CmbDrainage"
            __ctrl.ID = "CmbDrainage"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtDrainageMl() As HtmlInputText
            Dim __ctrl As New HtmlInputText()
            TxtDrainageMl = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "TxtDrainageMl"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%;")
            __ctrl.MaxLength = 3
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbDressing() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbDressing = __ctrl
            __ctrl.Name = "CmbDressing"
            __ctrl.ID = "CmbDressing"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCarePlan() As HtmlTextArea
            Dim __ctrl As New HtmlTextArea()
            txtCarePlan = __ctrl
            __ctrl.Name = "txtCarePlan"
            __ctrl.ID = "txtCarePlan"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable Dictionary")
            CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height: 20px; width: 78%; max-height: 40px;")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbDiet() As HtmlInputText
            Dim __ctrl As New HtmlInputText()
            CmbDiet = __ctrl
            __ctrl.Name = "CmbDiet"
            __ctrl.ID = "CmbDiet"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 78%")
            __ctrl.MaxLength = 15
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbPainScore() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbPainScore = __ctrl
            __ctrl.Name = "CmbPainScore"
            __ctrl.ID = "CmbPainScore"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbNutrition() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbNutrition = __ctrl
            __ctrl.Name = "CmbNutrition"
            __ctrl.ID = "CmbNutrition"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtPosted() As HtmlTextArea
            Dim __ctrl As New HtmlTextArea()
            TxtPosted = __ctrl
            __ctrl.Name = "TxtPosted"
            __ctrl.ID = "TxtPosted"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "100")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height: 20px;" & vbCrLf & "                                            width: 78%; max-height: 25px;")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCmbDesired() As HtmlSelect
            Dim __ctrl As New HtmlSelect()
            CmbDesired = __ctrl
            __ctrl.Name = "CmbDesired"
            __ctrl.ID = "CmbDesired"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ForDisable")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTblOpProcedure() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            TblOpProcedure = __ctrl
            __ctrl.ID = "TblOpProcedure"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; overflow: auto;height:10vh;background-color: white;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivCarePlanIP() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            DivCarePlanIP = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "DivCarePlanIP"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float:right;height: 80vh;width:48%; box-sizing: border-box;")
            Dim painSelect As HtmlSelect, painScoreSelect As HtmlSelect, nutritionSelect As HtmlSelect
            Dim postedArea As HtmlTextArea
            Dim desiredSelect As HtmlSelect
            Dim procedureDiv As HtmlGenericControl
            Dim sleepSelect As HtmlSelect, urineSelect As HtmlSelect, motionSelect As HtmlSelect, drainageSelect As HtmlSelect
            Dim drainageText As HtmlInputText
            Dim dressingSelect As HtmlSelect
            Dim carePlanArea As HtmlTextArea
            Dim dietText As HtmlInputText
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22376, 348, True))
            painSelect = __BuildControlCmbPain()
            __parser.AddParsedSubObject(painSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22724, 336, True))
            sleepSelect = __BuildControlCmbSleep()
            __parser.AddParsedSubObject(sleepSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23060, 336, True))
            urineSelect = __BuildControlCmbUrine()
            __parser.AddParsedSubObject(urineSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23396, 337, True))
            motionSelect = __BuildControlCmbMotion()
            __parser.AddParsedSubObject(motionSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23733, 339, True))
            drainageSelect = __BuildControlCmbDrainage()
            __parser.AddParsedSubObject(drainageSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24072, 372, True))
            drainageText = __BuildControlTxtDrainageMl()
            __parser.AddParsedSubObject(drainageText)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24444, 383, True))
            dressingSelect = __BuildControlCmbDressing()
            __parser.AddParsedSubObject(dressingSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24827, 615, True))
            carePlanArea = __BuildControltxtCarePlan()
            __parser.AddParsedSubObject(carePlanArea)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25442, 424, True))
            dietText = __BuildControlCmbDiet()
            __parser.AddParsedSubObject(dietText)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25866, 342, True))
            painScoreSelect = __BuildControlCmbPainScore()
            __parser.AddParsedSubObject(painScoreSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26208, 340, True))
            nutritionSelect = __BuildControlCmbNutrition()
            __parser.AddParsedSubObject(nutritionSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26548, 341, True))
            postedArea = __BuildControlTxtPosted()
            __parser.AddParsedSubObject(postedArea)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26889, 357, True))
            desiredSelect = __BuildControlCmbDesired()
            __parser.AddParsedSubObject(desiredSelect)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27246, 472, True))
            procedureDiv = __BuildControlTblOpProcedure()
            __parser.AddParsedSubObject(procedureDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            " & vbCrLf & "                            </div>" & vbCrLf & " "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlIPDateSelDiv() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            IPDateSelDiv = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "IPDateSelDiv"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            Dim opnKeyHidden As HtmlInputHidden, seldateHidden As HtmlInputHidden, editHidden As HtmlInputHidden
            Dim admnNotesOption As HtmlInputRadioButton, consultNotesOption As HtmlInputRadioButton, progressNotesOption As HtmlInputRadioButton
            Dim remarksArea As HtmlTextArea
            Dim preparedText As HtmlInputText
            Dim dateCheck As HtmlInputCheckBox
            Dim dateText As HtmlInputText
            Dim treatmentDiv As HtmlGenericControl
            Dim preparedCodeHidden As HtmlInputHidden
            Dim carePlanDiv As HtmlGenericControl, dateSelDiv As HtmlGenericControl
            Dim changedHidden As HtmlInputHidden, irnSlnoHidden As HtmlInputHidden, opnKeyEditHidden As HtmlInputHidden, userCodeEditHidden As HtmlInputHidden, dietCodeHidden As HtmlInputHidden, preparedDrHidden As HtmlInputHidden, preparedDrCodeHidden As HtmlInputHidden
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            opnKeyHidden = __BuildControlhdnOpnKey()
            __parser.AddParsedSubObject(opnKeyHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            preparedCodeHidden = __BuildControlhidTxtPrepearedCode()
            __parser.AddParsedSubObject(preparedCodeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            changedHidden = __BuildControlhdnChanged()
            __parser.AddParsedSubObject(changedHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            irnSlnoHidden = __BuildControlhdnIrnSlno()
            __parser.AddParsedSubObject(irnSlnoHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            opnKeyEditHidden = __BuildControlhdnOpnKeyEdit()
            __parser.AddParsedSubObject(opnKeyEditHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            userCodeEditHidden = __BuildControlhdnUserCodeEdit()
            __parser.AddParsedSubObject(userCodeEditHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "                "))
            dietCodeHidden = __BuildControlhdnDietCode()
            __parser.AddParsedSubObject(dietCodeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            preparedDrHidden = __BuildControlhdnPreparedDr()
            __parser.AddParsedSubObject(preparedDrHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            preparedDrCodeHidden = __BuildControlhdnPreparedDrCode()
            __parser.AddParsedSubObject(preparedDrCodeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            seldateHidden = __BuildControlhdnSeldate()
            __parser.AddParsedSubObject(seldateHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            editHidden = __BuildControlhdnEdit()
            __parser.AddParsedSubObject(editHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""DivProgressNotesOuter"" style=""width: 85%; box-sizing: border-box; height: 100%;color: black;" & vbCrLf & "            float: left;"" class=""LGBorder"">" & vbCrLf & "            <div id=""divProgressType"" style=""padding:6px;"">" & vbCrLf & "                "))
            admnNotesOption = __BuildControloptAdmnNotes()
            __parser.AddParsedSubObject(admnNotesOption)
            __parser.AddParsedSubObject(New LiteralControl("<label for=""optAdmnNotes""  style=""cursor:pointer;margin-left:3px;"">Admission notes</label>" & vbCrLf & "                "))
            consultNotesOption = __BuildControloptConsultNotes()
            __parser.AddParsedSubObject(consultNotesOption)
            __parser.AddParsedSubObject(New LiteralControl(" <label for=""optConsultNotes"" style=""cursor:pointer;margin-left:3px;"" >Consultation notes</label>" & vbCrLf & "                "))
            progressNotesOption = __BuildControloptProgressNotes()
            __parser.AddParsedSubObject(progressNotesOption)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27718, 648, True))
            remarksArea = __BuildControlTxtRemarks()
            __parser.AddParsedSubObject(remarksArea)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28366, 393, True))
            preparedText = __BuildControlTxtPrepeared()
            __parser.AddParsedSubObject(preparedText)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        Date"))
            dateCheck = __BuildControlChkDate()
            __parser.AddParsedSubObject(dateCheck)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            dateText = __BuildControlTxtDate()
            __parser.AddParsedSubObject(dateText)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            </table>" & vbCrLf & "                            "))
            treatmentDiv = __BuildControlDivTreatment()
            __parser.AddParsedSubObject(treatmentDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        " & vbCrLf & "                        " & vbCrLf & "                        " & vbCrLf & "                        "))
            carePlanDiv = __BuildControlDivCarePlanIP()
            __parser.AddParsedSubObject(carePlanDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div id=""IPAdmissionSelector"" class=""LGBorder"" style=""float: right; width: 14.9%;" & vbCrLf & "            height: 100%; box-sizing: border-box;"">" & vbCrLf & "            "))
            dateSelDiv = __BuildControlIPDateSelDiv()
            __parser.AddParsedSubObject(dateSelDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim __ctrl As New UpdatePanel()
            UpdatePanel1 = __ctrl
            __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
            __ctrl.ID = "UpdatePanel1"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSummaryDiv() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            SummaryDiv = __ctrl
            __ctrl.ID = "SummaryDiv"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; border: none; padding: 3px !important;" & vbCrLf & "        margin-top: 20px; box-sizing: border-box;")
            Dim notesPanel As UpdatePanel
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28759, 590, True))
            notesPanel = __BuildControlUpdatePanel1()
            __parser.AddParsedSubObject(notesPanel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnEdit() As HtmlButton
            Dim __ctrl As New HtmlButton()
            btnEdit = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btnEdit"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height:30px;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Edit [Alt+T]"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancel() As HtmlButton
            Dim __ctrl As New HtmlButton()
            btnCancel = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btnCancel"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height:30px;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Cancel [Alt+C]"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSkip() As HtmlButton
            Dim __ctrl As New HtmlButton()
            btnSkip = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btnSkip"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height:30px;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Skip to Next [Alt+X]"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim __ctrl As New Button()
            btSave = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btSave"
            __ctrl.CssClass = "NewButton"
            __ctrl.Text = "Save [Alt+S]"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height:30px;")
            __ctrl.UseSubmitBehavior = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            Dim editButton As HtmlButton, cancelButton As HtmlButton, skipButton As HtmlButton
            Dim saveButton As Button
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <button id=""btnNew"" class=""NewButton eventNew"" style=""height:30px;"">" & vbCrLf & "                    New [Alt+N]</button>" & vbCrLf & "                "))
            editButton = __BuildControlbtnEdit()
            __parser.AddParsedSubObject(editButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            cancelButton = __BuildControlbtnCancel()
            __parser.AddParsedSubObject(cancelButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            skipButton = __BuildControlbtnSkip()
            __parser.AddParsedSubObject(skipButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            saveButton = __BuildControlbtSave()
            __parser.AddParsedSubObject(saveButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As AsyncPostBackTrigger
            Dim __ctrl As New AsyncPostBackTrigger()
            __ctrl.ControlID = "btnCancel"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As AsyncPostBackTrigger
            Dim __ctrl As New AsyncPostBackTrigger()
            __ctrl.ControlID = "btSave"
            __ctrl.EventName = "click"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim cancelTrigger As AsyncPostBackTrigger = __BuildControl__control11()
            __ctrl.Add(cancelTrigger)
            Dim saveTrigger As AsyncPostBackTrigger = __BuildControl__control12()
            __ctrl.Add(saveTrigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdate2() As UpdatePanel
            Dim __ctrl As New UpdatePanel()
            update2 = __ctrl
            __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            __ctrl.ID = "update2"
            __BuildControl__control10(__ctrl.Triggers)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlProgressNote() As HtmlForm
            Dim __ctrl As New HtmlForm()
            ProgressNote = __ctrl
            __ctrl.ID = "ProgressNote"
            Dim scriptManagerControl As ScriptManager
            Dim progressControl As UpdateProgress
            Dim summaryControl As HtmlGenericControl
            Dim footerPanel As UpdatePanel
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    &nbsp;&nbsp;&nbsp;" & vbCrLf & "    "))
            scriptManagerControl = __BuildControlScriptManager1()
            __parser.AddParsedSubObject(scriptManagerControl)
            __parser.AddParsedSubObject(New LiteralControl("chkAdmnNotes" & vbCrLf & "    "))
            progressControl = __BuildControlupdateProgress1()
            __parser.AddParsedSubObject(progressControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""divLoadStatus"" class=""divLoadStatus"" style=""display: none; top: 40px"">" & vbCrLf & "        Refreshing....</div>" & vbCrLf & "    "))
            summaryControl = __BuildControlSummaryDiv()
            __parser.AddParsedSubObject(summaryControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""divFooterTools"" class=""LGBorder"" style=""position: fixed; bottom: -4px; left: 0px;" & vbCrLf & "        background-color: #f1f1f1; width: 100%; padding: 10px; text-align: right;box-sizing:border-box;"">" & vbCrLf & "        "))
            footerPanel = __BuildControlupdate2()
            __parser.AddParsedSubObject(footerPanel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As emr_ipprogressnote_aspx)
            Me.InitializeCulture()
            Dim headControl As HtmlHead
            Dim formControl As HtmlForm
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html>" & vbCrLf))
            headControl = __BuildControlHead1()
            __parser.AddParsedSubObject(headControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            formControl = __BuildControlProgressNote()
            __parser.AddParsedSubObject(formControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1619597057
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
