Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ip_dischargedpatientsearch_aspx
        Inherits Global.IP_DischargedPatientSearch

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared wrappedFileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/IP/DischargedPatientSearch.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/IP/DischargedPatientSearch.aspx"
                dependencies(1) = "~/IP/DischargedPatientSearch.aspx.vb"
                wrappedFileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildViewportMeta() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Content = "width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0"
            meta.Name = "viewport"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPageTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Discharged Patient Search"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildEmrStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPatientRecordStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildJQueryUIStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPaginationStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery-DT-pagination.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPageHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(BuildViewportMeta())
            parser.AddParsedSubObject(BuildPageTitle())
            parser.AddParsedSubObject(BuildEmrStyleLink())
            parser.AddParsedSubObject(BuildPatientRecordStyleLink())
            parser.AddParsedSubObject(BuildJQueryUIStyleLink())
            parser.AddParsedSubObject(BuildPaginationStyleLink())
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPageHead))
            Return head
        End Function

        Private Sub RenderPageHead(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(writer)
            parameterContainer.Controls(1).RenderControl(writer)
            parameterContainer.Controls(2).RenderControl(writer)
            parameterContainer.Controls(3).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 0, 5, True)
            parameterContainer.Controls(4).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 5, 5, True)
            parameterContainer.Controls(5).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 10, 618, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(writer, 628, 522, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildLoadMessageTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildDivLoadMessage() As UpdateProgress
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            progress.TemplateControl = Me
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildLoadMessageTemplate))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTxtfrom() As TextBox
            Dim fromBox As New TextBox()
            txtfrom = fromBox
            fromBox.TemplateControl = Me
            fromBox.ApplyStyleSheetSkin(Me)
            fromBox.ID = "txtfrom"
            CType(fromBox, IAttributeAccessor).SetAttribute("Style", "width: 100px;")
            fromBox.TabIndex = 1S
            Return fromBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTxtto() As TextBox
            Dim toBox As New TextBox()
            txtto = toBox
            toBox.TemplateControl = Me
            toBox.ApplyStyleSheetSkin(Me)
            toBox.ID = "txtto"
            CType(toBox, IAttributeAccessor).SetAttribute("Style", "width: 100px;")
            toBox.TabIndex = 2S
            Return toBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildButsearch() As Button
            Dim searchButton As New Button()
            butsearch = searchButton
            searchButton.TemplateControl = Me
            searchButton.ApplyStyleSheetSkin(Me)
            searchButton.ID = "butsearch"
            searchButton.AccessKey = "R"
            searchButton.Text = "Search [Alt+R]"
            CType(searchButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            Return searchButton
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBtnClear() As Button
            Dim clearButton As New Button()
            btnClear = clearButton
            clearButton.TemplateControl = Me
            clearButton.ApplyStyleSheetSkin(Me)
            clearButton.ID = "btnClear"
            clearButton.AccessKey = "C"
            clearButton.Text = "Clear [Alt+C]"
            CType(clearButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            Return clearButton
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBtLoad() As Button
            Dim loadButton As New Button()
            BtLoad = loadButton
            loadButton.TemplateControl = Me
            loadButton.ApplyStyleSheetSkin(Me)
            loadButton.ID = "BtLoad"
            loadButton.Text = "Button"
            CType(loadButton, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return loadButton
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHiddenipno() As HiddenField
            Dim ipHiddenField As New HiddenField()
            hiddenipno = ipHiddenField
            ipHiddenField.TemplateControl = Me
            ipHiddenField.ID = "hiddenipno"
            Return ipHiddenField
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildPatientHeaderTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1150, 737, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildAdmitDateLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "    <tr  class=""Selectedrow"" > " & vbCrLf & "    <td>")
            literal.SetStaticString(1, "</td>" & vbCrLf & "     <td >        " & vbCrLf & "       " & vbCrLf & "    " & vbCrLf & vbCrLf & "           ")
            literal.SetStaticString(2, " " & vbCrLf & vbCrLf & vbCrLf & "         ")
            AddHandler literal.DataBinding, AddressOf AdmitDateLiteral_DataBinding
            Return literal
        End Function

        Public Sub AdmitDateLiteral_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(If(Not IsDBNull(container.DataItem("IPD_DATE")), New GenFunction().GetDateString(container.DataItem("IPD_DATE"), "dd/MM/yyyy hh:mm tt"), ""), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildIpNumberHidden() As HtmlInputHidden
            Dim ipHidden As New HtmlInputHidden()
            ipHidden.TemplateControl = Me
            ipHidden.ID = "hdnipnum"
            CType(ipHidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ipHidden.DataBinding, AddressOf IpNumberHidden_DataBinding
            Return ipHidden
        End Function

        Public Sub IpNumberHidden_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim ipHidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ipHidden.BindingContainer, RepeaterItem)
            ipHidden.Value = Convert.ToString(container.DataItem("IP_NO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildDischargeDateLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "     </td>" & vbCrLf & "      <td >" & vbCrLf & "        " & vbCrLf & "           ")
            literal.SetStaticString(1, " " & vbCrLf & "     </td>" & vbCrLf & "     <td>" & vbCrLf & "         ")
            AddHandler literal.DataBinding, AddressOf DischargeDateLiteral_DataBinding
            Return literal
        End Function

        Public Sub DischargeDateLiteral_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(If(Not IsDBNull(container.DataItem("IPD_DISC")), New GenFunction().GetDateString(container.DataItem("IPD_DISC"), "dd/MM/yyyy hh:mm tt"), ""), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildPatientNumberLabel() As Label
            Dim numberLabel As New Label()
            numberLabel.TemplateControl = Me
            numberLabel.ApplyStyleSheetSkin(Me)
            numberLabel.ID = "lblpatno"
            AddHandler numberLabel.DataBinding, AddressOf PatientNumberLabel_DataBinding
            Return numberLabel
        End Function

        Public Sub PatientNumberLabel_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim numberLabel As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(numberLabel.BindingContainer, RepeaterItem)
            numberLabel.Text = Convert.ToString(container.DataItem("PT_NO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildPatientPhotoLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "     </td>" & vbCrLf & "     <td class=""PInfoTd"" style="" max-width: 100px; text-overflow: ellipsis; overflow: hidden;"">" & vbCrLf & "       <img id=""imgPatient"" class=""PLink"" style=""width: 20px;"" src='")
            literal.SetStaticString(1, "'" & vbCrLf & "                                            data-ptno='")
            literal.SetStaticString(2, "' data-docode='")
            literal.SetStaticString(3, "' alt="""" />" & vbCrLf & "         ")
            AddHandler literal.DataBinding, AddressOf PatientPhotoLiteral_DataBinding
            Return literal
        End Function

        Public Sub PatientPhotoLiteral_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            literal.SetDataBoundString(0, Convert.ToString(IIf(Me.Eval("PtPhoto").ToString() = "", "../Img/nophoto.png", Me.Eval("Photo") & "/" & Me.Eval("PtPhoto")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(Me.Eval("PT_NO"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, Convert.ToString(Me.Eval("DO_CODE"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildPatientNameLabel() As Label
            Dim nameLabel As New Label()
            nameLabel.TemplateControl = Me
            nameLabel.ApplyStyleSheetSkin(Me)
            nameLabel.ID = "lblpatname"
            AddHandler nameLabel.DataBinding, AddressOf PatientNameLabel_DataBinding
            Return nameLabel
        End Function

        Public Sub PatientNameLabel_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim nameLabel As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(nameLabel.BindingContainer, RepeaterItem)
            nameLabel.ToolTip = Convert.ToString(container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & container.DataItem("PTC_PTNAME"), CultureInfo.CurrentCulture)
            nameLabel.Text = Convert.ToString(container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & container.DataItem("PTC_PTNAME"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildDoctorNameLabel() As Label
            Dim doctorLabel As New Label()
            doctorLabel.TemplateControl = Me
            doctorLabel.ApplyStyleSheetSkin(Me)
            doctorLabel.ID = "lbldocname"
            AddHandler doctorLabel.DataBinding, AddressOf DoctorNameLabel_DataBinding
            Return doctorLabel
        End Function

        Public Sub DoctorNameLabel_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim doctorLabel As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(doctorLabel.BindingContainer, RepeaterItem)
            doctorLabel.ToolTip = Convert.ToString(container.DataItem("doc_name").ToString().Replace("..", "."), CultureInfo.CurrentCulture)
            doctorLabel.Text = Convert.ToString(container.DataItem("doc_name").ToString().Replace("..", "."), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildBedLabel() As Label
            Dim bedLabel As New Label()
            bedLabel.TemplateControl = Me
            bedLabel.ApplyStyleSheetSkin(Me)
            bedLabel.ID = "lblbed"
            AddHandler bedLabel.DataBinding, AddressOf BedLabel_DataBinding
            Return bedLabel
        End Function

        Public Sub BedLabel_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim bedLabel As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(bedLabel.BindingContainer, RepeaterItem)
            bedLabel.Text = Convert.ToString(container.DataItem("BDC_NO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildWardLabel() As Label
            Dim wardLabel As New Label()
            wardLabel.TemplateControl = Me
            wardLabel.ApplyStyleSheetSkin(Me)
            wardLabel.ID = "lblward"
            AddHandler wardLabel.DataBinding, AddressOf WardLabel_DataBinding
            Return wardLabel
        End Function

        Public Sub WardLabel_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim wardLabel As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(wardLabel.BindingContainer, RepeaterItem)
            wardLabel.Text = Convert.ToString(container.DataItem("NSC_ALIAS"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildOccupiedByLabel() As Label
            Dim occupiedLabel As New Label()
            occupiedLabel.TemplateControl = Me
            occupiedLabel.ApplyStyleSheetSkin(Me)
            occupiedLabel.ID = "lbloccupied"
            AddHandler occupiedLabel.DataBinding, AddressOf OccupiedByLabel_DataBinding
            Return occupiedLabel
        End Function

        Public Sub OccupiedByLabel_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim occupiedLabel As Label = CType(sender, Label)
            Dim container As RepeaterItem = CType(occupiedLabel.BindingContainer, RepeaterItem)
            occupiedLabel.Text = Convert.ToString(container.DataItem("RMC_OCCUPBY"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildPatientItemTemplate(ByVal container As Control)
            Dim admitDate As DataBoundLiteralControl = BuildAdmitDateLiteral()
            Dim occupiedBy As Label
            Dim ipNumber As HtmlInputHidden
            Dim dischargeDate As DataBoundLiteralControl
            Dim patientNumber As Label
            Dim patientPhoto As DataBoundLiteralControl
            Dim patientName, doctorName, bed, ward As Label
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(admitDate)
            ipNumber = BuildIpNumberHidden()
            parser.AddParsedSubObject(ipNumber)
            dischargeDate = BuildDischargeDateLiteral()
            parser.AddParsedSubObject(dischargeDate)
            patientNumber = BuildPatientNumberLabel()
            parser.AddParsedSubObject(patientNumber)
            patientPhoto = BuildPatientPhotoLiteral()
            parser.AddParsedSubObject(patientPhoto)
            patientName = BuildPatientNameLabel()
            parser.AddParsedSubObject(patientName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </td>" & vbCrLf & "     <td style="" max-width: 100px; text-overflow: ellipsis; overflow: hidden;"" >" & vbCrLf & "         "))
            doctorName = BuildDoctorNameLabel()
            parser.AddParsedSubObject(doctorName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </td>" & vbCrLf & "     <td>" & vbCrLf & "          "))
            bed = BuildBedLabel()
            parser.AddParsedSubObject(bed)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </td>" & vbCrLf & "     <td>" & vbCrLf & "          "))
            ward = BuildWardLabel()
            parser.AddParsedSubObject(ward)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </td>" & vbCrLf & "     <td>" & vbCrLf & "          "))
            occupiedBy = BuildOccupiedByLabel()
            parser.AddParsedSubObject(occupiedBy)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </td>" & vbCrLf & "     " & vbCrLf & "    </tr>" & vbCrLf & "    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildPatientFooterTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </table>" & vbCrLf & "    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildRptpat() As Repeater
            Dim patientRepeater As New Repeater()
            rptpat = patientRepeater
            patientRepeater.TemplateControl = Me
            patientRepeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildPatientHeaderTemplate))
            patientRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildPatientItemTemplate))
            patientRepeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildPatientFooterTemplate))
            patientRepeater.ID = "rptpat"
            Return patientRepeater
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildUpdatePanelContent(ByVal container As Control)
            Dim progress As UpdateProgress
            Dim fromBox, toBox As TextBox
            Dim searchButton, clearButton, loadButton As Button
            Dim ipHiddenField As HiddenField
            Dim patientRepeater As Repeater
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbCrLf & "       <div id=""SummaryDiv"" style=""width:100%;box-sizing:border-box;margin-top:40px;padding:4px;"" >" & vbCrLf & "         "))
            progress = BuildDivLoadMessage()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1887, 149, True))
            fromBox = BuildTxtfrom()
            parser.AddParsedSubObject(fromBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       </td>" & vbCrLf & "                   <td>" & vbCrLf & "                    To" & vbCrLf & "                      "))
            toBox = BuildTxtto()
            parser.AddParsedSubObject(toBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       </td>" & vbCrLf & "                   <td>" & vbCrLf & "                   "))
            searchButton = BuildButsearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               </td>" & vbCrLf & "                <td>" & vbCrLf & "                   "))
            clearButton = BuildBtnClear()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               </td>" & vbCrLf & "               </tr>" & vbCrLf & "                   " & vbCrLf & "                   "))
            loadButton = BuildBtLoad()
            parser.AddParsedSubObject(loadButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   " & vbCrLf & "                   "))
            ipHiddenField = BuildHiddenipno()
            parser.AddParsedSubObject(ipHiddenField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & " </table>" & vbCrLf & "     </div>" & vbCrLf & "    " & vbCrLf & "   " & vbCrLf & "   " & vbCrLf & "     <div id=""divBorder"" class=""LGBorder"" style="" width: 100%; color: Black;box-sizing: border-box;padding: 4px;margin-top:2px; "">" & vbCrLf & "     "))
            patientRepeater = BuildRptpat()
            parser.AddParsedSubObject(patientRepeater)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2036, 24, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildLoadTrigger() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "BtLoad"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildUpdatePanelTriggers(ByVal triggers As UpdatePanelTriggerCollection)
            triggers.Add(BuildLoadTrigger())
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildUpdatePanelContent))
            panel.ID = "UpdatePanel1"
            BuildUpdatePanelTriggers(panel.Triggers)
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim pageForm As New HtmlForm()
            form1 = pageForm
            pageForm.ID = "form1"
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "     "))
            parser.AddParsedSubObject(BuildScriptManager1())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2060, 40, True))
            parser.AddParsedSubObject(BuildUpdatePanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""Spacerdiv""></div>" & vbCrLf & "                " & vbCrLf & "                              " & vbCrLf & "    "))
            Return pageForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal target As ip_dischargedpatientsearch_aspx)
            InitializeCulture()
            Dim parser As IParserAccessor = target
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildPageHead())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(wrappedFileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1516260949
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
