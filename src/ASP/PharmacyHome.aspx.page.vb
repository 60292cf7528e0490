' Builds and renders the pharmacy home page from its master page and two content sections. The
' constructor fills shared state once: the string resource and the list of files the page depends
' on. FrameworkInitialize then points rendering at that resource, builds the control tree and
' registers those dependencies. Each content section has a build method that adds its child
' controls and a render method that writes resource slices, today's date, a session value and
' those children in a fixed order.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    Public Class pharmacy_pharmacyhome_aspx
        Inherits Global.Pharmacy_PharmacyHome
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set after the first constructor run, so the shared resource and dependency list are
        ''' built once for all instances.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Pharmacy/PharmacyHome.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(7) As String
                dependencies(0) = "~/Pharmacy/PharmacyHome.aspx"
                dependencies(1) = "~/Pharmacy/PharmacyHome.master"
                dependencies(2) = "~/Pharmacy/PharmacyHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/Pharmacy/PharmacyHome.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False turns off wiring handlers by method name, so Page_Load runs only because of its
        ''' Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal ctrl As Control)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
        End Sub

        Private Sub __RenderContent1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The three resource writes read consecutive slices: 0 plus 4376 ends at 4376, where
            ' the 2475-byte slice begins and ends at 6851, where the last 4691 bytes begin; the
            ' writes between them fill gaps in the script text.
            Me.WriteUTF8ResourceString(writer, 0, 4376, True)
            ' Day, abbreviated month name and year, then text that closes the script string and
            ' starts the value for #txtSelectedDate, which gets the numeric day/month/year form.
            writer.Write(DateTime.Today.ToString("dd MMM yyyy"))
            writer.Write("');" & vbCrLf & vbCrLf & "            $('#txtSelectedDate').val('")
            writer.Write(DateTime.Today.ToString("dd/MM/yyyy"))
            Me.WriteUTF8ResourceString(writer, 4376, 2475, True)
            ' Writes the session value through its string form; when the PHCounter entry is absent
            ' the value is Nothing and nothing is written.
            writer.Write(Session("PHCounter"))
            Me.WriteUTF8ResourceString(writer, 6851, 4691, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnScreen() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnScreen = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnScreen"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            divLoadMessage = ctrl
            ctrl.TemplateControl = Me
            ' The progress template's content comes from __BuildControl__control2, so the wait
            ' message is built only when the template is instantiated.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(__BuildControlhdnScreen())
            parser.AddParsedSubObject(__BuildControldivLoadMessage())
            ' With a render delegate set, the container's children appear only where
            ' __RenderContent2 calls RenderControl on them.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent2))
        End Sub

        Private Sub __RenderContent2(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Slice starting at 11542, directly after the last slice written by __RenderContent1,
            ' followed by the numeric date that fills an input's value.
            Me.WriteUTF8ResourceString(writer, 11542, 807, True)
            writer.Write(DateTime.Today.ToString("dd/MM/yyyy"))
            writer.Write("' />" & vbCrLf & "        <input type=""hidden"" id=""txtDocScreen"" />" & vbCrLf & "        <input type=""hidden"" id=""hdnClose"" />" & vbCrLf & "        <input type=""hidden"" id=""hdnPfbSlNo"" />" & vbCrLf & "        ")
            ' Controls(0) is hdnScreen and Controls(1) is divLoadMessage, in the order that
            ' __BuildControlContent2 adds them.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & "    </div>" & vbCrLf & "    <div id=""DivContent"" >" & vbCrLf & "    </div>" & vbCrLf & "    ")
            parameterContainer.Controls(1).RenderControl(writer)
            writer.Write(vbCrLf & "        <div id=""divMessage"" class=""divLoadStatus"" style=""display:none""></div>" & vbCrLf & "    " & vbCrLf & "    <div class=""Clear"">" & vbCrLf & "    </div>" & vbCrLf & "    <div id=""DivLegendBar"" style=""display: block"">" & vbCrLf & "        " & vbCrLf & "    </div>" & vbCrLf & "      " & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As pharmacy_pharmacyhome_aspx)
            ctrl.Title = ""
            ctrl.MasterPageFile = "~/Pharmacy/PharmacyHome.master"
            InitializeCulture()
            ' These names must match placeholder IDs in the master page set above.
            AddContentTemplate("Masterhead", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before the tree is built and rendered, since every WriteUTF8ResourceString
            ' call reads its offsets from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked
            ' when the page reads them.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 568682286
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
