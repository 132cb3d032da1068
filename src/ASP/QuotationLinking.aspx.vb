Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for ~/PharmacyStore/QuotationLinking.aspx. It builds the whole control tree in
    ''' code and assigns each named control to the field of that name in
    ''' PharmacyStore_QuotationLinking. Text between controls comes from one string resource, read
    ''' by offset and length.
    ''' </summary>
    Public Class pharmacystore_quotationlinking_aspx
        Inherits Global.PharmacyStore_QuotationLinking

        ''' <summary>
        ''' These fields are shared by every instance in the application domain and filled by the
        ''' first instance.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource for the whole application domain. FrameworkInitialize
        ''' passes it to SetStringResourcePointer with offset 0 on every instance. Every offset
        ''' given to CreateResourceBasedLiteralControl and WriteUTF8ResourceString therefore counts
        ''' from the start of this one object, so all slice positions in the page depend on the same
        ''' resource.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the dependency list that the constructor builds once from the markup path and the
        ''' code path. Each instance passes this same object to AddWrappedFileDependencies in
        ''' FrameworkInitialize, so the list is not rebuilt per request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' DebuggerNonUserCode marks the method as non-user code, so with Just My Code turned on
        ''' the debugger steps over it. The DataBinding handlers and __RenderHead1 do not carry the
        ''' attribute, so they can still be stepped into while a row binds or the head renders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' AppRelativeVirtualPath is an instance property, so it is set on every instance,
            ' including the many that skip the shared block below once __initialized is True.
            Me.AppRelativeVirtualPath = "~/PharmacyStore/QuotationLinking.aspx"
            ' There is no lock, so two first requests can both run this block. Each run reads the
            ' same resource and stores the same dependency list.
            If Not __initialized Then
                ' ReadStringResource returns the resource tied to this page type. The result goes
                ' into a shared field, so later instances never read it again and only point at
                ' the stored object in FrameworkInitialize.
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 1 gives two slots, one for the page markup and one for the
                ' code file, so a change to either file is noticed.
                Dim dependencies(1) As String
                dependencies(0) = "~/PharmacyStore/QuotationLinking.aspx"
                dependencies(1) = "~/PharmacyStore/QuotationLinking.aspx.vb"
                ' The two paths are wrapped once here into the object that
                ' AddWrappedFileDependencies accepts. Each request reuses the wrapped object and
                ' does not wrap the array again.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is assigned only after both shared fields have been stored by this
                ' thread. Once this thread has seen True, the resource and the dependency list are
                ' already filled.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means handlers are not bound by method name, so a method called
        ''' Page_Load does not run by name alone. Each handler in PharmacyStore_QuotationLinking
        ''' needs a Handles clause or an AddHandler call.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the title element for the head. Its one child is a fixed literal, so the title
        ''' text lives in the control tree and is not read from any property. __RenderHead1 writes
        ''' this control first, at index 0 of the head's children.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlTitle
            Dim result As HtmlTitle
            Dim title As HtmlTitle = New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' On an HtmlTitle, AddParsedSubObject takes the literal as the element's text content,
            ' so the literal renders between the title tags.
            parser.AddParsedSubObject(New LiteralControl("Quotation Linking"))
            result = title
            Return result
        End Function

        ''' <summary>
        ''' Builds the first of six stylesheet links. Each link builder creates a new HtmlLink, sets
        ''' Href and the rel and type attributes, and returns it. __BuildControlHead1 adds the links
        ''' in builder order, and that order fixes the index each one has in the head's Controls
        ''' collection.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            Dim result As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            ' A path starting with ../ climbs out of the PharmacyStore folder, so the browser
            ' loads this file from a css folder beside that folder, not from one inside it.
            link.Href = "../css/EMRStyle.css"
            ' HtmlLink exposes only Href as a property, so rel and type are set through the
            ' attribute accessor.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            result = link
            Return result
        End Function

        ''' <summary>
        ''' Second stylesheet link, at index 2. It is the last child written before the first
        ''' resource slice in __RenderHead1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim result As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            result = link
            Return result
        End Function

        ''' <summary>
        ''' Third stylesheet link, at index 3. It is written right after the first resource slice.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim result As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            result = link
            Return result
        End Function

        ''' <summary>
        ''' Fourth stylesheet link, at index 4. It sets only rel and no type attribute, so unlike
        ''' the other five its tag renders without type.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim result As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            link.Href = "../jqueryui/css/listbox.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            result = link
            Return result
        End Function

        ''' <summary>
        ''' Fifth stylesheet link, at index 5. It is written right after the second resource slice.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim result As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            link.Href = "../CSS/jquery-DT-pagination.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            result = link
            Return result
        End Function

        ''' <summary>
        ''' Sixth and last stylesheet link, at index 6. The long resource slice that carries the
        ''' head script follows it directly in __RenderHead1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim result As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            ' This path is relative to the page folder, unlike the stylesheets above that start
            ' with ../, so it is read from PharmacyStore/css.
            link.Href = "css/CommonStyles.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            result = link
            Return result
        End Function

        ''' <summary>
        ''' Builds the head, assigns it to the Head1 field, then adds the title and the six links as
        ''' children. Each child is added right after it is built, so the order of the calls here is
        ''' exactly the order of indexes that __RenderHead1 reads. Building a new head child means
        ''' changing this method and __RenderHead1 together.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim result As HtmlHead
            ' The string argument is the tag name that HtmlHead renders, so the element comes out
            ' as head.
            Dim head As HtmlHead = New HtmlHead("head")
            ' The field is assigned before the ID and the children are set, so code-behind that
            ' reaches Head1 sees the same object that ends up in the tree.
            Head1 = head
            head.ID = "Head1"
            Dim title As HtmlTitle = __BuildControl__control2()
            Dim link1, link2, link3, link4, link5, link6 As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link1 = __BuildControl__control3()
            parser.AddParsedSubObject(link1)
            link2 = __BuildControl__control4()
            parser.AddParsedSubObject(link2)
            link3 = __BuildControl__control5()
            parser.AddParsedSubObject(link3)
            link4 = __BuildControl__control6()
            parser.AddParsedSubObject(link4)
            link5 = __BuildControl__control7()
            parser.AddParsedSubObject(link5)
            link6 = __BuildControl__control8()
            parser.AddParsedSubObject(link6)
            ' The head is rendered by __RenderHead1, which writes the child controls one by one
            ' with resource text between them. Without this delegate the children would render
            ' back to back and the text between them (shown by the 349 and 277 character slices)
            ' would never be written.
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            result = head
            Return result
        End Function

        ''' <summary>
        ''' Render delegate for the head. HtmlHead still writes its own opening and closing tags.
        ''' This method replaces the default child-by-child rendering between them and writes the
        ''' seven children, three resource slices and two client ids in one fixed order. __w is the
        ''' writer the head renders to, and parameterContainer is the head itself, so Controls here
        ''' is the head's child list.
        ''' </summary>
        Private Sub __RenderHead1(__w As HtmlTextWriter, parameterContainer As Control)
            ' Children are rendered by index, in the order __BuildControlHead1 added them. Index 0
            ' is the title and 1 to 6 are the six stylesheet links. Adding, removing or reordering
            ' a head child shifts these indexes and puts the resource slices between them in the
            ' wrong place.
            parameterContainer.Controls(0).RenderControl(__w)
            ' Indexes 1 and 2 are the first two stylesheet links. They follow the title with
            ' nothing between them except what each control writes itself.
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            ' The last argument marks the slice as ASCII-only text. This slice sits between the
            ' second and third stylesheet links.
            Me.WriteUTF8ResourceString(__w, 0, 349, True)
            ' The third and fourth links follow the first slice. The second slice then separates
            ' them from the fifth and sixth.
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            ' Second slice: it starts at 349, where the first slice ended, and runs 277 characters
            ' to 626.
            Me.WriteUTF8ResourceString(__w, 349, 277, True)
            parameterContainer.Controls(5).RenderControl(__w)
            parameterContainer.Controls(6).RenderControl(__w)
            ' The string resource is read as one running chain of offset plus length, in the same
            ' order the page renders. Here 0+349=349, 349+277=626 and 626+37894=38520, so the
            ' slice after Button2's id starts at 38520. Every later slice also starts where the
            ' one before it ended. If any slice changes length, the start of every later slice
            ' changes with it.
            Me.WriteUTF8ResourceString(__w, 626, 37894, True)
            ' Button1's client id is written into the script at render time, so the selector
            ' always matches the id the framework actually assigns. If Button1 is renamed or moved
            ' into a naming container, the script still finds it, which a hard-coded id in the
            ' script text would not.
            __w.Write(Button1.ClientID)
            ' This fixed script text ends the statement that fires a click on Button1, then opens
            ' saveclk, which fires a click on Button2 using the id written next. Both buttons are
            ' server buttons inside UpdatePanel1, so these script clicks start partial postbacks,
            ' not full page loads.
            __w.Write("').trigger(""click"");" & vbCrLf & "        }" & vbCrLf & vbCrLf & "        function saveclk() {" & vbCrLf & "            $('#")
            ' Button2's client id is inserted the same way as Button1's. The fixed text just
            ' before it ends inside a script selector, so the resource slice that follows has to
            ' carry on that script from the point where the id stops.
            __w.Write(Button2.ClientID)
            ' 38520+9254=47774, which is exactly where the DivButton content picks up the same
            ' resource text.
            Me.WriteUTF8ResourceString(__w, 38520, 9254, True)
        End Sub

        ''' <summary>
        ''' Builds the ScriptManager that partial postbacks need. form1 adds it before
        ''' divLoadMessage and UpdatePanel1, and both of those depend on a ScriptManager being
        ''' present on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim result As ScriptManager
            Dim manager As ScriptManager = New ScriptManager()
            ' Assigned to the page field, so code-behind can reach the manager as ScriptManager1
            ' during the request.
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            ' Partial postback timeout in seconds. 1000 seconds is about 16.7 minutes before the
            ' browser gives up waiting for a search or save. The timeout does not stop the server
            ' request.
            manager.AsyncPostBackTimeout = 1000
            result = manager
            Return result
        End Function

        ''' <summary>
        ''' Template body for divLoadMessage. The UpdateProgress calls it with the container it
        ''' creates for its template, and this method adds one static literal to that container. The
        ''' progress content therefore has no server controls to find or bind.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The message box is positioned with absolute percentages, so it overlays the page
            ' rather than pushing content down.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"" style=""margin-top: 7%; position: absolute; width: 88.2%;" & vbCrLf & "                        margin-left: 6%;"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' Builds the UpdateProgress that shows the waiting message. The field divLoadMessage gives
        ''' code-behind the progress control itself. Its visible content is not built here but in
        ''' the template method, so changing the message means editing __BuildControl__control9.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim result As UpdateProgress
            ' No AssociatedUpdatePanelID is set, so this message shows during any partial postback
            ' on the page, after the control's default delay.
            Dim progress As UpdateProgress = New UpdateProgress()
            divLoadMessage = progress
            ' The template is instantiated when the progress control builds its content, not when
            ' this builder runs.
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            progress.ID = "divLoadMessage"
            result = progress
            Return result
        End Function

        ''' <summary>
        ''' Builds the start-date box of the search area. It is not inside a repeater, so the page
        ''' field txtFromDate points at the single instance, and its posted text can be read through
        ''' Value on a postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtFromDate() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            txtFromDate = input
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            ' NewCal receives the literal id 'txtFromDate'. That works only while the rendered id
            ' equals the ID, which holds here because UpdatePanel1 is not a naming container.
            ' Renaming the input or moving it into a repeater or user control stops the calendar
            ' from finding it.
            CType(input, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtFromDate','ddmmyyyy')")
            ' The inline style is a single attribute value. The line break and spaces inside it
            ' are written as they are, and CSS treats them as plain whitespace.
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 45%;" & vbCrLf & "                                            float: left;")
            input.ID = "txtFromDate"
            result = input
            Return result
        End Function

        ''' <summary>
        ''' Builds the end-date box. It mirrors txtFromDate except for its width of 50% and the id
        ''' passed to NewCal. Both boxes use the ddmmyyyy pattern in NewCal, so the two dates share
        ''' one day-first format.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtToDate() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            txtToDate = input
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 50%; float: left;")
            ' Same id rule as txtFromDate: the 'txtToDate' passed to NewCal must equal the
            ' rendered id.
            CType(input, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtToDate','ddmmyyyy')")
            input.ID = "txtToDate"
            result = input
            Return result
        End Function

        ''' <summary>
        ''' Builds the search button. With type button, the browser's own submit behaviour does not
        ''' send form1 when it is clicked. The accesskey set below lets Alt with R activate it in
        ''' browsers that map accesskey to Alt.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnSearch = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnSearch"
            ' accesskey "r" is the key that the label's [Alt+R] refers to.
            CType(button, IAttributeAccessor).SetAttribute("accesskey", "r")
            button.Value = "Search [Alt+R]"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the visible Remove Row button. Unlike btnSearch it does not set TemplateControl,
        ''' so that property falls back to what the control gets from its place in the tree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDel() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnDel = button
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnDel"
            button.Value = "Remove Row"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the hidden twin of btnDel. It is still written into the markup, because display:
        ''' none only hides it, so script can find it by its id and click it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnDelete() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            BtnDelete = button
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "BtnDelete"
            ' A hidden companion of btnDel with the same label. Both are type=button, so neither
            ' submits the form on its own.
            CType(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            button.Value = "Remove Row"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the button labelled Clear Linked Quotation. It is the third button in DivButton
        ''' and sits alone in a second table cell, after the two Remove Row buttons.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnClear() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            BtnClear = button
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "BtnClear"
            button.Value = "Clear Linked Quotation"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the DivButton container. Its content is a resource slice, then btnDel and
        ''' BtnDelete in one cell, then BtnClear in a second cell, then literals that close the
        ''' table. The div's own end tag is written by HtmlGenericControl, after the last literal.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivButton() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            DivButton = div
            div.TemplateControl = Me
            div.ID = "DivButton"
            ' Floating right with a small top margin places the block of buttons at the right
            ' edge. It comes before the quotation table in document order.
            CType(div, IAttributeAccessor).SetAttribute("style", "float: right; margin-top: 5px;")
            Dim delButton, deleteButton, clearButton As HtmlInputButton
            Dim parser As IParserAccessor = div
            ' 47774+367=48141, which is where the rptQutationLinking header slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(47774, 367, True))
            delButton = __BuildControlbtnDel()
            parser.AddParsedSubObject(delButton)
            ' This literal is only whitespace, so the two Remove Row buttons share one cell and
            ' follow each other directly in the markup.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            deleteButton = __BuildControlBtnDelete()
            parser.AddParsedSubObject(deleteButton)
            ' This text closes one table cell and opens the next, so DivButton's content completes
            ' a table whose opening tags are in the resource slice added first. Change the slice
            ' and these literals together, or the table breaks.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            clearButton = __BuildControlBtnClear()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            </table>" & vbCrLf & "                        "))
            result = div
            Return result
        End Function

        ''' <summary>
        ''' Header template of rptQutationLinking. The whole header is a single resource slice with
        ''' no server controls, so FindControl finds nothing in the header item.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(48141, 2156, True))
        End Sub

        ''' <summary>
        ''' Builds a row's hidSlno. Row controls are not assigned to page fields, because each
        ''' RepeaterItem has its own copy. Code reaches them through the item, for example with
        ''' FindControl("hidSlno") on a RepeaterItem.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSlno"
            ' The value is set only in the DataBinding handler, so it is filled only when the
            ' repeater is bound. On later postbacks the field holds whatever the browser posted.
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control13
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' DataBinding handler for hidSlno. It runs once per row when the repeater binds, after the
        ''' row's controls exist. DataItem is typed Object, so DataItem("slno") is a late-bound call
        ''' to the item's default indexer, such as the column indexer of a DataRowView. An item type
        ''' with no string indexer fails at run time.
        ''' </summary>
        Public Sub __DataBinding__control13(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            ' BindingContainer is the RepeaterItem that holds this row. If the control were moved
            ' so that its binding container is some other kind of control, CType would throw
            ' InvalidCastException while the row binds.
            container = CType(target.BindingContainer, RepeaterItem)
            ' Convert.ToString turns DBNull into an empty string, so a null slno renders as an
            ' empty value rather than failing. DataItem is read by column name, and a missing
            ' column throws when the row binds.
            target.Value = Convert.ToString(container.DataItem("slno"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            ' hiRemoved has no binding, so every row starts with an empty value after each bind.
            hidden.ID = "hiRemoved"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds the literal that shows the indent number in the first cell. A
        ''' DataBoundLiteralControl writes its static and bound strings in turn, starting and ending
        ''' with a static string: static 0, bound 0, static 1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            ' One bound string between two static strings. The indent number is written as it
            ' comes, between line breaks.
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control15
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control15(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' IN_NO is also bound into hidIndentNo further down the row, so the shown number and
            ' the hidden value come from one column.
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("IN_NO"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidIndentNo, the hidden copy of IN_NO that is written right after the visible
        ''' indent number.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidIndentNo"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control16
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Like every row handler here, it passes the value through Convert.ToString with the
        ''' current culture. A numeric IN_NO is therefore written in that culture's format: a value
        ''' of 2.5 renders as 2,5 under a culture whose decimal separator is a comma.
        ''' </summary>
        Public Sub __DataBinding__control16(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("IN_NO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidInSlno. Its handler fills it from INC_SLNO each time the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidInSlno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control17
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control17(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("INC_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidItnSlno. Its handler copies ITN_SLNO as text in the current culture.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidItnSlno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control18
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control18(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITN_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnminvl. The hidden fields from here to hdnphastock all follow one pattern: a
        ''' builder sets ID and type and attaches a handler, and the handler copies one column as
        ''' text when the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hdnminvl"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control19
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control19(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITN_REMINLVL"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnmedval, which is filled from ITN_REMEDLVL when the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hdnmedval"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control20
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control20(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITN_REMEDLVL"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnmaxval, which is filled from ITN_REMAXLVL when the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hdnmaxval"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control21
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control21(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITN_REMAXLVL"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnreorderqty, which is filled from ITN_REORDERQTY when the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hdnreorderqty"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control22
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control22(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITN_REORDERQTY"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnqoh, which is filled from ITN_QOH when the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hdnqoh"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control23
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control23(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITN_QOH"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnphastock, which is filled from PHA_STOCK. It is the last of the plain copied
        ''' fields before hidIndentDate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hdnphastock"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control24
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control24(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("PHA_STOCK"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidIndentDate. Unlike its neighbours, its handler formats the value as a date
        ''' instead of copying it as it comes, so the posted text is always day, month, four-digit
        ''' year with slashes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidIndentDate"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control25
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control25(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' CDate throws on a DBNull ind_date, so every row needs a date. The invariant culture
            ' keeps "/" as written. With the current culture instead, a culture with a different
            ' date separator would replace each "/".
            target.Value = Convert.ToString(CDate(container.DataItem("ind_date")).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the literal that closes the first cell and writes the item-name cell. The full
        ''' description goes into the title attribute, and the shortened text goes inside the div
        ''' with the overflowEllipsis class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            ' Output order: static 0, full description, static 1, TrimData text, static 2.
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=""clsItemName "" style="""" title='")
            literal.SetStaticString(1, "'>" & vbCrLf & "                                            <div class=""overflowEllipsis"" style=""margin-left: 0.4em"">" & vbCrLf & "                                                ")
            literal.SetStaticString(2, "</div>" & vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control26
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control26(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' Bound string 0 is written between static strings 0 and 1, that is, inside the single
            ' quotes of the cell's title attribute.
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("ITC_DESC"), CultureInfo.CurrentCulture))
            ' The title attribute gets the full description, and the cell text is TrimData applied
            ' to it with 40. CStr throws on a DBNull ITC_DESC. The title line above does not,
            ' because Convert.ToString returns an empty string for DBNull.
            target.SetDataBoundString(1, Convert.ToString(Me.TrimData(CStr(container.DataItem("ITC_DESC")), 40), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidItemCode. IT_CODE is also the CommandArgument of the row's supplier button and
        ''' the data-itemcode value on the delete image, so all three carry the same code for a row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidItemCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control27
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control27(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("IT_CODE"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidItemName. It holds the full ITC_DESC without shortening, the same text as the
        ''' cell's title attribute rather than the trimmed text shown in the cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidItemName"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control28
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control28(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ITC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds txtBalenceQty, a read-only box in the third cell of the row that shows the
        ''' formatted ordered quantity.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            ' Selecting the content on focus means typing replaces the whole value rather than
            ' adding to it.
            CType(input, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            CType(input, IAttributeAccessor).SetAttribute("style", "background-color: rgba(255, 251, 205, 0.28);" & vbCrLf & "                                                width: 60%; text-align: right")
            ' An empty readonly attribute still makes the box read-only in the browser. A
            ' read-only input is still sent with the form.
            CType(input, IAttributeAccessor).SetAttribute("readonly", "")
            input.ID = "txtBalenceQty"
            AddHandler input.DataBinding, AddressOf __DataBinding__control29
            result = input
            Return result
        End Function

        ''' <summary>
        ''' The raw inn_ordqty value, which may be DBNull, is handed to FormatQty as an Object.
        ''' Whatever FormatQty returns is then passed through Convert.ToString with the current
        ''' culture.
        ''' </summary>
        Public Sub __DataBinding__control29(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            ' inn_ordqty goes through FormatQty in four places in each row: this read-only box,
            ' the editable txtQty, the hidden hdnQty, and data-qty on the delete image. If the
            ' column or the format changes, change all four together.
            target.Value = Convert.ToString(Me.FormatQty(container.DataItem("inn_ordqty")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds txtQty, the editable quantity box in the fourth cell. It carries the Mandatory
        ''' class, and after binding it starts with the same formatted quantity as txtBalenceQty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            ' numOnly runs only on key presses. Text that arrives by paste or drop does not pass
            ' through it.
            CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 55%;" & vbCrLf & "                                                text-align: right;")
            input.ID = "txtQty"
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            AddHandler input.DataBinding, AddressOf __DataBinding__control30
            result = input
            Return result
        End Function

        ''' <summary>
        ''' After binding, txtQty and hdnQty hold identical text. On a later postback the two values
        ''' the browser sends can differ once the user has edited txtQty.
        ''' </summary>
        Public Sub __DataBinding__control30(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Me.FormatQty(container.DataItem("inn_ordqty")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnQty, placed in the same cell right after txtQty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnQty"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control31
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control31(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' hdnQty keeps the bound quantity separate from txtQty, which the user can edit.
            target.Value = Convert.ToString(Me.FormatQty(container.DataItem("inn_ordqty")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds txtQtationNo in the clsQtnNum cell. It is a read-only box showing QU_NO, and its
        ''' hidden partner hidQuotSlno follows it in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            CType(input, IAttributeAccessor).SetAttribute("readonly", "")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 80%;" & vbCrLf & "                                                background-color: rgba(255, 251, 205, 0.28);")
            input.ID = "txtQtationNo"
            AddHandler input.DataBinding, AddressOf __DataBinding__control32
            result = input
            Return result
        End Function

        Public Sub __DataBinding__control32(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("QU_NO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidQuotSlno, which is filled from quc_slno when the row binds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidQuotSlno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control33
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control33(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("quc_slno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds txtSupname in the 20% supplier cell. Unlike the quotation number it is not
        ''' read-only, and it carries the divDicEnable and suptxt classes, which no other row input
        ''' uses.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            CType(input, IAttributeAccessor).SetAttribute("style", "background-color: #ffffff; width: 86%;")
            input.ID = "txtSupname"
            CType(input, IAttributeAccessor).SetAttribute("class", "divDicEnable suptxt")
            AddHandler input.DataBinding, AddressOf __DataBinding__control34
            result = input
            Return result
        End Function

        Public Sub __DataBinding__control34(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            ' SUC_NAME and SU_CODE are bound separately into txtSupname and hidSuCode. Nothing in
            ' this class updates one when the other changes.
            target.Value = Convert.ToString(container.DataItem("SUC_NAME"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidSuCode in the supplier cell, right after the supplier name box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidSuCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control35
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control35(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("SU_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidQuotQty"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            ' hidQuotQty and the hidden fields after it, up to hidfreetax, are not bound. Each
            ' time the repeater is bound they are recreated with an empty value, so anything
            ' placed in them earlier is gone.
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds hidQuotFreeQty, the second of the eight unbound hidden fields in the supplier
        ''' cell that run from hidQuotQty to hidfreetax.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidQuotFreeQty"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.ID = "hidQuotTax"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidstrip"
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidpack"
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidmrpper"
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidpurper"
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidfreetax"
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds the per-row supplier image button, the last control in the supplier cell. Every
        ''' row uses the ID ImageButton1. This is allowed because each RepeaterItem is a naming
        ''' container, so the rendered ids differ by their row prefix.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control44() As ImageButton
            Dim result As ImageButton
            Dim button As ImageButton = New ImageButton()
            button.TemplateControl = Me
            ' ApplyStyleSheetSkin applies any StyleSheetTheme skin first. Properties set after
            ' this line override the skin's values.
            button.ApplyStyleSheetSkin(Me)
            button.ID = "ImageButton1"
            ' A relative ImageUrl resolves against the page folder, so this image is looked up
            ' under PharmacyStore/Img. btnCloseItemList instead goes up one level with ../Img.
            button.ImageUrl = "Img/supplier.png"
            CType(button, IAttributeAccessor).SetAttribute("Style", "width: 18px;" & vbCrLf & "                                                float: right; margin-right: 2%; margin-top: 1px; margin-bottom: 0px; height: 17px;" & vbCrLf & "                                                padding: 0px;")
            ' A click raises the repeater's ItemCommand with CommandName "AddSupplier" and the
            ' row's IT_CODE as CommandArgument. Because the button sits inside UpdatePanel1, the
            ' click is a partial postback.
            button.CommandName = "AddSupplier"
            button.CssClass = "NewButton supbtn"
            button.ToolTip = "Select Supplier [F2]"
            AddHandler button.DataBinding, AddressOf __DataBinding__control44
            result = button
            Return result
        End Function

        ''' <summary>
        ''' The handler fills only CommandArgument. CommandName is fixed in the builder, so every
        ''' row raises the same command and the rows differ only in the item code it carries.
        ''' </summary>
        Public Sub __DataBinding__control44(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As ImageButton = CType(sender, ImageButton)
            container = CType(target.BindingContainer, RepeaterItem)
            ' CommandArgument is set when the row binds and kept in view state, so it is still
            ' available when ItemCommand fires on the postback.
            target.CommandArgument = Convert.ToString(container.DataItem("IT_CODE"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds txtRate in the seventh cell. Like txtQty it is right-aligned, selects its text on
        ''' focus and passes key presses through numOnly.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As HtmlInputText
            Dim result As HtmlInputText
            Dim input As HtmlInputText = New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("onfocus", "this.select()")
            input.ID = "txtRate"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 60%;" & vbCrLf & "                                                text-align: right;")
            CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            AddHandler input.DataBinding, AddressOf __DataBinding__control45
            result = input
            Return result
        End Function

        Public Sub __DataBinding__control45(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            ' INN_RATE is the only row value passed through formatRate. Every quantity field in
            ' the row uses FormatQty instead.
            target.Value = Convert.ToString(Me.formatRate(container.DataItem("INN_RATE")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds chkSelect in the eighth cell. It has no binding, so every bound row starts
        ''' unchecked. A checkbox is posted only when it is checked, so an unchecked row sends no
        ''' value for it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control46() As HtmlInputCheckBox
            Dim result As HtmlInputCheckBox
            Dim check As HtmlInputCheckBox = New HtmlInputCheckBox()
            check.TemplateControl = Me
            CType(check, IAttributeAccessor).SetAttribute("type", "checkbox")
            check.ID = "chkSelect"
            CType(check, IAttributeAccessor).SetAttribute("class", "SelectCheck")
            result = check
            Return result
        End Function

        ''' <summary>
        ''' Builds the literal that closes the checkbox cell, writes the delete cell with its image,
        ''' and closes the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            ' Static and bound strings alternate: static 0, INC_SLNO, static 1, IT_CODE, static 2,
            ' formatted quantity, static 3.
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            ' The image is plain markup, not a server control, so its id gets no per-row prefix
            ' and every row writes the same id. The imgdelete class and the data- attributes are
            ' what tell the rows apart.
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td>" & vbCrLf & "                                            <img id=""imgDelete"" src=""../img/clear.png"" class=""imgdelete NewButton"" style=""padding: 2px;""" & vbCrLf & "                                                alt="""" title=""Delete row"" data-slno='")
            literal.SetStaticString(1, "' data-itemcode='")
            literal.SetStaticString(2, "'" & vbCrLf & "                                                data-qty='")
            literal.SetStaticString(3, "' />" & vbCrLf & "                                        </td>" & vbCrLf & "                                        " & vbCrLf & "                                        " & vbCrLf & "                                    </tr>" & vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control47
            result = literal
            Return result
        End Function

        ''' <summary>
        ''' The three bound strings go into the single-quoted data-slno, data-itemcode and data-qty
        ''' attributes, in that order.
        ''' </summary>
        Public Sub __DataBind__control47(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' INC_SLNO here is the same column bound into hidInSlno, so the delete image and the
            ' hidden field name the same indent line.
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("INC_SLNO"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(container.DataItem("IT_CODE"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, Convert.ToString(Me.FormatQty(container.DataItem("inn_ordqty")), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Item template of rptQutationLinking, run once for each data row. It adds the row's
        ''' controls and literals in render order and creates new controls on every call, so no
        ''' control is shared between rows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Each row opens its tr here and closes it in the last static string of the
            ' delete-image literal. Every control added between them belongs to that row.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <tr class=""ClsItem"">" & vbCrLf & "                                        " & vbCrLf & "                                        <td style=""width: 5%;"">" & vbCrLf & "                                            "))
            ' Controls are found by ID regardless of order, but the order in which they are added
            ' here is the order in which they render inside the first cell.
            Dim hidSlno As HtmlInputHidden = __BuildControl__control13()
            parser.AddParsedSubObject(hidSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hiRemoved As HtmlInputHidden = __BuildControl__control14()
            parser.AddParsedSubObject(hiRemoved)
            ' No whitespace literal comes before this literal, because its own first static string
            ' supplies the line break and the indent.
            Dim indentNoLiteral As DataBoundLiteralControl = __BuildControl__control15()
            parser.AddParsedSubObject(indentNoLiteral)
            Dim hidIndentNo As HtmlInputHidden = __BuildControl__control16()
            parser.AddParsedSubObject(hidIndentNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidInSlno As HtmlInputHidden = __BuildControl__control17()
            parser.AddParsedSubObject(hidInSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidItnSlno As HtmlInputHidden = __BuildControl__control18()
            parser.AddParsedSubObject(hidItnSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnminvl As HtmlInputHidden = __BuildControl__control19()
            parser.AddParsedSubObject(hdnminvl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnmedval As HtmlInputHidden = __BuildControl__control20()
            parser.AddParsedSubObject(hdnmedval)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnmaxval As HtmlInputHidden = __BuildControl__control21()
            parser.AddParsedSubObject(hdnmaxval)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnreorderqty As HtmlInputHidden = __BuildControl__control22()
            parser.AddParsedSubObject(hdnreorderqty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnqoh As HtmlInputHidden = __BuildControl__control23()
            parser.AddParsedSubObject(hdnqoh)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnphastock As HtmlInputHidden = __BuildControl__control24()
            parser.AddParsedSubObject(hdnphastock)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidIndentDate As HtmlInputHidden = __BuildControl__control25()
            parser.AddParsedSubObject(hidIndentDate)
            ' This literal's first static string closes the first cell. Everything added before it
            ' therefore sits in the first cell, and hidItemCode and hidItemName, added after it,
            ' sit in the item-name cell.
            Dim itemNameLiteral As DataBoundLiteralControl = __BuildControl__control26()
            parser.AddParsedSubObject(itemNameLiteral)
            Dim hidItemCode As HtmlInputHidden = __BuildControl__control27()
            parser.AddParsedSubObject(hidItemCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidItemName As HtmlInputHidden = __BuildControl__control28()
            parser.AddParsedSubObject(hidItemName)
            ' Each literal of this kind closes the current cell and opens the next one with its
            ' width. The row has nine cells in all, two of them opened inside data-bound literals:
            ' the item-name cell and the delete cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                            "))
            Dim txtBalenceQty As HtmlInputText = __BuildControl__control29()
            parser.AddParsedSubObject(txtBalenceQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 10%; text-align: center;"">" & vbCrLf & "                                            "))
            ' The quantity box and its hidden copy share the fourth cell. The balance box stays
            ' alone in the third.
            Dim txtQty As HtmlInputText = __BuildControl__control30()
            parser.AddParsedSubObject(txtQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hdnQty As HtmlInputHidden = __BuildControl__control31()
            parser.AddParsedSubObject(hdnQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=""clsQtnNum"" style=""width: 10%;"">" & vbCrLf & "                                            "))
            Dim txtQtationNo As HtmlInputText = __BuildControl__control32()
            parser.AddParsedSubObject(txtQtationNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidQuotSlno As HtmlInputHidden = __BuildControl__control33()
            parser.AddParsedSubObject(hidQuotSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 20%;"">" & vbCrLf & "                                            "))
            ' The supplier cell holds the most controls in the row: the name box, its code, eight
            ' unbound hidden fields and the image button.
            Dim txtSupname As HtmlInputText = __BuildControl__control34()
            parser.AddParsedSubObject(txtSupname)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidSuCode As HtmlInputHidden = __BuildControl__control35()
            parser.AddParsedSubObject(hidSuCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            ' The eight unbound hidden fields from here to hidfreetax sit between hidSuCode and
            ' the supplier button. Each bind recreates them empty.
            Dim hidQuotQty As HtmlInputHidden = __BuildControl__control36()
            parser.AddParsedSubObject(hidQuotQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidQuotFreeQty As HtmlInputHidden = __BuildControl__control37()
            parser.AddParsedSubObject(hidQuotFreeQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidQuotTax As HtmlInputHidden = __BuildControl__control38()
            parser.AddParsedSubObject(hidQuotTax)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidstrip As HtmlInputHidden = __BuildControl__control39()
            parser.AddParsedSubObject(hidstrip)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidpack As HtmlInputHidden = __BuildControl__control40()
            parser.AddParsedSubObject(hidpack)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidmrpper As HtmlInputHidden = __BuildControl__control41()
            parser.AddParsedSubObject(hidmrpper)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidpurper As HtmlInputHidden = __BuildControl__control42()
            parser.AddParsedSubObject(hidpurper)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidfreetax As HtmlInputHidden = __BuildControl__control43()
            parser.AddParsedSubObject(hidfreetax)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            ' The supplier button comes last in the supplier cell, after all of the cell's hidden
            ' fields.
            Dim supplierButton As ImageButton = __BuildControl__control44()
            parser.AddParsedSubObject(supplierButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 10%; text-align: center;"">" & vbCrLf & "                                            "))
            Dim txtRate As HtmlInputText = __BuildControl__control45()
            parser.AddParsedSubObject(txtRate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td>" & vbCrLf & "                                            "))
            ' The checkbox is followed directly by the delete literal, which closes this cell
            ' itself, so no whitespace literal is added between them.
            Dim chkSelect As HtmlInputCheckBox = __BuildControl__control46()
            parser.AddParsedSubObject(chkSelect)
            Dim deleteLiteral As DataBoundLiteralControl = __BuildControl__control47()
            parser.AddParsedSubObject(deleteLiteral)
        End Sub

        ''' <summary>
        ''' Footer template of rptQutationLinking. It adds one static literal and no controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control48(__ctrl As Control)
            ' Same closing text as the rptItemList footer. Each footer closes only its own table.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </tbody> </table>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' Each row reads these columns: slno, IN_NO, INC_SLNO, ITN_SLNO, ITN_REMINLVL,
        ''' ITN_REMEDLVL, ITN_REMAXLVL, ITN_REORDERQTY, ITN_QOH, PHA_STOCK, ind_date, ITC_DESC,
        ''' IT_CODE, inn_ordqty, QU_NO, quc_slno, SUC_NAME, SU_CODE and INN_RATE. A missing column
        ''' throws while that row binds. Row controls sit inside a RepeaterItem, so their rendered
        ''' ids carry a per-row prefix, and a plain id such as txtQty does not find them in script.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlrptQutationLinking() As Repeater
            Dim result As Repeater
            Dim rpt As Repeater = New Repeater()
            ' The page field points at the repeater, so binding it from code-behind runs the
            ' DataBinding handlers of every row's controls, once per row.
            rptQutationLinking = rpt
            rpt.TemplateControl = Me
            ' The header content is the resource slice at 48141, 2156 characters long, ending at
            ' 50297.
            rpt.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            ' The item template runs once for each data row. No AlternatingItemTemplate is set, so
            ' the Repeater uses this same template for alternating rows as well.
            rpt.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
            ' The header template opens the table, and this footer closes tbody and the table.
            ' Keep the two in step when changing either.
            rpt.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control48))
            rpt.ID = "rptQutationLinking"
            result = rpt
            Return result
        End Function

        ''' <summary>
        ''' Builds BtnSave. The Alt+S in its label is text only: unlike btnSearch, no accesskey
        ''' attribute is set on it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnSave() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            BtnSave = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Value = "Save[Alt+S]"
            button.ID = "BtnSave"
            CType(button, IAttributeAccessor).SetAttribute("style", "width: 100px; float: right;" & vbCrLf & "                                height: 30px; margin-right: 5px; margin-top: 5px; margin-bottom: 6px;")
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds hidTempItemCodes. It lies inside UpdatePanel1, so unlike the form-level hidden
        ''' fields it is re-rendered on each partial postback with the value the server holds when
        ''' the panel renders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidTempItemCodes() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidTempItemCodes = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidTempItemCodes"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds hidTempLastSuplierCode, the second of the two hidden fields inside the panel. The
        ''' same re-render rule applies to it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidTempLastSuplierCode() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidTempLastSuplierCode = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidTempLastSuplierCode"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnTemplastQuotationLinking() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnTemplastQuotationLinking = button
            button.TemplateControl = Me
            ' A type=button input does not submit the form by itself. This button and
            ' btnTempSingleQutation are also hidden with display: none.
            CType(button, IAttributeAccessor).SetAttribute("style", "display: none")
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnTemplastQuotationLinking"
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds btnTempSingleQutation. It is hidden the same way as btnTemplastQuotationLinking
        ''' and added right after it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnTempSingleQutation() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim button As HtmlInputButton = New HtmlInputButton()
            btnTempSingleQutation = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("style", "display: none")
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnTempSingleQutation"
            result = button
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlButton1() As Button
            Dim result As Button
            Dim button As Button = New Button()
            Button1 = button
            button.TemplateControl = Me
            ' Button1 and Button2 have no text and use the hide class. They are clicked from
            ' script through the ids written in __RenderHead1.
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button1"
            ' An empty Text renders an empty value attribute, so the button has no visible label
            ' even apart from the hide class.
            button.Text = ""
            ' The button is hidden by a CSS class rather than by Visible set to False. A control
            ' with Visible False is not rendered at all, so script could not click it and no
            ' postback could come from it.
            button.CssClass = "hide"
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds Button2, the twin of Button1. Its client id is written into saveclk in the head
        ''' script.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlButton2() As Button
            Dim result As Button
            Dim button As Button = New Button()
            Button2 = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button2"
            button.Text = ""
            button.CssClass = "hide"
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the close image for divItemList. An ImageButton submits the form, and because it
        ''' sits inside UpdatePanel1, its click becomes a partial postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCloseItemList() As ImageButton
            Dim result As ImageButton
            Dim button As ImageButton = New ImageButton()
            btnCloseItemList = button
            button.ApplyStyleSheetSkin(Me)
            CType(button, IAttributeAccessor).SetAttribute("Style", "height: 27px; width: 72%;")
            button.ID = "btnCloseItemList"
            button.ImageUrl = "../Img/whiteclose.png"
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the select-all checkbox in rptItemList's header. It starts hidden with display:
        ''' none and has no binding, so each bind of the list recreates it unchecked and hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As HtmlInputCheckBox
            Dim result As HtmlInputCheckBox
            Dim check As HtmlInputCheckBox = New HtmlInputCheckBox()
            check.TemplateControl = Me
            check.ID = "chkAllPOitemSelect"
            ' The chkAllPOitem class is given only to this checkbox, so it alone matches that
            ' class name on the page.
            CType(check, IAttributeAccessor).SetAttribute("class", "chkAllPOitem")
            CType(check, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;" & vbCrLf & "                                                        float: left; margin-top: 5px; margin-left: 5px; display: none;")
            CType(check, IAttributeAccessor).SetAttribute("type", "checkbox")
            result = check
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control51() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidAllPOitemSelect"
            ' "N" is the starting state of the select-all flag. It sits in the header template, so
            ' each bind of rptItemList resets it to "N".
            hidden.Value = "N"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Header template of rptItemList. It opens the list table from a resource slice, places
        ''' the select-all checkbox and its hidden flag in the last header cell, and then closes the
        ''' header.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control49(__ctrl As Control)
            Dim check As HtmlInputCheckBox
            Dim hidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            ' 50297+2055=52352, which is where the divItemList opening slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(50297, 2055, True))
            check = __BuildControl__control50()
            parser.AddParsedSubObject(check)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            hidden = __BuildControl__control51()
            parser.AddParsedSubObject(hidden)
            ' Closes the header cell and thead, then opens tbody, which the footer template
            ' closes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </th>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                        </thead>" & vbCrLf & "                                        <tbody>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' Builds the first literal of each list row. It opens the row, writes the row-number cell,
        ''' and opens the item cell with the description.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control53() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            ' Output order: static 0, row number, static 1, item description, static 2.
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            ' The popup row opens its tr in static string 0 and closes it in the last literal of
            ' __BuildControl__control52.
            literal.SetStaticString(0, vbCrLf & "                                    <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                        <td style=""width: 1%"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 26%; padding-left: 20px;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(2, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control53
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control53(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first row is numbered 1 and the fifth row 5.
            target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' Me.Eval reads the item now being bound from the page's data-binding context, not
            ' from container.DataItem as the rptQutationLinking rows do. It only works while this
            ' row is data binding.
            target.SetDataBoundString(1, Convert.ToString(Me.Eval("itc_desc"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hiditcode, the hidden item code placed after the description in the item cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hiditcode"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control54
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Eval finds the column by name ignoring case, so it_code matches a column named IT_CODE.
        ''' A name with no match at all throws while the row binds.
        ''' </summary>
        Public Sub __DataBinding__control54(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Me.Eval("it_code"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the literal that closes the item cell and shows the supplier name in the next
        ''' cell, which is 26% wide.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control55() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 26%;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control55
            result = literal
            Return result
        End Function

        ''' <summary>
        ''' suc_name comes from Eval. The same column is set on the row's checkbox as attr-suname,
        ''' so the cell text and the attribute always agree after a bind.
        ''' </summary>
        Public Sub __DataBind__control55(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Me.Eval("suc_name"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidsucode, the supplier code placed in the supplier-name cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control56() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidsucode"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control56
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control56(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Me.Eval("su_code"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the literal for the 15% tax cell. It shows txc_desc, while hidtxcode after it
        ''' holds tx_code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control57() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 15%;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control57
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control57(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Me.Eval("txc_desc"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control58() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidtxcode"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control58
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control58(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Me.Eval("tx_code"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the quantity cell literal. ITN_QTY is written only through Convert.ToString, with
        ''' no rounding, unlike the two rate cells after it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control59() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 5%; text-align: right; padding-right: 20px;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control59
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control59(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Me.Eval("ITN_QTY"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidqty, which holds the same ITN_QTY text as the visible quantity cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidqty"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control60
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control60(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Me.Eval("ITN_QTY"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the free-quantity cell literal, 5% wide and right-aligned.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control61() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control61
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control61(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Me.Eval("ITN_FREE"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidfreeqty, the hidden copy of ITN_FREE.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control62() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidfreeqty"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control62
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control62(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Me.Eval("ITN_FREE"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the rate cell literal, the first of the two cells whose numbers are rounded with
        ''' hidDecimal.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control63() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 9%; text-align: right; padding-right: 5px;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control63
            result = literal
            Return result
        End Function

        Public Sub __DataBind__control63(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' The number of decimals comes from hidDecimal and is read as an integer each time a
            ' row binds. An empty or non-numeric value makes CInt throw, so hidDecimal must hold
            ' integer text before rptItemList is bound. TriState.False turns off digit grouping:
            ' 1234.5 with "2" renders as 1234.50, not 1,234.50. The decimal separator follows the
            ' current culture.
            target.SetDataBoundString(0, Convert.ToString(FormatNumber(Me.Eval("ITN_PRATE"), CInt(hidDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds hidrate, the hidden copy of the rounded rate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control64() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidrate"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control64
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control64(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' hidrate holds the same rounded text as the visible rate, so the posted value depends
            ' on hidDecimal at binding time.
            target.Value = Convert.ToString(FormatNumber(Me.Eval("ITN_PRATE"), CInt(hidDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the actual-rate cell literal, 12% wide and right-aligned. It is the last data
        ''' cell before the checkbox cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control65() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 12%; text-align: right;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control65
            result = literal
            Return result
        End Function

        ''' <summary>
        ''' ITN_ACTPRATE is rounded like ITN_PRATE. With hidDecimal set to "2", and a point as the
        ''' culture's decimal separator, 7.5 renders as 7.50 and 0.456 as 0.46.
        ''' </summary>
        Public Sub __DataBind__control65(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(FormatNumber(Me.Eval("ITN_ACTPRATE"), CInt(hidDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control66() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidactualrate"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control66
            result = hidden
            Return result
        End Function

        Public Sub __DataBinding__control66(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' This is rounded with hidDecimal like the visible actual rate, while attr-surate on
            ' the checkbox uses hidInventoryDecimal.
            target.Value = Convert.ToString(FormatNumber(Me.Eval("ITN_ACTPRATE"), CInt(hidDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row supplier checkbox in the last cell. It is the only control in the
        ''' list row whose handler sets several attributes rather than a single value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control67() As HtmlInputCheckBox
            Dim result As HtmlInputCheckBox
            Dim check As HtmlInputCheckBox = New HtmlInputCheckBox()
            check.TemplateControl = Me
            ' Inside each RepeaterItem this ID becomes part of a per-row client id. Script that
            ' works on every row can use the shared chkSupplierSelect class instead.
            check.ID = "chkSupplierSelect"
            CType(check, IAttributeAccessor).SetAttribute("class", "chkSupplierSelect")
            CType(check, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; float: left;" & vbCrLf & "                                                margin-top: 5px; margin-left: 5px;")
            CType(check, IAttributeAccessor).SetAttribute("type", "checkbox")
            AddHandler check.DataBinding, AddressOf __DataBinding__control67
            result = check
            Return result
        End Function

        Public Sub __DataBinding__control67(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputCheckBox = CType(sender, HtmlInputCheckBox)
            container = CType(target.BindingContainer, RepeaterItem)
            ' Each attr-* attribute puts one value of this quotation row on the checkbox, eleven
            ' in all. By name they pair one for one with the form-level hidSelectedSupplier*
            ' fields: code, name, rate, quantity, free quantity, tax, MRP tax percent, purchase
            ' tax percent, free tax, strip and pack. attr-tax carries tx_code, not the txc_desc
            ' text shown in the row.
            CType(target, IAttributeAccessor).SetAttribute("attr-sucode", Convert.ToString(Me.Eval("su_code"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-suname", Convert.ToString(Me.Eval("suc_name"), CultureInfo.CurrentCulture))
            ' The rate carried on the checkbox is rounded with hidInventoryDecimal, not hidDecimal
            ' like the visible rate and hidrate. With hidDecimal "2" and hidInventoryDecimal "4",
            ' a rate of 12.34567 shows as 12.35 in the cell but attr-surate holds 12.3457. Both
            ' hidden fields need integer text before binding, or CInt throws.
            CType(target, IAttributeAccessor).SetAttribute("attr-surate", Convert.ToString(FormatNumber(Me.Eval("ITN_ACTPRATE"), CInt(hidInventoryDecimal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-qty", Convert.ToString(Me.Eval("ITN_QTY"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-freeqty", Convert.ToString(Me.Eval("ITN_FREE"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-tax", Convert.ToString(Me.Eval("tx_code"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-strip", Convert.ToString(Me.Eval("ITN_STRIP"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-pack", Convert.ToString(Me.Eval("ITN_PACK"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-txmrpper", Convert.ToString(Me.Eval("TXN_MRPPER"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-txpurper", Convert.ToString(Me.Eval("TXN_PURPER"), CultureInfo.CurrentCulture))
            CType(target, IAttributeAccessor).SetAttribute("attr-freetax", Convert.ToString(Me.Eval("TXC_FREEQTYTAX"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds the hidden flag placed after each row's supplier checkbox, in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control68() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidchkSupplierSelect"
            ' Each bound row starts with "N", and a rebind resets every row to "N".
            hidden.Value = "N"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Item template of rptItemList, run once for each data row. It pairs each visible cell
        ''' literal with a hidden field that holds the same column. The cells are plain text, which
        ''' the browser does not post, so the form carries the row's values only through those
        ''' hidden fields.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control52(__ctrl As Control)
            Dim itemNameLiteral As DataBoundLiteralControl = __BuildControl__control53()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(itemNameLiteral)
            Dim hiditcode As HtmlInputHidden = __BuildControl__control54()
            parser.AddParsedSubObject(hiditcode)
            Dim supplierLiteral As DataBoundLiteralControl = __BuildControl__control55()
            parser.AddParsedSubObject(supplierLiteral)
            Dim hidsucode As HtmlInputHidden = __BuildControl__control56()
            parser.AddParsedSubObject(hidsucode)
            Dim taxLiteral As DataBoundLiteralControl = __BuildControl__control57()
            parser.AddParsedSubObject(taxLiteral)
            Dim hidtxcode As HtmlInputHidden = __BuildControl__control58()
            parser.AddParsedSubObject(hidtxcode)
            Dim qtyLiteral As DataBoundLiteralControl = __BuildControl__control59()
            parser.AddParsedSubObject(qtyLiteral)
            Dim hidqty As HtmlInputHidden = __BuildControl__control60()
            parser.AddParsedSubObject(hidqty)
            Dim freeLiteral As DataBoundLiteralControl = __BuildControl__control61()
            parser.AddParsedSubObject(freeLiteral)
            Dim hidfreeqty As HtmlInputHidden = __BuildControl__control62()
            parser.AddParsedSubObject(hidfreeqty)
            Dim rateLiteral As DataBoundLiteralControl = __BuildControl__control63()
            parser.AddParsedSubObject(rateLiteral)
            Dim hidrate As HtmlInputHidden = __BuildControl__control64()
            parser.AddParsedSubObject(hidrate)
            Dim actualRateLiteral As DataBoundLiteralControl = __BuildControl__control65()
            parser.AddParsedSubObject(actualRateLiteral)
            Dim hidactualrate As HtmlInputHidden = __BuildControl__control66()
            parser.AddParsedSubObject(hidactualrate)
            ' Closes the actual-rate cell and opens the narrow 1% cell that holds the checkbox and
            ' its flag.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 1%;"">" & vbCrLf & "                                            "))
            Dim chkSupplierSelect As HtmlInputCheckBox = __BuildControl__control67()
            parser.AddParsedSubObject(chkSupplierSelect)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim hidchkSupplierSelect As HtmlInputHidden = __BuildControl__control68()
            parser.AddParsedSubObject(hidchkSupplierSelect)
            ' Closes the last cell and the row that the first static string of
            ' __BuildControl__control53 opened.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' Footer of rptItemList. It closes the tbody opened by the header template's last literal,
        ''' and then the table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control69(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </tbody> </table>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' The popup list reads these columns through Eval: itc_desc, it_code, suc_name, su_code,
        ''' txc_desc, tx_code, ITN_QTY, ITN_FREE, ITN_PRATE, ITN_ACTPRATE, ITN_STRIP, ITN_PACK,
        ''' TXN_MRPPER, TXN_PURPER and TXC_FREEQTYTAX. A missing column throws during binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlrptItemList() As Repeater
            ' Builds rptItemList. Unlike rptQutationLinking it does not set TemplateControl, while
            ' its header, item and footer templates are set in the same way.
            Dim result As Repeater
            Dim rpt As Repeater = New Repeater()
            rptItemList = rpt
            rpt.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control49))
            rpt.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control52))
            rpt.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control69))
            rpt.ID = "rptItemList"
            result = rpt
            Return result
        End Function

        ''' <summary>
        ''' Builds the Select button, placed under the list table after the div that wraps the
        ''' repeater closes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBTNchooseFromItemList() As Button
            Dim result As Button
            Dim button As Button = New Button()
            BTNchooseFromItemList = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "BTNchooseFromItemList"
            CType(button, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px;" & vbCrLf & "                            width: 100px; margin-bottom: 10px;")
            button.CssClass = "NewButton"
            ' A server Button submits, so Select and the Refresh button below each cause a partial
            ' postback of UpdatePanel1.
            button.Text = "Select"
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the Refresh button, added after Select. Both float right, so Select ends up at
        ''' the right edge and Refresh renders to its left.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBTNRefreshItemList() As Button
            Dim result As Button
            Dim button As Button = New Button()
            BTNRefreshItemList = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "BTNRefreshItemList"
            CType(button, IAttributeAccessor).SetAttribute("Style", "margin-top: 10px; float: right; margin-right: 10px;" & vbCrLf & "                            width: 100px; margin-bottom: 10px;")
            button.CssClass = "NewButton"
            button.Text = "Refresh"
            result = button
            Return result
        End Function

        ''' <summary>
        ''' Builds the popup divItemList. Its content runs: resource text, close button, resource
        ''' text, the list repeater, a closing div, then the Select and Refresh buttons.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivItemList() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            divItemList = div
            div.TemplateControl = Me
            div.ID = "divItemList"
            CType(div, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            ' divItemList starts hidden and absolutely positioned. It lies inside UpdatePanel1, so
            ' each partial postback re-renders it with the style the server holds. That hides it
            ' again unless the server changes the style.
            CType(div, IAttributeAccessor).SetAttribute("style", "width: 65%;" & vbCrLf & "                        overflow: hidden; height: auto; min-height: 200px; max-height: none; position: absolute;" & vbCrLf & "                        margin-top: -30%; margin-left: 18%; display: none;")
            Dim closeButton As ImageButton
            Dim rpt As Repeater
            Dim chooseButton, refreshButton As Button
            Dim parser As IParserAccessor = div
            ' 52352+333=52685 and 52685+511=53196 continue the chain around btnCloseItemList. The
            ' panel content then starts at 53196.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(52352, 333, True))
            closeButton = __BuildControlbtnCloseItemList()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(52685, 511, True))
            rpt = __BuildControlrptItemList()
            parser.AddParsedSubObject(rpt)
            ' Closes a div opened in the resource text before the repeater. The list sits inside
            ' that div, while Select and Refresh sit outside it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        "))
            chooseButton = __BuildControlBTNchooseFromItemList()
            parser.AddParsedSubObject(chooseButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            refreshButton = __BuildControlBTNRefreshItemList()
            parser.AddParsedSubObject(refreshButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            result = div
            Return result
        End Function

        ''' <summary>
        ''' Content template of UpdatePanel1, run when the panel creates its content. It lays out
        ''' the search area, DivButton, the quotation table, the save button, the panel-level hidden
        ''' fields and helper buttons, and finally divItemList. Resource slices and literals
        ''' alternate with the controls throughout.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim fromDate As HtmlInputText
            Dim singleQuotationButton As HtmlInputButton
            Dim firstButton, secondButton As Button
            Dim itemListDiv As HtmlGenericControl
            Dim toDate As HtmlInputText
            Dim searchButton As HtmlInputButton
            Dim buttonDiv As HtmlGenericControl
            Dim rpt As Repeater
            Dim saveButton As HtmlInputButton
            Dim itemCodes, lastSupplierCode As HtmlInputHidden
            Dim lastQuotationButton As HtmlInputButton
            Dim parser As IParserAccessor = __ctrl
            ' 53196+1293=54489 and 54489+309=54798: the slices around the date boxes follow each
            ' other directly in the resource text.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(53196, 1293, True))
            fromDate = __BuildControltxtFromDate()
            parser.AddParsedSubObject(fromDate)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(54489, 309, True))
            toDate = __BuildControltxtToDate()
            parser.AddParsedSubObject(toDate)
            ' Closes the end-date cell and opens the cell that holds the search button.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            searchButton = __BuildControlbtnSearch()
            parser.AddParsedSubObject(searchButton)
            ' Closes the search table and the div around it, which were opened in the resource
            ' slice at 53196.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            </table>" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
            buttonDiv = __BuildControlDivButton()
            parser.AddParsedSubObject(buttonDiv)
            ' 54798+295=55093, which is where the slice after rptQutationLinking begins. This
            ' slice sits between DivButton and the repeater's header.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(54798, 295, True))
            rpt = __BuildControlrptQutationLinking()
            parser.AddParsedSubObject(rpt)
            ' 55093+491=55584, which is the start of the slice after BtnSave.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(55093, 491, True))
            saveButton = __BuildControlBtnSave()
            parser.AddParsedSubObject(saveButton)
            ' 55584+813=56397, which is where form1's first slice begins, so the panel's resource
            ' text ends exactly where the form's text picks up.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(55584, 813, True))
            itemCodes = __BuildControlhidTempItemCodes()
            parser.AddParsedSubObject(itemCodes)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            lastSupplierCode = __BuildControlhidTempLastSuplierCode()
            parser.AddParsedSubObject(lastSupplierCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            lastQuotationButton = __BuildControlbtnTemplastQuotationLinking()
            parser.AddParsedSubObject(lastQuotationButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            singleQuotationButton = __BuildControlbtnTempSingleQutation()
            parser.AddParsedSubObject(singleQuotationButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            firstButton = __BuildControlButton1()
            parser.AddParsedSubObject(firstButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            secondButton = __BuildControlButton2()
            parser.AddParsedSubObject(secondButton)
            ' Closes three divs opened in earlier resource slices of this template. divItemList is
            ' added after them but still inside the panel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & "                    </div>" & vbCrLf & "                    " & vbCrLf & "                    "))
            ' divItemList is the last control in the panel, so it is re-rendered together with the
            ' panel on each partial postback.
            itemListDiv = __BuildControldivItemList()
            parser.AddParsedSubObject(itemListDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim result As UpdatePanel
            Dim panel As UpdatePanel = New UpdatePanel()
            ' UpdateMode and ChildrenAsTriggers keep their defaults, Always and True. Any postback
            ' from a control inside the panel refreshes the whole panel content. That includes the
            ' row supplier buttons, Button1, Button2, and the Select and Refresh buttons.
            UpdatePanel1 = panel
            ' The template is only stored here. __BuildControl__control10 runs when the panel
            ' creates its content, once per page instance.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            panel.ID = "UpdatePanel1"
            result = panel
            Return result
        End Function

        ''' <summary>
        ''' Builds hidQUOTBASEDONOFFERITEM, the first form-level hidden field. Like the fields after
        ''' it, it sets neither TemplateControl nor a value here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidQUOTBASEDONOFFERITEM() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidQUOTBASEDONOFFERITEM = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidQUOTBASEDONOFFERITEM"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds hidDecimal. No value is set here, so it holds only what server code assigns or
        ''' what the browser posts.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDecimal() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidDecimal = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidDecimal"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds hidInventoryDecimal. In this class it is read only by the attr-surate binding of
        ''' the supplier checkbox.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidInventoryDecimal() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidInventoryDecimal = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidInventoryDecimal"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds hidActiveItemRow. No code in this class reads or writes its value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidActiveItemRow() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidActiveItemRow = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidActiveItemRow"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds hidSelectedSupplierCode, the first of eleven hidSelectedSupplier fields. Each
        ''' builder assigns its page field, type and ID, and sets no value, so on the first render
        ''' these fields are posted empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierCode() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierCode = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierCode"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierName() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierName = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierName"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierRate() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierRate = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierRate"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierQty() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierQty = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierQty"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierFreeQty() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierFreeQty = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierFreeQty"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierTax() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierTax = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierTax"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierMRPTaxPer() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierMRPTaxPer = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierMRPTaxPer"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierPURTaxPer() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierPURTaxPer = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierPURTaxPer"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierFreeTax() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierFreeTax = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierFreeTax"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' The form adds the strip and pack fields after the three tax fields, while the checkbox
        ''' sets attr-strip and attr-pack before them. The two are matched by name, not by position.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierStrip() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierStrip = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierStrip"
            result = hidden
            Return result
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedSupplierPack() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            hidSelectedSupplierPack = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSelectedSupplierPack"
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Builds form1: a resource slice, the ScriptManager, the progress message, UpdatePanel1, a
        ''' closing literal, then fifteen form-level hidden fields. These are the four general ones
        ''' and the eleven hidSelectedSupplier fields.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim result As HtmlForm
            Dim form As HtmlForm = New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim manager As ScriptManager
            Dim supplierRate, supplierQty, supplierFreeQty, supplierTax, supplierMrpTaxPer, supplierPurTaxPer, supplierFreeTax, supplierStrip, supplierPack As HtmlInputHidden
            Dim progress As UpdateProgress
            Dim panel As UpdatePanel
            Dim quotBasedOnOfferItem, decimals, inventoryDecimals, activeItemRow, supplierCode, supplierName As HtmlInputHidden
            Dim parser As IParserAccessor = form
            ' 56397+507=56904. The slice after the form continues from there.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(56397, 507, True))
            ' The ScriptManager is the first server control in the form, ahead of every control
            ' that needs it.
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            progress = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            ' UpdatePanel1 comes after divLoadMessage, and it is the only control in the form
            ' whose content is rebuilt on partial postbacks.
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            ' The two small divs open and close here. The remaining div end tag closes a div
            ' opened earlier in the form's resource text.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""pleasedontfloat"">" & vbCrLf & "            </div>" & vbCrLf & "            <div align=""center"">" & vbCrLf & "                <div id=""footeroptions"" class=""footeroptions"" align=""left"">" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "        "))
            ' This field and the hidden fields after it sit in form1 but outside UpdatePanel1. The
            ' browser posts their current values with every partial postback, so binding code that
            ' reads hidDecimal or hidInventoryDecimal sees what the browser last held. A value set
            ' on the server during a partial postback is not sent back to the browser, because
            ' only the panel content is re-rendered.
            quotBasedOnOfferItem = __BuildControlhidQUOTBASEDONOFFERITEM()
            parser.AddParsedSubObject(quotBasedOnOfferItem)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            decimals = __BuildControlhidDecimal()
            parser.AddParsedSubObject(decimals)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            inventoryDecimals = __BuildControlhidInventoryDecimal()
            parser.AddParsedSubObject(inventoryDecimals)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            activeItemRow = __BuildControlhidActiveItemRow()
            parser.AddParsedSubObject(activeItemRow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierCode = __BuildControlhidSelectedSupplierCode()
            parser.AddParsedSubObject(supplierCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierName = __BuildControlhidSelectedSupplierName()
            parser.AddParsedSubObject(supplierName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierRate = __BuildControlhidSelectedSupplierRate()
            parser.AddParsedSubObject(supplierRate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierQty = __BuildControlhidSelectedSupplierQty()
            parser.AddParsedSubObject(supplierQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierFreeQty = __BuildControlhidSelectedSupplierFreeQty()
            parser.AddParsedSubObject(supplierFreeQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierTax = __BuildControlhidSelectedSupplierTax()
            parser.AddParsedSubObject(supplierTax)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierMrpTaxPer = __BuildControlhidSelectedSupplierMRPTaxPer()
            parser.AddParsedSubObject(supplierMrpTaxPer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierPurTaxPer = __BuildControlhidSelectedSupplierPURTaxPer()
            parser.AddParsedSubObject(supplierPurTaxPer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierFreeTax = __BuildControlhidSelectedSupplierFreeTax()
            parser.AddParsedSubObject(supplierFreeTax)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierStrip = __BuildControlhidSelectedSupplierStrip()
            parser.AddParsedSubObject(supplierStrip)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            supplierPack = __BuildControlhidSelectedSupplierPack()
            parser.AddParsedSubObject(supplierPack)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            result = form
            Return result
        End Function

        ''' <summary>
        ''' Builds lblCanctext. With no AssociatedControlID a Label renders as a span, and Font.Bold
        ''' adds a bold font weight to its inline style.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblCanctext() As Label
            Dim result As Label
            Dim lbl As Label = New Label()
            lblCanctext = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblCanctext"
            lbl.Text = "Reason for delete :"
            lbl.Font.Bold = True
            result = lbl
            Return result
        End Function

        ''' <summary>
        ''' Builds txtCancelRemarks. It carries the Mandatory class like txtQty, and it is the only
        ''' multi-line input on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCancelRemarks() As HtmlTextArea
            Dim result As HtmlTextArea
            Dim area As HtmlTextArea = New HtmlTextArea()
            txtCancelRemarks = area
            area.ID = "txtCancelRemarks"
            CType(area, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            ' An empty placeholder renders the attribute with no text, so the box shows no hint.
            CType(area, IAttributeAccessor).SetAttribute("placeholder", "")
            ' Rows is set to 10, but the inline height of 80px decides the height actually shown.
            area.Rows = 10
            ' maxlength 500 is applied by the browser while the user types.
            CType(area, IAttributeAccessor).SetAttribute("maxlength", "500")
            CType(area, IAttributeAccessor).SetAttribute("style", "margin: 5px; width: 90%; height: 80px;")
            result = area
            Return result
        End Function

        ''' <summary>
        ''' Builds Hidden1, added after txtCancelRemarks in the same wrapper outside form1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidden1() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            Hidden1 = hidden
            hidden.ID = "Hidden1"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            result = hidden
            Return result
        End Function

        ''' <summary>
        ''' Children are added in document order, which is also render order. Each literal must
        ''' close exactly what the text before it opened.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As pharmacystore_quotationlinking_aspx)
            ' Runs before any control is created. Culture set in an InitializeCulture override
            ' therefore already applies when bound values pass through Convert.ToString with
            ' CultureInfo.CurrentCulture and through FormatNumber.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim lbl As Label
            Dim area As HtmlTextArea
            Dim hidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            ' The first literal writes the XHTML doctype and the opening html tag. The head
            ' follows, then body opens and form1 is added.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            ' The reason label, txtCancelRemarks and Hidden1 are added after the form, so they
            ' render outside the form element. A submit of form1, full or partial, does not
            ' include their values.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(56904, 450, True))
            lbl = __BuildControllblCanctext()
            parser.AddParsedSubObject(lbl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            area = __BuildControltxtCancelRemarks()
            parser.AddParsedSubObject(area)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            hidden = __BuildControlHidden1()
            parser.AddParsedSubObject(hidden)
            ' The div end tag closes the wrapper opened in the resource slice at 56904, ahead of
            ' the reason label.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The order here is: base setup, the resource pointer, the whole control tree, the file
        ''' dependencies, then request validation. Each instance runs it once, after the constructor
        ''' has filled the shared fields.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before __BuildControlTree, because every CreateResourceBasedLiteralControl
            ' and WriteUTF8ResourceString call reads through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds every control of the page in one pass. The templates inside it are stored,
            ' not run, until their owners instantiate them.
            __BuildControlTree(Me)
            ' Attaches the shared dependency list to this request, using the same object for every
            ' instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for this page. Form, query string and cookie values are
            ' checked when first read. A posted value that looks like markup, for example text
            ' typed into txtSupname or txtRate, raises HttpRequestValidationException when it is
            ' first read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value the framework uses to tie view state to this page type. If it changed,
            ' view state posted from pages rendered with the old value would fail validation.
            Dim result As Integer = -1996117141
            Return result
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
