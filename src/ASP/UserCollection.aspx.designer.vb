Option Explicit On

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class collection_usercollection_aspx
        Inherits Global.Collection_UserCollection
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Collection/UserCollection.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/Collection/UserCollection.aspx"
                dependencies(1) = "~/Collection/UserCollection.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As System.Web.UI.ScriptManager
            Dim __ctrl As System.Web.UI.ScriptManager = New System.Web.UI.ScriptManager()
            Me.ScriptManager1 = __ctrl
            __ctrl.ID = "ScriptManager1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As System.Web.UI.Control)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                    Working...Please Wait..." & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As System.Web.UI.UpdateProgress
            Dim __ctrl As System.Web.UI.UpdateProgress = New System.Web.UI.UpdateProgress()
            Me.updateProgress1 = __ctrl
            __ctrl.ProgressTemplate = CType(New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2)), System.Web.UI.ITemplate)
            __ctrl.ID = "updateProgress1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlsubDiv() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.subDiv = __ctrl
            __ctrl.ID = "subDiv"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "innerdiv")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "height: 320px !important;")
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDocNO() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtDocNO = __ctrl
            __ctrl.ID = "txtDocNO"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: black;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Doc #")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Disabled = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtHospital() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtHospital = __ctrl
            __ctrl.ID = "txtHospital"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: black;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Hospital Name")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Disabled = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDate() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtDate = __ctrl
            __ctrl.ID = "txtDate"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: black;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Date")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Disabled = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtReqUSer() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtReqUSer = __ctrl
            __ctrl.ID = "txtReqUSer"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: black;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "User")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Disabled = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivPatSearch() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divPatSearch = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "divPatSearch"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGBorder")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: block;color:black; background-color:rgb(241,241,241);")
            Dim docNoControl As System.Web.UI.HtmlControls.HtmlInputText
            Dim hospitalControl As System.Web.UI.HtmlControls.HtmlInputText
            Dim dateControl As System.Web.UI.HtmlControls.HtmlInputText
            Dim userControl As System.Web.UI.HtmlControls.HtmlInputText
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 752, True))
            docNoControl = Me.__BuildControltxtDocNO()
            __parser.AddParsedSubObject(docNoControl)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(752, 550, True))
            hospitalControl = Me.__BuildControltxtHospital()
            __parser.AddParsedSubObject(hospitalControl)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1302, 650, True))
            dateControl = Me.__BuildControltxtDate()
            __parser.AddParsedSubObject(dateControl)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1952, 544, True))
            userControl = Me.__BuildControltxtReqUSer()
            __parser.AddParsedSubObject(userControl)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2496, 258, True))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)
            Dim searchDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            searchDiv = Me.__BuildControldivPatSearch()
            __parser.AddParsedSubObject(searchDiv)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "btAdd"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
            Dim trigger As System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control5()
            __ctrl.Add(trigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As System.Web.UI.UpdatePanel
            Dim __ctrl As System.Web.UI.UpdatePanel = New System.Web.UI.UpdatePanel()
            Me.UpdatePanel1 = __ctrl
            __ctrl.ContentTemplate = CType(New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3)), System.Web.UI.ITemplate)
            __ctrl.ID = "UpdatePanel1"
            Me.__BuildControl__control4(__ctrl.Triggers)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As System.Web.UI.Control)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2754, 1602, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(4, 3)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                                <body>" & vbCrLf & "                                                    <tr>" & vbCrLf & "                                                        <td style=""width: 3%;"">" & vbCrLf & "                                                            ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 18%;"">" & vbCrLf & "                                                            ")
            __ctrl.SetStaticString(2, vbCrLf & "                                                            " & vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 16%;"">" & vbCrLf & "                                                            ")
            __ctrl.SetStaticString(3, vbCrLf & "                                                            " & vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 16%; text-align: right;"">" & vbCrLf & "                                                            " & vbCrLf & "                                                            ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control9
            Return __ctrl
        End Function

        Public Sub __DataBind__control9(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Slno"), System.Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("DATE"), System.Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, System.Convert.ToString(Container.DataItem("USER"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtItemAmount"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100px; margin-right: 2%; text-align: right;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Amount")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumOnly(event)")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control10
            Return __ctrl
        End Function

        Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputText = CType(sender, System.Web.UI.HtmlControls.HtmlInputText)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(If(Not IsDBNull(Container.DataItem("AMOUNT")), FormatNumber(CDbl(Container.DataItem("AMOUNT")), CInt(hdnDecimal.Value.Trim()), TriState.UseDefault, TriState.UseDefault, TriState.False), ""), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(4, 3)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                                        </td>" & vbCrLf & "                                                         <td style=""width: 18%; text-align: right;    padding-right: 4%;"">" & vbCrLf & "                                                            <label class='clslblShort' style=""color: green;margin-right: 10px;font-weight: bold;font-size: 12px;float:left;"">" & vbCrLf & "                                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                            </label>" & vbCrLf & "                                                            <label class='clslblExcess' style=""color: red;margin-right: 10px;font-weight: bold;font-size: 12px;float:left;"">" & vbCrLf & "                                                                ")
            __ctrl.SetStaticString(2, vbCrLf & "                                                            </label>" & vbCrLf & "                                                            " & vbCrLf & "                                                            ")
            __ctrl.SetStaticString(3, "                                                            " & vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 20%;white-space: initial;"">" & vbCrLf & "                                                            " & vbCrLf & "                                                           ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control11
            Return __ctrl
        End Function

        Public Sub __DataBind__control11(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString(IIf(Val(Container.DataItem("ACT_AMOUNT").ToString()) - Val(Container.DataItem("AMOUNT").ToString()) > 0, "Short", ""), System.Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, System.Convert.ToString(IIf(Val(Container.DataItem("ACT_AMOUNT").ToString()) - Val(Container.DataItem("AMOUNT").ToString()) < 0, "Excess", ""), System.Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, System.Convert.ToString(If(Not IsDBNull(Container.DataItem("ACT_AMOUNT")), FormatNumber(CDbl(Container.DataItem("ACT_AMOUNT")), CInt(hdnDecimal.Value.Trim()), TriState.UseDefault, TriState.UseDefault, TriState.False), "0.00"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl = New System.Web.UI.DataBoundLiteralControl(1, 1)
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control13
            Return __ctrl
        End Function

        Public Sub __DataBind__control13(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("REMARKS"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As System.Web.UI.HtmlControls.HtmlTextArea
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlTextArea = New System.Web.UI.HtmlControls.HtmlTextArea()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "txtItemRemarks"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "jumpFocusToNext")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 90%; text-align: left; height: 30px; resize: none")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "12")
            __ctrl.Rows = 2
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "90")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
            Dim remarksLiteral As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control13()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(remarksLiteral)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As System.Web.UI.WebControls.ImageButton
            Dim __ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ImageUrl = "../Img/Edit.png"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px")
            __ctrl.CommandName = "EditRow"
            __ctrl.CssClass = "NewButton hide"
            __ctrl.ID = "DietListingimgEdit"
            __ctrl.ToolTip = "Edit Item"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return __ctrl
        End Function

        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.CommandArgument = System.Convert.ToString(Container.DataItem("Slno"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnUser"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control15
            Return __ctrl
        End Function

        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(Me.Eval("USER"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnUserCode"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control16
            Return __ctrl
        End Function

        Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(Me.Eval("USER_CODE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnDate"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control17
            Return __ctrl
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(Me.Eval("DATE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnAmount"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control18
            Return __ctrl
        End Function

        Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(If(IsDBNull(Me.Eval("AMOUNT")), "", FormatNumber(CDbl(Me.Eval("AMOUNT")), CInt(hdnDecimal.Value.Trim()), TriState.UseDefault, TriState.UseDefault, TriState.False)), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnActAmt"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control19
            Return __ctrl
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(If(IsDBNull(Me.Eval("ACT_AMOUNT")), "0.00", FormatNumber(CDbl(Me.Eval("ACT_AMOUNT")), CInt(hdnDecimal.Value.Trim()), TriState.UseDefault, TriState.UseDefault, TriState.False)), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnRemarks"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control20
            Return __ctrl
        End Function

        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(Me.Eval("REMARKS"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnCmcSlno"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control21
            Return __ctrl
        End Function

        Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(Me.Eval("CMC_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As System.Web.UI.Control)
            Dim headLiteral As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control9()
            Dim actAmountHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim remarksHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim cmcSlnoHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim itemAmountText As System.Web.UI.HtmlControls.HtmlInputText
            Dim amountLiteral As System.Web.UI.DataBoundLiteralControl
            Dim itemRemarksArea As System.Web.UI.HtmlControls.HtmlTextArea
            Dim editButton As System.Web.UI.WebControls.ImageButton
            Dim userHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim userCodeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim dateHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim amountHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(headLiteral)
            itemAmountText = Me.__BuildControl__control10()
            __parser.AddParsedSubObject(itemAmountText)
            amountLiteral = Me.__BuildControl__control11()
            __parser.AddParsedSubObject(amountLiteral)
            itemRemarksArea = Me.__BuildControl__control12()
            __parser.AddParsedSubObject(itemRemarksArea)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4356, 267, True))
            editButton = Me.__BuildControl__control14()
            __parser.AddParsedSubObject(editButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            userHidden = Me.__BuildControl__control15()
            __parser.AddParsedSubObject(userHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            userCodeHidden = Me.__BuildControl__control16()
            __parser.AddParsedSubObject(userCodeHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            dateHidden = Me.__BuildControl__control17()
            __parser.AddParsedSubObject(dateHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            amountHidden = Me.__BuildControl__control18()
            __parser.AddParsedSubObject(amountHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            actAmountHidden = Me.__BuildControl__control19()
            __parser.AddParsedSubObject(actAmountHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            remarksHidden = Me.__BuildControl__control20()
            __parser.AddParsedSubObject(remarksHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            "))
            cmcSlnoHidden = Me.__BuildControl__control21()
            __parser.AddParsedSubObject(cmcSlnoHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                    </tr>" & vbCrLf & "                                                </body>" & vbCrLf & "                                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtTo"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")
            __ctrl.MaxLength = 19
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 170px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "txtUserName"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: Navy;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "User Name")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory ")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidUserName"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnUserCode"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            __ctrl.TemplateControl = Me
            __ctrl.Name = "txtAmount"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAmount"
            __ctrl.MaxLength = 10
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100px; margin-right: 2%; text-align: right;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Amount")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumOnly(event)")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = New System.Web.UI.HtmlControls.HtmlInputText()
            __ctrl.TemplateControl = Me
            __ctrl.Name = "txtAmount"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtColAmt"
            __ctrl.MaxLength = 10
            __ctrl.Disabled = True
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100px; margin-right: 2%; text-align: right;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Collected Amount")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumOnly(event)")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As System.Web.UI.HtmlControls.HtmlTextArea
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlTextArea = New System.Web.UI.HtmlControls.HtmlTextArea()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "txtRemarks"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "jumpFocusToNext")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 90%; text-align: left; height: 30px; resize: none")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "12")
            __ctrl.Rows = 2
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "90")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As System.Web.UI.WebControls.ImageButton
            Dim __ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ImageUrl = "../Img/OK.png"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "")
            __ctrl.CommandName = "AddRow"
            __ctrl.CssClass = "NewButton "
            __ctrl.ID = "btnAdd"
            __ctrl.ToolTip = "Add Item"
            __ctrl.TabIndex = CType(13, Short)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As System.Web.UI.WebControls.ImageButton
            Dim __ctrl As System.Web.UI.WebControls.ImageButton = New System.Web.UI.WebControls.ImageButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ImageUrl = "../Img/Clear.png"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "")
            __ctrl.CommandName = "ClearTxt"
            __ctrl.CssClass = "NewButton"
            __ctrl.ID = "btnClear"
            __ctrl.ToolTip = "Clear"
            __ctrl.TabIndex = CType(14, Short)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As System.Web.UI.Control)
            Dim toText As System.Web.UI.HtmlControls.HtmlInputText
            Dim userNameText As System.Web.UI.HtmlControls.HtmlInputText
            Dim userNameHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim userCodeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim amountText As System.Web.UI.HtmlControls.HtmlInputText
            Dim collectedAmountText As System.Web.UI.HtmlControls.HtmlInputText
            Dim remarksArea As System.Web.UI.HtmlControls.HtmlTextArea
            Dim addButton As System.Web.UI.WebControls.ImageButton
            Dim clearButton As System.Web.UI.WebControls.ImageButton
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4623, 288, True))
            toText = Me.__BuildControl__control23()
            __parser.AddParsedSubObject(toText)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & "                                                    <td style=""width: 16%;"">" & vbCrLf & "                                                        "))
            userNameText = Me.__BuildControl__control24()
            __parser.AddParsedSubObject(userNameText)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
            userNameHidden = Me.__BuildControl__control25()
            __parser.AddParsedSubObject(userNameHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
            userCodeHidden = Me.__BuildControl__control26()
            __parser.AddParsedSubObject(userCodeHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & "                                                    <td style=""width: 12%;text-align:right;"">" & vbCrLf & "                                                        "))
            amountText = Me.__BuildControl__control27()
            __parser.AddParsedSubObject(amountText)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4911, 496, True))
            collectedAmountText = Me.__BuildControl__control28()
            __parser.AddParsedSubObject(collectedAmountText)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & "                                                    " & vbCrLf & "                                                    <td style=""width: 20%;white-space: initial;"">" & vbCrLf & "                                                        "))
            remarksArea = Me.__BuildControl__control29()
            __parser.AddParsedSubObject(remarksArea)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td class='' style=""width: 10%;"">" & vbCrLf & "                                                        "))
            addButton = Me.__BuildControl__control30()
            __parser.AddParsedSubObject(addButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                                        "))
            clearButton = Me.__BuildControl__control31()
            __parser.AddParsedSubObject(clearButton)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5407, 349, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptCollection() As System.Web.UI.WebControls.Repeater
            Dim __ctrl As System.Web.UI.WebControls.Repeater = New System.Web.UI.WebControls.Repeater()
            Me.rptCollection = __ctrl
            __ctrl.HeaderTemplate = CType(New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control7)), System.Web.UI.ITemplate)
            __ctrl.ItemTemplate = CType(New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control8)), System.Web.UI.ITemplate)
            __ctrl.FooterTemplate = CType(New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control22)), System.Web.UI.ITemplate)
            __ctrl.ID = "rptCollection"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnClear() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnClear = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnClear"
            __ctrl.Value = "Clear [Alt+C]"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "c")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton upbtns")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px; height:30px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.btSave = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btSave"
            __ctrl.Text = "Save [Alt+S]"
            __ctrl.AccessKey = "s"
            __ctrl.CssClass = "NewButton upbtns"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px; height:30px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnView() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.btnView = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnView"
            __ctrl.Text = "Search [Alt+R]"
            __ctrl.AccessKey = "r"
            __ctrl.CssClass = "NewButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px;height:30px; ")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnDelete() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.btnDelete = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnDelete"
            __ctrl.Text = "Cancel"
            __ctrl.CssClass = "NewButton upbtns"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px;height:30px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autopostback", "Fasle")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancel() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.btnCancel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnCancel"
            __ctrl.Text = "Cancel"
            __ctrl.CssClass = "NewButton upbtns"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px; display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnPrint() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.btnPrint = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnPrint"
            __ctrl.Text = "Print [Alt+P]"
            __ctrl.AccessKey = "p"
            __ctrl.CssClass = "NewButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px; height:30px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.btnClose = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnClose"
            __ctrl.Text = "Close"
            __ctrl.CssClass = "NewButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 100px; top: 0px; left: 0px; display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnDUS_SLNO() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnDUS_SLNO = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnDUS_SLNO"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnPrintSlno() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnPrintSlno = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnPrintSlno"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnRights() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnRights = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnRights"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnDecimal() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnDecimal = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnDecimal"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnBefore() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnBefore = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnBefore"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnDCDetailRequired() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnDCDetailRequired = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnDCDetailRequired"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnLoaded() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnLoaded = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnLoaded"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMsgButton() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.MsgButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "MsgButton"
            __ctrl.Text = ""
            __ctrl.CssClass = "NewButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 37px; width: 100px; top: 0px; left: 0px; display: none")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnGetCashClose() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnGetCashClose = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnGetCashClose"
            __ctrl.Value = ""
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display:none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivItemSelection() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divItemSelection = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "divItemSelection"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGBorder")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-top: 3px;height:488px; overflow: auto; width: 100%; box-sizing:border-box; padding-top: 0%;")
            Dim collectionRepeater As System.Web.UI.WebControls.Repeater
            Dim printSlnoHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim rightsHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim decimalHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim beforeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim detailRequiredHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim loadedHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim messageButton As System.Web.UI.WebControls.Button
            Dim getCashCloseButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim clearButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim saveButton As System.Web.UI.WebControls.Button
            Dim viewButton As System.Web.UI.WebControls.Button
            Dim deleteButton As System.Web.UI.WebControls.Button
            Dim cancelButton As System.Web.UI.WebControls.Button
            Dim printButton As System.Web.UI.WebControls.Button
            Dim closeButton As System.Web.UI.WebControls.Button
            Dim dusSlnoHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
            collectionRepeater = Me.__BuildControlrptCollection()
            __parser.AddParsedSubObject(collectionRepeater)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5756, 291, True))
            clearButton = Me.__BuildControlbtnClear()
            __parser.AddParsedSubObject(clearButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            saveButton = Me.__BuildControlbtSave()
            __parser.AddParsedSubObject(saveButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            viewButton = Me.__BuildControlbtnView()
            __parser.AddParsedSubObject(viewButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            deleteButton = Me.__BuildControlbtnDelete()
            __parser.AddParsedSubObject(deleteButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            cancelButton = Me.__BuildControlbtnCancel()
            __parser.AddParsedSubObject(cancelButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            printButton = Me.__BuildControlbtnPrint()
            __parser.AddParsedSubObject(printButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            closeButton = Me.__BuildControlbtnClose()
            __parser.AddParsedSubObject(closeButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                            "))
            dusSlnoHidden = Me.__BuildControlhdnDUS_SLNO()
            __parser.AddParsedSubObject(dusSlnoHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            printSlnoHidden = Me.__BuildControlhdnPrintSlno()
            __parser.AddParsedSubObject(printSlnoHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            rightsHidden = Me.__BuildControlhdnRights()
            __parser.AddParsedSubObject(rightsHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            decimalHidden = Me.__BuildControlhdnDecimal()
            __parser.AddParsedSubObject(decimalHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            beforeHidden = Me.__BuildControlhdnBefore()
            __parser.AddParsedSubObject(beforeHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            detailRequiredHidden = Me.__BuildControlhdnDCDetailRequired()
            __parser.AddParsedSubObject(detailRequiredHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            loadedHidden = Me.__BuildControlhdnLoaded()
            __parser.AddParsedSubObject(loadedHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            messageButton = Me.__BuildControlMsgButton()
            __parser.AddParsedSubObject(messageButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            "))
            getCashCloseButton = Me.__BuildControlbtnGetCashClose()
            __parser.AddParsedSubObject(getCashCloseButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </div>" & vbCrLf & "                                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.Control)
            Dim itemSelectionDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            itemSelectionDiv = Me.__BuildControldivItemSelection()
            __parser.AddParsedSubObject(itemSelectionDiv)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "btAdd"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "btnGetCashClose"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control32(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
            Dim addTrigger As System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control33()
            __ctrl.Add(addTrigger)
            Dim cashCloseTrigger As System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control34()
            __ctrl.Add(cashCloseTrigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlupdPanel1() As System.Web.UI.UpdatePanel
            Dim __ctrl As System.Web.UI.UpdatePanel = New System.Web.UI.UpdatePanel()
            Me.updPanel1 = __ctrl
            __ctrl.ContentTemplate = CType(New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control6)), System.Web.UI.ITemplate)
            __ctrl.ID = "updPanel1"
            Me.__BuildControl__control32(__ctrl.Triggers)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtAdd() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btAdd = __ctrl
            __ctrl.ID = "btAdd"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "button"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnCuscode() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnCuscode = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnCuscode"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim scriptManager As System.Web.UI.ScriptManager
            Dim progress As System.Web.UI.UpdateProgress
            Dim subDivControl As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim searchPanel As System.Web.UI.UpdatePanel
            Dim itemPanel As System.Web.UI.UpdatePanel
            Dim addButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim cuscodeHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            scriptManager = Me.__BuildControlScriptManager1()
            __parser.AddParsedSubObject(scriptManager)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            progress = Me.__BuildControlupdateProgress1()
            __parser.AddParsedSubObject(progress)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6047, 270, True))
            subDivControl = Me.__BuildControlsubDiv()
            __parser.AddParsedSubObject(subDivControl)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6317, 442, True))
            searchPanel = Me.__BuildControlUpdatePanel1()
            __parser.AddParsedSubObject(searchPanel)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 100%;"">" & vbCrLf & "                            "))
            itemPanel = Me.__BuildControlupdPanel1()
            __parser.AddParsedSubObject(itemPanel)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "            </div>" & vbCrLf & "            "))
            addButton = Me.__BuildControlbtAdd()
            __parser.AddParsedSubObject(addButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            "))
            cuscodeHidden = Me.__BuildControlhdnCuscode()
            __parser.AddParsedSubObject(cuscodeHidden)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As collection_usercollection_aspx)
            Me.InitializeCulture()
            Dim formControl As System.Web.UI.HtmlControls.HtmlForm
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6759, 26799, True))
            formControl = Me.__BuildControlform1()
            __parser.AddParsedSubObject(formControl)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -154539366
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
