Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI

Namespace ASP

    ''' <summary>
    ''' Page type that assembles the whole handshake approval screen in code. It inherits the page
    ''' logic type, and because it implements IRequiresSessionState it gets read-write session
    ''' access, which the approver check in RenderRadCodeBlock1 reads.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class passwords_handshake_default_aspx
        Inherits Global.passwords_handshake_default
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set by the first instance to be constructed; every later instance skips the resource
        ''' read and the dependency setup and reuses _stringResource and _fileDependencies.
        ''' </summary>
        Private Shared _initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and RenderRadCodeBlock1 writes byte slices of it.
        ''' </summary>
        Private Shared _stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list for the .aspx file and its .vb file, attached to each request in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared _fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/passwords/handshake/default.aspx"
            ' The shared caches are filled only on first construction; the flag is set last, after
            ' both fields have been assigned.
            If Not _initialized Then
                _stringResource = Me.ReadStringResource()
                ' In VB the declaration dependencies(1) gives an upper bound of 1, so the array
                ' holds exactly two paths.
                Dim dependencies(1) As String
                dependencies(0) = "~/passwords/handshake/default.aspx"
                dependencies(1) = "~/passwords/handshake/default.aspx.vb"
                _fileDependencies = GetWrappedFileDependencies(dependencies)
                _initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 allows about 347 days (30000000 /
            ' 86400) before the request is cut off.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of handlers such as Page_Load, so page
        ''' events fire only for handlers that are attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each literal builder returns raw markup, and many of them open tags that a later literal
        ''' closes, so the order in which they are added must follow the markup order.
        ''' </summary>
        Private Function BuildDoctypeLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf)
        End Function

        Private Function BuildHtmlOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        End Function

        ''' <summary>
        ''' The "~" in Href is resolved against the application root when the head renders.
        ''' </summary>
        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' These script paths are root-relative, unlike the "~" stylesheet link, so they are not
        ''' rewritten for the application's virtual path.
        ''' </summary>
        Private Function BuildScriptsLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf &
                "    ")
        End Function

        Private Function BuildTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        ''' <summary>
        ''' Stores the new control in the page's litHead field so that code on the page can set its
        ''' text before render.
        ''' </summary>
        Private Function BuildControllitHead() As Literal
            Dim control As New Literal()
            litHead = control
            control.ID = "litHead"
            Return control
        End Function

        Private Function BuildStyleLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf &
                "<style type=""text/css"">" & vbCrLf &
                "    html,body,form " & vbCrLf &
                "    { " & vbCrLf &
                "    /* We need to change the autoflow here compare to stylesheet-7000.css as we are using a table to wrap all content so the Password Strength image will scroll with the page. " & vbCrLf &
                "        To ensure the image scrolls we need 'position: absolute' on the wrapping table */" & vbCrLf &
                "    overflow: auto; " & vbCrLf &
                "    padding: 0;" & vbCrLf &
                "    margin: 0;" & vbCrLf &
                "    height: 100%; " & vbCrLf &
                "    " & vbCrLf &
                "    }" & vbCrLf &
                ".counter{" & vbCrLf &
                vbTab & "/* width: 800px; */" & vbCrLf &
                vbTab & "padding-left: 85px;" & vbCrLf &
                "}" & vbCrLf &
                ".counter ul.countdown{" & vbCrLf &
                vbTab & "list-style-type: none;" & vbCrLf &
                vbTab & "color: white;" & vbCrLf &
                vbTab & "font-weight: bold;" & vbCrLf &
                vbTab & "text-align: center;" & vbCrLf &
                "}" & vbCrLf &
                ".counter ul.countdown li{" & vbCrLf &
                vbTab & "float: left;" & vbCrLf &
                vbTab & "background: url(/images/countdownbackground.png) no-repeat;" & vbCrLf &
                vbTab & "height:75px;" & vbCrLf &
                vbTab & "width: 70px;" & vbCrLf &
                vbTab & "padding-top: 10px;" & vbCrLf &
                "}" & vbCrLf &
                ".counter ul.countdown li div{" & vbCrLf &
                vbTab & "font-size: 12px;" & vbCrLf &
                "}" & vbCrLf &
                ".counter ul.countdown li div.countdown_num{" & vbCrLf &
                vbTab & "font-size: 28px;" & vbCrLf &
                "}" & vbCrLf &
                ".counter ul.countdown li.no_countdown{" & vbCrLf &
                vbTab & "padding-top:4px;" & vbCrLf &
                vbTab & "background:transparent;" & vbCrLf &
                vbTab & "height:110px;" & vbCrLf &
                vbTab & "width:180px;" & vbCrLf &
                "}" & vbCrLf &
                "</style>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Rendering goes through the delegate, so the client IDs written by RenderRadCodeBlock1
        ''' are read at render time, after the full tree exists.
        ''' </summary>
        Private Function BuildControlRadCodeBlock1() As RadCodeBlock
            Dim block As New RadCodeBlock()
            RadCodeBlock1 = block
            block.ID = "RadCodeBlock1"
            block.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderRadCodeBlock1))
            Return block
        End Function

        ''' <summary>
        ''' Emits the head script by interleaving two slices of the string resource, the client IDs
        ''' of the four buttons, and fixed script text. Each ClientID write sits inside a quoted
        ''' $telerik.findButton argument, so the text written before it opens the quote and the text
        ''' after it closes it with ");.
        ''' </summary>
        Private Sub RenderRadCodeBlock1(writer As HtmlTextWriter, parameterContainer As Control)
            ' Writes the slice at offset 0 with length 2196. The second slice starts at offset
            ' 2196, so the two slices are contiguous in the resource.
            Me.WriteUTF8ResourceString(writer, 0, 2196, True)
            writer.Write(StartTimerButton.ClientID)
            writer.Write(""");" & vbCrLf &
                "            StartTimerButton.set_enabled(false);" & vbCrLf & vbCrLf &
                "            var PostponeButton = $telerik.findButton(""")
            writer.Write(PostponeButton.ClientID)
            writer.Write(""");" & vbCrLf &
                "            PostponeButton.set_enabled(false);" & vbCrLf & vbCrLf &
                "            //Need to enable the Approve button now that the timer has started" & vbCrLf &
                "            var ApproveButton = $telerik.findButton(""")
            writer.Write(ApproveButton.ClientID)
            ' The second slice has offset 2196 and length 7017, so it covers bytes 2196 through
            ' 9212 of the resource.
            Me.WriteUTF8ResourceString(writer, 2196, 7017, True)
            writer.Write(StartTimerButton.ClientID)
            writer.Write(""");" & vbCrLf &
                "        " & vbCrLf &
                "            var buttonsEnabled = StartTimerButton.get_enabled();" & vbCrLf &
                "            if (buttonsEnabled == false) {" & vbCrLf &
                "                //We only need to enable the StartTimer button for Approver 1" & vbCrLf &
                "                ")
            ' Writes the client call that enables Start Timer only when the stored approver 1
            ' matches and the node is not passive. Both sides are prefixed with the request ID:
            ' for HandshakeRequestID=42 and UserID 7, Application("42HR_Approver1UserID") is
            ' compared with "427". A missing PassiveNode session value compares equal to False, so
            ' it passes this test.
            If Application(Request.QueryString("HandshakeRequestID") & "HR_Approver1UserID") = Request.QueryString("HandshakeRequestID") & Session("UserID") AndAlso Session("PassiveNode") = False Then
                writer.Write(vbCrLf &
                    "                        StartTimerButton.set_enabled(true);" & vbCrLf &
                    "                    ")
            End If
            ' Closes the timer callback and defines enableApproveDeclineButtons. With the initial
            ' server states (Approve disabled, Decline enabled), its guard passes only after
            ' Decline has also been disabled on the client.
            writer.Write(vbCrLf &
                "            }" & vbCrLf &
                "        }" & vbCrLf &
                "    }" & vbTab & vbCrLf &
                "    " & vbCrLf &
                "    //This routine will enable the the Approve and Decline buttons for both Approvers" & vbCrLf &
                "    function enableApproveDeclineButtons() {" & vbCrLf &
                "        var ApproveButton = $telerik.findButton(""")
            writer.Write(ApproveButton.ClientID)
            writer.Write(""");" & vbCrLf &
                "        var DeclineButton = $telerik.findButton(""")
            writer.Write(DeclineButton.ClientID)
            writer.Write(""");" & vbCrLf & vbCrLf &
                "        if (ApproveButton.get_enabled() == false && DeclineButton.get_enabled() == false ){" & vbCrLf &
                "            ApproveButton.set_enabled(true);" & vbCrLf &
                "            DeclineButton.set_enabled(true);" & vbCrLf &
                "        }" & vbCrLf &
                "    }" & vbTab & vbTab & vbTab & vbTab & vbCrLf &
                "</script>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Builds the head from the stylesheet link, script tags, title, the litHead placeholder,
        ''' the inline styles and the script block, and they render in the order they are added.
        ''' </summary>
        Private Function BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(BuildStylesheetLink())
            parser.AddParsedSubObject(BuildScriptsLiteral())
            parser.AddParsedSubObject(BuildTitle())
            parser.AddParsedSubObject(BuildControllitHead())
            parser.AddParsedSubObject(BuildStyleLiteral())
            parser.AddParsedSubObject(BuildControlRadCodeBlock1())
            Return head
        End Function

        Private Function BuildBodyOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
        End Function

        Private Function BuildFormOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "    ")
        End Function

        ''' <summary>
        ''' Server ID TimerExpiredButton with href "#"; the literal that follows marks it as the
        ''' link clicked when the countdown reaches 0.
        ''' </summary>
        Private Function BuildControlTimerExpiredButton() As HtmlAnchor
            Dim anchor As New HtmlAnchor()
            TimerExpiredButton = anchor
            anchor.ID = "TimerExpiredButton"
            anchor.HRef = "#"
            Return anchor
        End Function

        Private Function BuildTimerExpiredCommentLiteral() As LiteralControl
            Return New LiteralControl(" <!-- this hyperlink is clicked if the Timer reaches 0 -->" & vbCrLf & "    ")
        End Function

        ''' <summary>
        ''' AsyncPostBackTimeout is in seconds, so 3600 lets a single partial postback run for one
        ''' hour.
        ''' </summary>
        Private Function BuildControlRadScriptManager1() As RadScriptManager
            Dim manager As New RadScriptManager()
            RadScriptManager1 = manager
            manager.ID = "RadScriptManager1"
            manager.AsyncPostBackTimeout = 3600
            Return manager
        End Function

        Private Function BuildAjaxCommentLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "    <!--AjaxUpdating of buttons stops the flickering of the iframe contents when we click on the button -->" & vbCrLf &
                "    ")
        End Function

        ''' <summary>
        ''' Each setting makes a partial postback from the named control refresh only ButtonPanel.
        ''' The IDs are plain strings and must match the IDs given to the buttons in
        ''' BuildControlButtonPanel.
        ''' </summary>
        Private Function BuildButtonPanelAjaxSetting(ajaxControlID As String) As AjaxSetting
            Dim setting As New AjaxSetting()
            setting.AjaxControlID = ajaxControlID
            Dim updated As New AjaxUpdatedControl()
            updated.ControlID = "ButtonPanel"
            setting.UpdatedControls.Add(updated)
            Return setting
        End Function

        ''' <summary>
        ''' All four buttons refresh the same ButtonPanel, so a postback from any one of them
        ''' redraws all four.
        ''' </summary>
        Private Sub BuildAjaxSettings(settings As AjaxSettingsCollection)
            settings.Add(BuildButtonPanelAjaxSetting("StartTimerButton"))
            settings.Add(BuildButtonPanelAjaxSetting("ApproveButton"))
            settings.Add(BuildButtonPanelAjaxSetting("DeclineButton"))
            settings.Add(BuildButtonPanelAjaxSetting("PostponeButton"))
        End Sub

        Private Function BuildControlRadAjaxManager1() As RadAjaxManager
            Dim manager As New RadAjaxManager()
            RadAjaxManager1 = manager
            ' The theme is applied before the ID and settings are set, so values set afterwards
            ' take precedence over it.
            manager.ApplyStyleSheetSkin(Me)
            manager.ID = "RadAjaxManager1"
            ' The timeout is passed as a raw attribute string, not through the typed
            ' AsyncPostBackTimeout property that RadScriptManager1 uses.
            DirectCast(manager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            BuildAjaxSettings(manager.AjaxSettings)
            Return manager
        End Function

        ''' <summary>
        ''' Opens outerPageContainer; its closing tag comes from BuildHiddenFieldsOpenLiteral, after
        ''' MainPanel.
        ''' </summary>
        Private Function BuildOuterContainerLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "<div id=""outerPageContainer"" class=""outerPageContainer"" style=""overflow: auto !important;"">" & vbCrLf &
                "        ")
        End Function

        ''' <summary>
        ''' Opens innerPageContainer, paddingContainer, a full-size div, the counter div, its list
        ''' and the first list item. The label literals close the items and the list, and
        ''' BuildMainPanelCloseLiteral closes the three container divs.
        ''' </summary>
        Private Function BuildInnerContainerLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "        <div id=""innerPageContainer"" class=""innerPageContainer"">" & vbCrLf &
                "     <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
                "                <div style=""width: 100%; height: 100%; float: left;"">" & vbCrLf & vbCrLf &
                "                <div class=""title"" style=""padding-left: 155px; font-size: 20px; padding-bottom: 10px; padding-top: 15px;"">Handshake Access Request</div> " & vbCrLf & vbCrLf &
                "                    <div id=""counter"" class=""counter"">" & vbCrLf &
                "                        <ul class=""countdown"">" & vbCrLf &
                "                            <li>" & vbCrLf &
                "                                ")
        End Function

        Private Function BuildCountdownInnerLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "                                ")
        End Function

        ''' <summary>
        ''' Shared builder for the four number cells. Each is a div with class countdown_num (28px
        ''' per the inline style) and a whitespace child literal, and they differ only by ID.
        ''' </summary>
        Private Function BuildCountdownDiv(id As String) As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "countdown_num")
            div.ID = id
            DirectCast(div, IParserAccessor).AddParsedSubObject(BuildCountdownInnerLiteral())
            Return div
        End Function

        ''' <summary>
        ''' Each countdown wrapper stores its div in the matching page field, so page code can reach
        ''' the day, hour, minute and second cells.
        ''' </summary>
        Private Function BuildControlcountdown_day() As HtmlGenericControl
            Dim div As HtmlGenericControl = BuildCountdownDiv("countdown_day")
            countdown_day = div
            Return div
        End Function

        Private Function BuildControlcountdown_hour() As HtmlGenericControl
            Dim div As HtmlGenericControl = BuildCountdownDiv("countdown_hour")
            countdown_hour = div
            Return div
        End Function

        Private Function BuildControlcountdown_min() As HtmlGenericControl
            Dim div As HtmlGenericControl = BuildCountdownDiv("countdown_min")
            countdown_min = div
            Return div
        End Function

        Private Function BuildControlcountdown_sec() As HtmlGenericControl
            Dim div As HtmlGenericControl = BuildCountdownDiv("countdown_sec")
            countdown_sec = div
            Return div
        End Function

        ''' <summary>
        ''' Writes the caption, closes the current list item and opens the next one. The last cell
        ''' uses BuildSecondsLabelLiteral instead, because that literal also closes the list and the
        ''' counter div.
        ''' </summary>
        Private Function BuildCountdownLabelLiteral(label As String) As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                                <div>" & vbCrLf &
                "                                    " & label & "</div>" & vbCrLf &
                "                            </li>" & vbCrLf &
                "                            <li>" & vbCrLf &
                "                                ")
        End Function

        Private Function BuildSecondsLabelLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                                <div>" & vbCrLf &
                "                                    Seconds</div>" & vbCrLf &
                "                            </li>" & vbCrLf &
                "                        </ul>" & vbCrLf &
                "                    </div>" & vbCrLf &
                "                    ")
        End Function

        ''' <summary>
        ''' Uses the same delegate pattern as RadCodeBlock1, so the query value used in the iframe
        ''' is read at render time.
        ''' </summary>
        Private Function BuildControlRadCodeBlock2() As RadCodeBlock
            Dim block As New RadCodeBlock()
            RadCodeBlock2 = block
            block.ID = "RadCodeBlock2"
            block.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderRadCodeBlock2))
            Return block
        End Function

        ''' <summary>
        ''' Renders the status iframe and passes HandshakeRequestID on to inlinestatus.aspx; for
        ''' HandshakeRequestID=42 the src ends in handshakerequestid=42. HtmlAttributeEncode escapes
        ''' quotes, ampersands and &lt; so the value stays inside the src attribute, but it does not
        ''' URL-encode the value.
        ''' </summary>
        Private Sub RenderRadCodeBlock2(writer As HtmlTextWriter, parameterContainer As Control)
            writer.Write(vbCrLf &
                "                        <iframe id=""status_frame"" name=""status_frame"" width=""100%"" height=""310px"" src=""/passwords/handshake/inlinestatus.aspx?handshakerequestid=")
            writer.Write(HttpUtility.HtmlAttributeEncode(Request.QueryString("HandshakeRequestID")))
            writer.Write(""" frameborder=""0"" scrolling=""no"" style=""background-color: White;""></iframe>" & vbCrLf &
                "                    ")
        End Sub

        Private Function BuildAfterStatusFrameLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf & "                    ")
        End Function

        ''' <summary>
        ''' Opens the outer float div and the 87px cell for Start Timer. Each following open literal
        ''' closes the previous cell and opens the next one, at 130px, 75px and 70px.
        ''' </summary>
        Private Function BuildButtonsOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                    <div style=""float: left;"">" & vbCrLf &
                "                        <div style=""width: 87px; float: left;"">" & vbCrLf &
                "                            ")
        End Function

        ''' <summary>
        ''' Starts disabled on the server; the head script enables it on the client for approver 1.
        ''' </summary>
        Private Function BuildControlStartTimerButton() As RadButton
            Dim button As New RadButton()
            StartTimerButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "StartTimerButton"
            button.Skin = "Metro"
            button.Text = "Start Timer"
            button.Enabled = False
            Return button
        End Function

        Private Function BuildPostponeOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                        </div>" & vbCrLf &
                "                        <div style=""width: 130px; float: left;"">" & vbCrLf &
                "                            ")
        End Function

        ''' <summary>
        ''' Enabled is left at its default, so Postpone starts usable; the head script disables it
        ''' together with Start Timer once the timer starts.
        ''' </summary>
        Private Function BuildControlPostponeButton() As RadButton
            Dim button As New RadButton()
            PostponeButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "PostponeButton"
            button.Skin = "Metro"
            button.Text = "Postpone Approval"
            Return button
        End Function

        Private Function BuildApproveOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width: 75px; float: left;"">" & vbCrLf &
                "                            ")
        End Function

        ''' <summary>
        ''' Starts disabled on the server; the head script enables it on the client.
        ''' </summary>
        Private Function BuildControlApproveButton() As RadButton
            Dim button As New RadButton()
            ApproveButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "ApproveButton"
            button.Skin = "Metro"
            button.Text = "Approve"
            button.Enabled = False
            Return button
        End Function

        Private Function BuildDeclineOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width: 70px; float: left;"">" & vbCrLf &
                "                            ")
        End Function

        ''' <summary>
        ''' Unlike Approve and Start Timer, this button starts enabled, which keeps the
        ''' enableApproveDeclineButtons guard false at first.
        ''' </summary>
        Private Function BuildControlDeclineButton() As RadButton
            Dim button As New RadButton()
            DeclineButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "DeclineButton"
            button.Skin = "Metro"
            button.Text = "Decline"
            button.Enabled = True
            Return button
        End Function

        Private Function BuildButtonsCloseLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                        </div>  " & vbCrLf &
                "                        " & vbCrLf &
                "                    </div>" & vbCrLf &
                "                    ")
        End Function

        ''' <summary>
        ''' All four AjaxSettings target the ID "ButtonPanel", so renaming this panel also requires
        ''' changing BuildButtonPanelAjaxSetting.
        ''' </summary>
        Private Function BuildControlButtonPanel() As RadAjaxPanel
            Dim panel As New RadAjaxPanel()
            ButtonPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "ButtonPanel"
            panel.Width = New Unit(100.0, UnitType.Percentage)
            panel.Height = New Unit(100.0, UnitType.Percentage)
            ' Uses the same 85px left padding as the .counter rule.
            DirectCast(panel, IAttributeAccessor).SetAttribute("style", "padding-left: 85px;")
            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(BuildButtonsOpenLiteral())
            parser.AddParsedSubObject(BuildControlStartTimerButton())
            parser.AddParsedSubObject(BuildPostponeOpenLiteral())
            parser.AddParsedSubObject(BuildControlPostponeButton())
            parser.AddParsedSubObject(BuildApproveOpenLiteral())
            parser.AddParsedSubObject(BuildControlApproveButton())
            parser.AddParsedSubObject(BuildDeclineOpenLiteral())
            parser.AddParsedSubObject(BuildControlDeclineButton())
            parser.AddParsedSubObject(BuildButtonsCloseLiteral())
            Return panel
        End Function

        ''' <summary>
        ''' Closes the full-size div, paddingContainer and innerPageContainer that
        ''' BuildInnerContainerLiteral opened.
        ''' </summary>
        Private Function BuildMainPanelCloseLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "                </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "                </div>" & vbCrLf &
                "        ")
        End Function

        ''' <summary>
        ''' Holds the countdown, the status iframe and the button panel. Children are added in
        ''' markup order, with literals around each server control that open and close its
        ''' surrounding tags.
        ''' </summary>
        Private Function BuildControlMainPanel() As RadAjaxPanel
            Dim panel As New RadAjaxPanel()
            MainPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "MainPanel"
            panel.Width = New Unit(100.0, UnitType.Percentage)
            panel.Height = New Unit(100.0, UnitType.Percentage)
            panel.CssClass = "mainPanel"
            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(BuildInnerContainerLiteral())
            parser.AddParsedSubObject(BuildControlcountdown_day())
            parser.AddParsedSubObject(BuildCountdownLabelLiteral("Days"))
            parser.AddParsedSubObject(BuildControlcountdown_hour())
            parser.AddParsedSubObject(BuildCountdownLabelLiteral("Hours"))
            parser.AddParsedSubObject(BuildControlcountdown_min())
            parser.AddParsedSubObject(BuildCountdownLabelLiteral("Minutes"))
            parser.AddParsedSubObject(BuildControlcountdown_sec())
            parser.AddParsedSubObject(BuildSecondsLabelLiteral())
            parser.AddParsedSubObject(BuildControlRadCodeBlock2())
            parser.AddParsedSubObject(BuildAfterStatusFrameLiteral())
            parser.AddParsedSubObject(BuildControlButtonPanel())
            parser.AddParsedSubObject(BuildMainPanelCloseLiteral())
            Return panel
        End Function

        ''' <summary>
        ''' The leading &lt;/div&gt; closes outerPageContainer, which BuildOuterContainerLiteral
        ''' opened.
        ''' </summary>
        Private Function BuildHiddenFieldsOpenLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "    </div>" & vbCrLf &
                "        <!-- Beginning Hidden Fields -->" & vbCrLf &
                "        ")
        End Function

        Private Function BuildHiddenSeparatorLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "        ")
        End Function

        ''' <summary>
        ''' Invisible TextBoxes are not rendered, so their Text is kept only in view state, which
        ''' BuildControlTree sets to always encrypt.
        ''' </summary>
        Private Function BuildHiddenTextBox(id As String) As TextBox
            Dim box As New TextBox()
            box.ApplyStyleSheetSkin(Me)
            box.ID = id
            box.Visible = False
            Return box
        End Function

        Private Function BuildHiddenFieldsCloseLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "    <!-- End Hidden Fields -->" & vbCrLf &
                "    ")
        End Function

        ''' <summary>
        ''' Builds the form and its children. Each hidden box is stored in its page field before it
        ''' is added, with a whitespace literal between neighbouring boxes.
        ''' </summary>
        Private Function BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(BuildFormOpenLiteral())
            parser.AddParsedSubObject(BuildControlTimerExpiredButton())
            parser.AddParsedSubObject(BuildTimerExpiredCommentLiteral())
            parser.AddParsedSubObject(BuildControlRadScriptManager1())
            parser.AddParsedSubObject(BuildAjaxCommentLiteral())
            parser.AddParsedSubObject(BuildControlRadAjaxManager1())
            parser.AddParsedSubObject(BuildOuterContainerLiteral())
            parser.AddParsedSubObject(BuildControlMainPanel())
            parser.AddParsedSubObject(BuildHiddenFieldsOpenLiteral())

            Hidden_PasswordListID = BuildHiddenTextBox("Hidden_PasswordListID")
            parser.AddParsedSubObject(Hidden_PasswordListID)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_PasswordList = BuildHiddenTextBox("Hidden_PasswordList")
            parser.AddParsedSubObject(Hidden_PasswordList)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_PasswordID = BuildHiddenTextBox("Hidden_PasswordID")
            parser.AddParsedSubObject(Hidden_PasswordID)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_Title = BuildHiddenTextBox("Hidden_Title")
            parser.AddParsedSubObject(Hidden_Title)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_UserID = BuildHiddenTextBox("Hidden_UserID")
            parser.AddParsedSubObject(Hidden_UserID)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_UserName = BuildHiddenTextBox("Hidden_UserName")
            parser.AddParsedSubObject(Hidden_UserName)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_SecurityGroupID = BuildHiddenTextBox("Hidden_SecurityGroupID")
            parser.AddParsedSubObject(Hidden_SecurityGroupID)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_SecurityGroupName = BuildHiddenTextBox("Hidden_SecurityGroupName")
            parser.AddParsedSubObject(Hidden_SecurityGroupName)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_Permission = BuildHiddenTextBox("Hidden_Permission")
            parser.AddParsedSubObject(Hidden_Permission)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_AccessExpiresAt = BuildHiddenTextBox("Hidden_AccessExpiresAt")
            parser.AddParsedSubObject(Hidden_AccessExpiresAt)
            parser.AddParsedSubObject(BuildHiddenSeparatorLiteral())
            Hidden_AccessExpiresOnPasswordChange = BuildHiddenTextBox("Hidden_AccessExpiresOnPasswordChange")
            parser.AddParsedSubObject(Hidden_AccessExpiresOnPasswordChange)

            parser.AddParsedSubObject(BuildHiddenFieldsCloseLiteral())
            Return form
        End Function

        Private Function BuildHtmlCloseLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Sets view-state encryption and culture before any child is built, then adds the doctype,
        ''' html, head, body, form and closing tags in markup order.
        ''' </summary>
        Private Sub BuildControlTree(ctrl As passwords_handshake_default_aspx)
            ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(BuildDoctypeLiteral())
            parser.AddParsedSubObject(BuildHtmlOpenLiteral())
            parser.AddParsedSubObject(BuildControlHead1())
            parser.AddParsedSubObject(BuildBodyOpenLiteral())
            parser.AddParsedSubObject(BuildControlform1())
            parser.AddParsedSubObject(BuildHtmlCloseLiteral())
        End Sub

        ''' <summary>
        ''' Order matters here. The base initializes first, the string resource pointer is set
        ''' before BuildControlTree creates the render delegates that read it, the file dependencies
        ''' are attached, and ValidateInput is called last.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(_stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(_fileDependencies)
            ' Marks the form, query string and cookie collections so they are validated when they
            ' are next read, including the query reads made during render.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a constant that the page framework uses as this type's hash when it checks view
        ''' state.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -937057523
        End Function

        ''' <summary>
        ''' Forwards to the base Page, which runs the page life cycle for this request.
        ''' </summary>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
