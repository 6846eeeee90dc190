Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_passwordresetportal_users_importad_aspx
        Inherits Global.admin_passwordresetportal_users_importad

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        Private Shared __PageInspector_BeginRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("BeginRenderTracing")

        Private Shared __PageInspector_EndRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("EndRenderTracing")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/admin/passwordresetportal/users/importad.aspx"
            If Not admin_passwordresetportal_users_importad_aspx.__initialized Then
                admin_passwordresetportal_users_importad_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/passwordresetportal/users/importad.aspx"
                dependencies(1) = "~/admin/passwordresetportal/users/importad.aspx.vb"
                admin_passwordresetportal_users_importad_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                admin_passwordresetportal_users_importad_aspx.__initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 221, 68, True})
            Return __ctrl
        End Function

        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            Dim helperType As System.Type = System.Type.GetType("Microsoft.WebTools.BrowserLink.Runtime.WebForms.TraceHelpers, Microsoft.WebTools.BrowserLink.Tracing, Version=16.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If (Not (helperType) Is Nothing) Then
                Return helperType.GetMethod(helperName)
            End If
            Return Nothing
        End Function

        Private Sub __PageInspector_SetTraceData(ByVal parameters() As Object)
            If (Not (admin_passwordresetportal_users_importad_aspx.__PageInspector_SetTraceDataMethod) Is Nothing) Then
                admin_passwordresetportal_users_importad_aspx.__PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        Private Sub __PageInspector_BeginRenderTracing(ByVal parameters() As Object)
            If (Not (admin_passwordresetportal_users_importad_aspx.__PageInspector_BeginRenderTracingMethod) Is Nothing) Then
                admin_passwordresetportal_users_importad_aspx.__PageInspector_BeginRenderTracingMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        Private Sub __PageInspector_EndRenderTracing(ByVal parameters() As Object)
            If (Not (admin_passwordresetportal_users_importad_aspx.__PageInspector_EndRenderTracingMethod) Is Nothing) Then
                admin_passwordresetportal_users_importad_aspx.__PageInspector_EndRenderTracingMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "<style type=""text/css"">" & vbCrLf & ".loadingImage" & vbCrLf & "{" & vbCrLf & "    float: left;" & vbCrLf & "    padding-top: 5px;" & vbCrLf & "    padding-left: 5px;" & vbCrLf & "}" & vbCrLf & ".style1" & vbCrLf & "    {" & vbCrLf & "        height: 17px;" & vbCrLf & "        width: 25px;" & vbCrLf & "    }" & vbCrLf & "</style>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 310, 191, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
            __ctrl.Href = "~/App_Themes/stylesheet-8000.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 501, 81, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.12.4.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8692.min.js""></script>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 582, 168, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.HtmlControls.HtmlTitle
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 750, 15, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllitHead() As Literal
            Dim __ctrl As Literal = New Literal()
            Me.litHead = __ctrl
            __ctrl.ID = "litHead"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 767, 43, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim __ctrl As Telerik.Web.UI.RadCodeBlock = New Telerik.Web.UI.RadCodeBlock()
            Me.RadCodeBlock1 = __ctrl
            __ctrl.ID = "RadCodeBlock1"
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderRadCodeBlock1))
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 812, 2839, False})
            Return __ctrl
        End Function

        Private Sub __RenderRadCodeBlock1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 868, 226, True})
            __w.Write(vbCrLf & "   <script type=""text/javascript"">" & vbCrLf & "   function pageLoad() {" & vbCrLf & vbCrLf & "       //Give the RadComboBox focus - we need a delay for IE8 - seems to be a known issue" & vbCrLf & "       setTimeout(function () {" & vbCrLf & "           document.getElementById('")
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 1094, 27, False})
            __w.Write(SearchTextBox.ClientID)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 1121, 222, True})
            __w.Write("').focus();" & vbCrLf & "       }, 1000);" & vbCrLf & "      " & vbCrLf & "    } " & vbCrLf & vbCrLf & vbCrLf & "       function showLoadingPanel(sender, eventArgs) {" & vbCrLf & "           //Listboxes must be cleared in javascript and code behind " & vbCrLf & "           var SearchResultsListBox = $find(""")
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 1343, 36, False})
            __w.Write(SearchResultsListBox.ClientID)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 1379, 351, True})
            Me.WriteUTF8ResourceString(__w, 0, 351, True)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 1730, 33, False})
            __w.Write(AddNewUserListBox.ClientID)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 1763, 359, True})
            Me.WriteUTF8ResourceString(__w, 351, 359, True)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 2122, 36, False})
            __w.Write(SearchResultsListBox.ClientID)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 2158, 828, True})
            Me.WriteUTF8ResourceString(__w, 710, 828, True)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 2986, 32, False})
            __w.Write(ADDomainComboBox.ClientID)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
            Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/Passwordstate8/admin/passwordresetportal/users/importad.aspx", 3018, 610, True})
            Me.WriteUTF8ResourceString(__w, 1538, 610, True)
            Me.__PageInspector_EndRenderTracing(New Object() {__w})
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlHead
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control4())
            __parser.AddParsedSubObject(Me.__BuildControl__control5())
            __parser.AddParsedSubObject(Me.__BuildControl__control6())
            __parser.AddParsedSubObject(Me.__BuildControl__control7())
            __parser.AddParsedSubObject(Me.__BuildControllitHead())
            __parser.AddParsedSubObject(Me.__BuildControlRadCodeBlock1())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 289, 3371, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 3660, 14, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 3706, 6, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim __ctrl As Telerik.Web.UI.RadScriptManager = New Telerik.Web.UI.RadScriptManager()
            Me.RadScriptManager1 = __ctrl
            __ctrl.ID = "RadScriptManager1"
            __ctrl.AsyncPostBackTimeout = 3600
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 3712, 119, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 3831, 6, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "MainPanel"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            __ctrl.Add(Me.__BuildControl__control14())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Telerik.Web.UI.AjaxSetting = New Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "MainPanel"
            Me.__BuildControl__control13(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "RadAjaxPanel1"
            __ctrl.LoadingPanelID = "RadAjaxLoadingPanel1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            __ctrl.Add(Me.__BuildControl__control17())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Telerik.Web.UI.AjaxSetting = New Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "SearchTextBox"
            Me.__BuildControl__control16(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "SearchForRadioButton"
            __ctrl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "ViewDetailsButton"
            __ctrl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            __ctrl.Add(Me.__BuildControl__control20())
            __ctrl.Add(Me.__BuildControl__control21())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Telerik.Web.UI.AjaxSetting = New Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "SearchForRadioButton"
            Me.__BuildControl__control19(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "SearchResultsListBox"
            __ctrl.LoadingPanelID = "RadAjaxLoadingPanel1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            __ctrl.Add(Me.__BuildControl__control24())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Telerik.Web.UI.AjaxSetting = New Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "SearchButton"
            Me.__BuildControl__control23(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "AddNewUserListBox"
            __ctrl.LoadingPanelID = "RadAjaxLoadingPanel1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            __ctrl.Add(Me.__BuildControl__control27())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Telerik.Web.UI.AjaxSetting = New Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "AddButton"
            Me.__BuildControl__control26(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Telerik.Web.UI.AjaxUpdatedControl = New Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "SaveButton"
            __ctrl.LoadingPanelID = "RadAjaxLoadingPanel2"
            __ctrl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control29(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
            __ctrl.Add(Me.__BuildControl__control30())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Telerik.Web.UI.AjaxSetting = New Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "SaveButton"
            Me.__BuildControl__control29(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As Telerik.Web.UI.AjaxSettingsCollection)
            __ctrl.Add(Me.__BuildControl__control12())
            __ctrl.Add(Me.__BuildControl__control15())
            __ctrl.Add(Me.__BuildControl__control18())
            __ctrl.Add(Me.__BuildControl__control22())
            __ctrl.Add(Me.__BuildControl__control25())
            __ctrl.Add(Me.__BuildControl__control28())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
            Dim __ctrl As Telerik.Web.UI.RadAjaxManager = New Telerik.Web.UI.RadAjaxManager()
            Me.RadAjaxManager1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadAjaxManager1"
            CType(__ctrl, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            Me.__BuildControl__control11(__ctrl.AjaxSettings)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 3837, 2022, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 5859, 72, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf & "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf & "         <div class=""title"">")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 6031, 189, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As Image
            Dim __ctrl As Image = New Image()
            Me.Image2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Image2"
            __ctrl.ImageUrl = "~/images/black-user-accounts-16.png"
            __ctrl.ImageAlign = ImageAlign.Baseline
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 6220, 109, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("&nbsp;Add New User from Active Directory</div> " & vbCrLf & "    <div class=""line"" style=""width: 320px;""></div>  " & vbCrLf & vbCrLf & "        To add one or more new users from Active Directory, you can search for an individual user or for the members of a domain security group.<br /><br />" & vbCrLf & vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 6329, 273, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As Telerik.Web.UI.RadTab
            Dim __ctrl As Telerik.Web.UI.RadTab = New Telerik.Web.UI.RadTab()
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.Text = "User Details"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 6806, 53, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control34(ByVal __ctrl As Telerik.Web.UI.RadTabCollection)
            __ctrl.Add(Me.__BuildControl__control35())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadTabStrip1() As Telerik.Web.UI.RadTabStrip
            Dim __ctrl As Telerik.Web.UI.RadTabStrip = New Telerik.Web.UI.RadTabStrip()
            Me.RadTabStrip1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadTabStrip1"
            __ctrl.Orientation = Telerik.Web.UI.TabStripOrientation.HorizontalTop
            __ctrl.Width = New Unit(697.0R, UnitType.Pixel)
            __ctrl.SelectedIndex = 0
            __ctrl.MultiPageID = "RadMultiPage1"
            __ctrl.Skin = "Metro"
            __ctrl.CausesValidation = False
            Me.__BuildControl__control34(__ctrl.Tabs)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 6602, 298, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "    <!-- no spaces between the tabstrip and multipage, in order to remove unnecessary whitespace -->" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 6900, 108, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & vbCrLf & "        <!-- Beginning of Details Tab -->" & vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7115, 55, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "        <div style=""padding: 15px;"">" & vbCrLf & "            " & vbCrLf & "            Please use the search feature below to search for an Active Directory User Account." & vbCrLf & "            " & vbCrLf & "            <table>" & vbCrLf & "            <tr>" & vbCrLf & "                <td>" & vbCrLf & "                <table>" & vbCrLf & "                <tr><td>" & vbCrLf & "                <table>" & vbCrLf & "                 <tr>" & vbCrLf & "                    <td style=""width: 75px;"" valign=""middle"">")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7223, 386, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLabel9() As Label
            Dim __ctrl As Label = New Label()
            Me.Label9 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Label9"
            __ctrl.Text = "Search :"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7609, 66, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("&nbsp;</td>" & vbCrLf & "                    <td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7675, 37, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSearchTextBox() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.SearchTextBox = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SearchTextBox"
            __ctrl.Width = New Unit(470.0R, UnitType.Pixel)
            __ctrl.MaxLength = 50
            CType(__ctrl, IAttributeAccessor).SetAttribute("onkeydown", "if (event.keyCode == 13) { document.getElementById('SearchButton').click(); return false; }")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7712, 194, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf & "                    <td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7906, 31, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSearchButton() As ImageButton
            Dim __ctrl As ImageButton = New ImageButton()
            Me.SearchButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SearchButton"
            __ctrl.ImageUrl = "/images/search.gif"
            __ctrl.OnClientClick = "showLoadingPanel(this);"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7937, 122, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("<br />       " & vbCrLf & "                    </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td>AD Domain :</td>" & vbCrLf & "                        <td>" & vbCrLf & "                            ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 8059, 199, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlADDomainComboBox() As Telerik.Web.UI.RadComboBox
            Dim __ctrl As Telerik.Web.UI.RadComboBox = New Telerik.Web.UI.RadComboBox()
            Me.ADDomainComboBox = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ADDomainComboBox"
            __ctrl.Skin = "Metro"
            __ctrl.Width = New Unit(475.0R, UnitType.Pixel)
            __ctrl.AutoPostBack = True
            __ctrl.CausesValidation = False
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 8258, 182, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        <td>&nbsp;</td>" & vbCrLf & "                    </tr>" & vbCrLf & "                     <tr>" & vbCrLf & "                    <td style=""width: 75px;"" valign=""middle"">Search For :</td>" & vbCrLf & "                    <td>" & vbCrLf & "                        ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 8440, 258, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control44() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Selected = True
            __ctrl.Value = "User"
            __ctrl.Text = "User"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "Security Group"
            __ctrl.Text = "Security Group"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control43(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control44())
            __ctrl.Add(Me.__BuildControl__control45())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSearchForRadioButton() As RadioButtonList
            Dim __ctrl As RadioButtonList = New RadioButtonList()
            Me.SearchForRadioButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SearchForRadioButton"
            __ctrl.RepeatDirection = RepeatDirection.Horizontal
            __ctrl.AutoPostBack = True
            Me.__BuildControl__control43(__ctrl.Items)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 8698, 347, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control46() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "                     </td>" & vbCrLf & "                    <td>&nbsp;</td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr><td><br />" & vbCrLf & "                <table>" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""width: 320px; vertical-align: top;""><b>Search Results</b>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 9045, 353, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVertSpacingImage1() As Image
            Dim __ctrl As Image = New Image()
            Me.VertSpacingImage1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VertSpacingImage1"
            __ctrl.ImageUrl = "~/images/spacer.gif"
            __ctrl.ImageAlign = ImageAlign.TextTop
            __ctrl.Width = New Unit(0.0R, UnitType.Pixel)
            __ctrl.Height = New Unit(16.0R, UnitType.Pixel)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 9398, 129, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlViewDetailsButton() As ImageButton
            Dim __ctrl As ImageButton = New ImageButton()
            Me.ViewDetailsButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ViewDetailsButton"
            __ctrl.ImageUrl = "~/images/grey-view-members-16.png"
            __ctrl.ImageAlign = ImageAlign.TextTop
            __ctrl.AlternateText = "Click to view membership of the selected Security Group"
            __ctrl.Width = New Unit(16.0R, UnitType.Pixel)
            __ctrl.Height = New Unit(16.0R, UnitType.Pixel)
            __ctrl.CausesValidation = False
            __ctrl.OnClientClick = "return viewSecurityGroupMembership();"
            __ctrl.Enabled = False
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 195px;")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 9527, 346, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf & "                            <td style=""height: 17px;""></td>" & vbCrLf & "                            <td style=""height: 17px;""><b>New Users to Add</b></td>" & vbCrLf & "                        </tr>" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""width: 125px;"">" & vbCrLf & "                                 " & vbCrLf & "                                     ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 9873, 341, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSearchResultsListBox() As Telerik.Web.UI.RadListBox
            Dim __ctrl As Telerik.Web.UI.RadListBox = New Telerik.Web.UI.RadListBox()
            Me.SearchResultsListBox = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SearchResultsListBox"
            __ctrl.Height = New Unit(300.0R, UnitType.Pixel)
            __ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            __ctrl.Skin = "Metro"
            __ctrl.SelectionMode = Telerik.Web.UI.ListBoxSelectionMode.Multiple
            __ctrl.Sort = Telerik.Web.UI.RadListBoxSort.Ascending
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 10214, 166, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control48() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "  " & vbCrLf & "                            </td>" & vbCrLf & "                            <td class=""style1"">" & vbCrLf & "                            <div style=""text-align: center;"" >" & vbCrLf & "                                ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 10380, 186, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlAddButton() As Telerik.Web.UI.RadButton
            Dim __ctrl As Telerik.Web.UI.RadButton = New Telerik.Web.UI.RadButton()
            Me.AddButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "AddButton"
            __ctrl.Skin = "Metro"
            __ctrl.Width = New Unit(24.0R, UnitType.Pixel)
            __ctrl.Height = New Unit(24.0R, UnitType.Pixel)
            __ctrl.Text = ">>"
            __ctrl.OnClientClicked = "addButtonClick"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-bottom: 5px; padding-left: 2px;")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 10566, 177, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control49() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("<br /><br />" & vbCrLf & "                                ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 10743, 46, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRemoveButton() As Telerik.Web.UI.RadButton
            Dim __ctrl As Telerik.Web.UI.RadButton = New Telerik.Web.UI.RadButton()
            Me.RemoveButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RemoveButton"
            __ctrl.Skin = "Metro"
            __ctrl.Width = New Unit(24.0R, UnitType.Pixel)
            __ctrl.Height = New Unit(24.0R, UnitType.Pixel)
            __ctrl.Text = "<<"
            __ctrl.ToolTip = "Remove the selected user(s)"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-bottom: 5px; padding-left: 2px;")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 10789, 185, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "                                </div></td>" & vbCrLf & "                            <td>" & vbCrLf & "                                    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 10974, 117, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlAddNewUserListBox() As Telerik.Web.UI.RadListBox
            Dim __ctrl As Telerik.Web.UI.RadListBox = New Telerik.Web.UI.RadListBox()
            Me.AddNewUserListBox = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "AddNewUserListBox"
            __ctrl.Height = New Unit(300.0R, UnitType.Pixel)
            __ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            __ctrl.Skin = "Metro"
            __ctrl.SelectionMode = Telerik.Web.UI.ListBoxSelectionMode.Multiple
            __ctrl.Sort = Telerik.Web.UI.RadListBoxSort.Ascending
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11091, 163, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control51() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </td>" & vbCrLf & "                </tr>" & vbCrLf & "                </table>" & vbCrLf & "                </td></tr>" & vbCrLf & "        </table>" & vbCrLf & "        </div>" & vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11254, 240, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDetailsPage() As Telerik.Web.UI.RadPageView
            Dim __ctrl As Telerik.Web.UI.RadPageView = New Telerik.Web.UI.RadPageView()
            Me.DetailsPage = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DetailsPage"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control38())
            __parser.AddParsedSubObject(Me.__BuildControlLabel9())
            __parser.AddParsedSubObject(Me.__BuildControl__control39())
            __parser.AddParsedSubObject(Me.__BuildControlSearchTextBox())
            __parser.AddParsedSubObject(Me.__BuildControl__control40())
            __parser.AddParsedSubObject(Me.__BuildControlSearchButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control41())
            __parser.AddParsedSubObject(Me.__BuildControlADDomainComboBox())
            __parser.AddParsedSubObject(Me.__BuildControl__control42())
            __parser.AddParsedSubObject(Me.__BuildControlSearchForRadioButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control46())
            __parser.AddParsedSubObject(Me.__BuildControlVertSpacingImage1())
            __parser.AddParsedSubObject(Me.__BuildControlViewDetailsButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control47())
            __parser.AddParsedSubObject(Me.__BuildControlSearchResultsListBox())
            __parser.AddParsedSubObject(Me.__BuildControl__control48())
            __parser.AddParsedSubObject(Me.__BuildControlAddButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control49())
            __parser.AddParsedSubObject(Me.__BuildControlRemoveButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control50())
            __parser.AddParsedSubObject(Me.__BuildControlAddNewUserListBox())
            __parser.AddParsedSubObject(Me.__BuildControl__control51())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7170, 4346, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control52() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "        <!-- End of Details Tab -->" & vbCrLf & vbCrLf & "      ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11516, 47, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadMultiPage1() As Telerik.Web.UI.RadMultiPage
            Dim __ctrl As Telerik.Web.UI.RadMultiPage = New Telerik.Web.UI.RadMultiPage()
            Me.RadMultiPage1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadMultiPage1"
            __ctrl.SelectedIndex = 0
            __ctrl.Width = New Unit(695.0R, UnitType.Pixel)
            __ctrl.CssClass = "multiPage"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control37())
            __parser.AddParsedSubObject(Me.__BuildControlDetailsPage())
            __parser.AddParsedSubObject(Me.__BuildControl__control52())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 7008, 4578, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control53() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & vbCrLf & "        " & vbCrLf & vbCrLf & "        <table style=""width: 700px; padding-top: 8px;"">" & vbCrLf & "            <tr><td><div style=""text-align: left"">")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11586, 123, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlStatusLabel() As Label
            Dim __ctrl As Label = New Label()
            Me.StatusLabel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "StatusLabel"
            __ctrl.Text = "Status: "
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11709, 71, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("</div></td>" & vbCrLf & "            <td><div style=""text-align: right"">" & vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11780, 74, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control55() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("Save")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11920, 4, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSaveButton() As LinkButton
            Dim __ctrl As LinkButton = New LinkButton()
            Me.SaveButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SaveButton"
            __ctrl.CssClass = "stLink2"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control55())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11854, 87, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control56() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "            ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11941, 14, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control57() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl("Cancel")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12048, 6, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As LinkButton
            Dim __ctrl As LinkButton = New LinkButton()
            Me.CancelButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CancelButton"
            __ctrl.CssClass = "stLink2"
            __ctrl.CausesValidation = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control57())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 11955, 116, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control58() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "       </div>" & vbCrLf & "       " & vbCrLf & "       ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12071, 113, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlloadingImage1() As Image
            Dim __ctrl As Image = New Image()
            Me.loadingImage1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "loadingImage1"
            __ctrl.ImageUrl = "~/images/loading.gif"
            __ctrl.CssClass = "loadingImage"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12283, 103, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadAjaxLoadingPanel1() As Telerik.Web.UI.RadAjaxLoadingPanel
            Dim __ctrl As Telerik.Web.UI.RadAjaxLoadingPanel = New Telerik.Web.UI.RadAjaxLoadingPanel()
            Me.RadAjaxLoadingPanel1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadAjaxLoadingPanel1"
            __ctrl.Width = New Unit(220.0R, UnitType.Pixel)
            __ctrl.Height = New Unit(300.0R, UnitType.Pixel)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControlloadingImage1())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12184, 232, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control59() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "       ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12416, 9, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlloadingImage2() As Image
            Dim __ctrl As Image = New Image()
            Me.loadingImage2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "loadingImage2"
            __ctrl.ImageUrl = "~/images/loading.gif"
            __ctrl.CssClass = "loadingImage"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: -3px;")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12495, 129, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadAjaxLoadingPanel2() As Telerik.Web.UI.RadAjaxLoadingPanel
            Dim __ctrl As Telerik.Web.UI.RadAjaxLoadingPanel = New Telerik.Web.UI.RadAjaxLoadingPanel()
            Me.RadAjaxLoadingPanel2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadAjaxLoadingPanel2"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControlloadingImage2())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12425, 229, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "       </div>" & vbCrLf & "       ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12654, 24, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
            Dim __ctrl As Telerik.Web.UI.RadAjaxPanel = New Telerik.Web.UI.RadAjaxPanel()
            Me.MainPanel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "MainPanel"
            __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            __ctrl.Height = New Unit(100.0R, UnitType.Percentage)
            __ctrl.CssClass = "mainPanel"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control32())
            __parser.AddParsedSubObject(Me.__BuildControlImage2())
            __parser.AddParsedSubObject(Me.__BuildControl__control33())
            __parser.AddParsedSubObject(Me.__BuildControlRadTabStrip1())
            __parser.AddParsedSubObject(Me.__BuildControl__control36())
            __parser.AddParsedSubObject(Me.__BuildControlRadMultiPage1())
            __parser.AddParsedSubObject(Me.__BuildControl__control53())
            __parser.AddParsedSubObject(Me.__BuildControlStatusLabel())
            __parser.AddParsedSubObject(Me.__BuildControl__control54())
            __parser.AddParsedSubObject(Me.__BuildControlSaveButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control56())
            __parser.AddParsedSubObject(Me.__BuildControlCancelButton())
            __parser.AddParsedSubObject(Me.__BuildControl__control58())
            __parser.AddParsedSubObject(Me.__BuildControlRadAjaxLoadingPanel1())
            __parser.AddParsedSubObject(Me.__BuildControl__control59())
            __parser.AddParsedSubObject(Me.__BuildControlRadAjaxLoadingPanel2())
            __parser.AddParsedSubObject(Me.__BuildControl__control60())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 5931, 6770, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control61() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "       </div>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12701, 21, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control9())
            __parser.AddParsedSubObject(Me.__BuildControlRadScriptManager1())
            __parser.AddParsedSubObject(Me.__BuildControl__control10())
            __parser.AddParsedSubObject(Me.__BuildControlRadAjaxManager1())
            __parser.AddParsedSubObject(Me.__BuildControl__control31())
            __parser.AddParsedSubObject(Me.__BuildControlMainPanel())
            __parser.AddParsedSubObject(Me.__BuildControl__control61())
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 3674, 9055, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control62() As LiteralControl
            Dim __ctrl As LiteralControl = New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 12729, 22, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As admin_passwordresetportal_users_importad_aspx)
            __ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            Me.InitializeCulture()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.__BuildControl__control2())
            __parser.AddParsedSubObject(Me.__BuildControl__control3())
            __parser.AddParsedSubObject(Me.__BuildControl__control8())
            __parser.AddParsedSubObject(Me.__BuildControlform1())
            __parser.AddParsedSubObject(Me.__BuildControl__control62())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(admin_passwordresetportal_users_importad_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(admin_passwordresetportal_users_importad_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1065175853
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
