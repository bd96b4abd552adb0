Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.Services
Imports System.Text

''' <summary>
''' Page for entering, editing, cancelling and viewing a user's daily cash collection. New values
''' are typed into the repeater's footer row and become repeater items, and btSave_Click stores
''' those items. Values that must survive a postback are kept in hidden inputs, because the page's
''' private fields are rebuilt on every request.
''' </summary>
Public Class Collection_UserCollection
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    Protected WithEvents subDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDocNO As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtHospital As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtReqUSer As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents divPatSearch As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents rptCollection As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents btnClear As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnView As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnDelete As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnCancel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnPrint As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClose As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Serial number of the saved collection being edited. When empty, the page is entering a new
    ''' document; Page_Load, btSave_Click and CheckForRights all branch on this.
    ''' </summary>
    Protected WithEvents hdnDUS_SLNO As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds the comma-joined serial numbers returned by the last save. The reset after a save does
    ''' not touch it, so the print prompt can still use them.
    ''' </summary>
    Protected WithEvents hdnPrintSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Set to 1 by CheckForRights when the user holds either edit menu right.
    ''' </summary>
    Protected WithEvents hdnRights As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Snapshot of the stored date and amount, taken when a document is loaded. It is sent as the
    ''' "before" audit value on save.
    ''' </summary>
    Protected WithEvents hdnBefore As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Tells client script whether detail mode (query DtlReq=T) is active.
    ''' </summary>
    Protected WithEvents hdnDCDetailRequired As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' "Y" after cash-close rows have been loaded into the repeater. Save and clear set it back to
    ''' "N".
    ''' </summary>
    Protected WithEvents hdnLoaded As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents MsgButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnGetCashClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divItemSelection As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents updPanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btAdd As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hdnCuscode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Private ssql As String
    Private sqlqury As String
    Private erstring As String
    Private sSessionId As String
    Private sString As String
    Private Qrystring As String
    ''' <summary>
    ''' Dataset filled by CheckRights from the rights query.
    ''' </summary>
    Private cdataset As New DataSet
    Private classobj As New ClassDbFunctions
    Dim strTo As String
    Dim strCc As String
    Dim strBcc As String
    Dim strSubject As String
    Dim strBody As String
    ''' <summary>
    ''' "true" or "false" depending on DtlReq. It is set at the start of every Page_Load, so
    ''' postback handlers that run after the load can read it.
    ''' </summary>
    Dim detlRequired As String
    Dim fromDate As Date
    Dim todate As Date
    Private _genfun As New GenFunction
    ''' <summary>
    ''' Set to True by CheckForRights when either edit menu entry is present.
    ''' </summary>
    Dim RightsCount As Boolean
    ''' <summary>
    ''' Audit text built as "Date :&lt;date&gt;: Amount : &lt;amount&gt;". prevvalue comes from the
    ''' stored row and currvalue from the row being saved.
    ''' </summary>
    Dim prevvalue As String
    Dim currvalue As String
    Dim mode As String

    ''' <summary>
    ''' Runs on every request before any button or repeater handler. It sets detail mode, the
    ''' decimal setting and the user code, then picks one of three paths. Mode=Receipt gives a
    ''' read-only view. A first load primes the page from the query string. Any editable request
    ''' rechecks the print and delete buttons and the rights.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim GenFun As New GenFunction
        _genfun.CheckSession()
        ' Detail mode locks the footer's user and amount inputs and shows the history button.
        ' Otherwise the history button is hidden.
        If (Request.QueryString("DtlReq") = "T") Then
            detlRequired = "true"
        Else
            detlRequired = "false"
            _genfun.RunScript(Me, "$('#btnHistory').hide();", True)
        End If
        hdnDCDetailRequired.Value = detlRequired
        hdnDecimal.Value = (New IndentBLL).GetHospitalSettings().HospitalDecimal
        ' Read outside the Try, so a session without UserCode fails here before anything is
        ' logged.
        hdnCuscode.Value = Session("UserCode").ToString().Trim()
        Try
            Dim Currdate As Date
            ' Only a query mode of exactly "Receipt" takes the read-only branch.
            If Request.QueryString("mode") <> "Receipt" Then

                ' Query-string values are copied into hidden inputs just once. Later postbacks
                ' keep whatever the handlers have written there since.
                If IsPostBack = False Then
                    If (Request.QueryString("DtlReq") = "T") Then
                        _genfun.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', true);", True)
                        _genfun.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', true);", True)
                    Else
                        _genfun.RunScript(Me, "$('#btnHistory').hide();", True)
                    End If

                    hdnDUS_SLNO.Value = Request.QueryString("Slno")
                    hdnPrintSlno.Value = Request.QueryString("Slno")
                    divPatSearch.Visible = True
                    Currdate = Now.Date
                    LoadPageInitData()

                End If
                ' Delete and print start hidden on each request. Print returns, and CheckForRights
                ' may show delete, only when a saved document is open.
                btnDelete.Visible = False
                btnPrint.Visible = False
                If hdnDUS_SLNO.Value <> "" Then
                    btnPrint.Visible = True
                    CheckForRights()
                End If
                _genfun.CheckSession()
            Else
                LoadDetailswithoutOperations()
            End If

        Catch ex As Exception


            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Handles the repeater's AddRow, EditRow and ClearTxt commands. Each one works on the footer
    ''' row, which holds the entry inputs. AddRow validates the footer and turns it into a single
    ''' item. EditRow copies the first item back into the footer. ClearTxt empties the footer when
    ''' no items exist.
    ''' </summary>
    Protected Sub rptCollection_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptCollection.ItemCommand
        Dim slno As Integer = 0
        Dim cnt As Integer = 0
        Dim newdt As New DataTable()
        Dim dRow As DataRow
        Dim gencon As New GenFunction
        Dim userColDTO As New UserCollectionDto
        Dim collectionBll As New CollectionBLL
        Dim currentDate As Date
        Dim userName, userCode, selDate, actAmt As String
        Dim dt As New DataTable
        Try
            ' Same column set as LoadCashCloseDetails uses, so either table can be bound to the
            ' repeater.
            newdt.Columns.Add("SLNO")
            newdt.Columns.Add("USER")
            newdt.Columns.Add("USER_CODE")
            newdt.Columns.Add("DATE")
            newdt.Columns.Add("AMOUNT")
            newdt.Columns.Add("ACT_AMOUNT")
            newdt.Columns.Add("REMARKS")
            newdt.Columns.Add("CMC_SLNO")
            Dim cmdName As String = e.CommandName

            If cmdName = "AddRow" Then
                ' The repeater's last child control is the footer item, and its first child holds
                ' the footer template's inputs.
                Dim ctrl As Control = rptCollection.Controls(rptCollection.Controls.Count - 1).Controls(0)
                ' Validation runs in a fixed order: date present, user chosen, date parses, date
                ' not in the future, amount above zero, then the optional duplicate check. The
                ' first failure shows a warning, resets the client-side enabled state and exits
                ' without binding.
                If CType(ctrl.FindControl("txtTo"), HtmlInputText).Value.Trim() = "" Then
                    gencon.RunScript(Me, "ShowError('Warning','Enter Date');", False)
                    RunScript("$('#rptCollection_txtTo').focus();", True)
                    RunScript("dateload();", True)

                    If detlRequired = "true" Then
                        gencon.RunScript(Me, "$('#btnHistory').show();", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', true);", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', true);", True)
                    End If

                    Exit Sub
                End If
                ' The user counts as chosen only when both the visible name and the hidden name
                ' from the user picker are filled.
                If CType(ctrl.FindControl("txtUserName"), HtmlInputText).Value.Length = 0 Or CType(ctrl.FindControl("txtUserName"), HtmlInputText).Value.Length = 0 Or CType(ctrl.FindControl("hidUserName"), HtmlInputHidden).Value.Length = 0 Then
                    gencon.RunScript(Me, "ShowError('Warning','Select any user');", False)
                    CType(ctrl.FindControl("txtUserName"), HtmlInputText).Focus()
                    gencon.RunScript(Me, "ResetRepeater();", False)

                    If detlRequired = "true" Then
                        gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', true);", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', true);", True)
                    End If

                    Exit Sub
                End If
                selDate = CType(ctrl.FindControl("txtTo"), HtmlInputText).Value.Trim()

                ' The detail-mode picker supplies only dd/MM/yyyy. The midnight suffix lets it
                ' match the full date-time format below, so "dd/MM/yyyy" becomes "dd/MM/yyyy
                ' 12:00:00 AM".
                If detlRequired = "true" Then
                    selDate &= " 12:00:00 AM"
                End If

                currentDate = Nothing
                If Not gencon.ConvertToDate(selDate, currentDate, "dd/MM/yyyy hh:mm:ss tt") Then
                    gencon.RunScript(Me, "ShowError('Warning','Invalid Date ');", True)

                    If detlRequired = "true" Then
                        gencon.RunScript(Me, "$('#btnHistory').show();", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', false);", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', false);", True)
                    End If

                    Exit Sub
                End If
                ' Compared against the current date and time. A time later today is also rejected.
                If currentDate > Date.Now Then
                    gencon.RunScript(Me, "ShowError('Warning','Cannot enter Future date ');", True)
                    CType(ctrl.FindControl("txtTo"), HtmlInputText).Focus()

                    If detlRequired = "true" Then
                        gencon.RunScript(Me, "$('#btnHistory').show();", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', false);", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', false);", True)
                    End If

                    Exit Sub
                End If
                ' Val reads only a leading number. "abc" gives 0 and is rejected here, while
                ' "12abc" gives 12 and passes.
                If Val(CType(ctrl.FindControl("txtAmount"), HtmlInputText).Value) <= 0 Then
                    gencon.RunScript(Me, "ShowError('Warning','Amount Should be greater than Zero');", False)
                    CType(ctrl.FindControl("txtAmount"), HtmlInputText).Focus()
                    gencon.RunScript(Me, "ResetRepeater();", False)

                    If detlRequired = "true" Then
                        gencon.RunScript(Me, "$('#btnHistory').show();", True)
                    Else
                        gencon.RunScript(Me, "$('#btnHistory').hide();", True)
                    End If

                    gencon.RunScript(Me, "$('#rptCollection_txtTo').prop('disabled', true);", True)
                    gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', false);", True)
                    gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', false);", True)


                    Exit Sub
                End If

                ' The duplicate check applies only to new documents, and only when the request
                ' carries DailyCheck=Y. It looks up uncancelled collections for the same user with
                ' both range ends set to the chosen date.
                If hdnDUS_SLNO.Value = "" And Request("DailyCheck") = "Y" Then
                    userColDTO.COL_USCODE = CType(ctrl.FindControl("hdnUserCode"), HtmlInputHidden).Value
                    userColDTO.COL_FDATE = currentDate
                    userColDTO.COL_TDATE = currentDate
                    userColDTO.COL_CANCEL = "N"

                    dt = collectionBll.GetUserDailyCollectionDetails(userColDTO)
                    If dt.Rows.Count > 0 Then
                        gencon.RunScript(Me, "ShowError('Warning','Already entered...');", False)
                        gencon.RunScript(Me, "$('#rptCollection_txtTo').prop('disabled', true);", True)

                        If detlRequired = "true" Then
                            gencon.RunScript(Me, "$('#btnHistory').show();", True)
                            gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', false);", True)
                            gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', false);", True)
                        Else
                            gencon.RunScript(Me, "$('#btnHistory').hide();", True)
                        End If

                        Exit Sub
                    End If
                End If

                ' The table is built fresh with one row numbered 1. Binding it replaces any items
                ' already shown, so manual entry leaves at most one item in the repeater.
                newdt.Clear()
                dRow = newdt.NewRow()
                cnt += 1
                dRow("SLNO") = cnt
                dRow("USER") = CType(ctrl.FindControl("txtUserName"), HtmlInputText).Value
                dRow("USER_CODE") = CType(ctrl.FindControl("hdnUserCode"), HtmlInputHidden).Value
                dRow("DATE") = selDate
                dRow("AMOUNT") = CType(ctrl.FindControl("txtAmount"), HtmlInputText).Value
                ' A blank collected-amount box is stored as 0, not as an empty string.
                dRow("ACT_AMOUNT") = If(CType(ctrl.FindControl("txtColAmt"), HtmlInputText).Value.Trim.Length = 0, 0, CType(ctrl.FindControl("txtColAmt"), HtmlInputText).Value)
                dRow("REMARKS") = CType(ctrl.FindControl("txtRemarks"), HtmlTextArea).Value
                ' An empty CMC_SLNO marks the row as manually entered. btSave_Click then reads its
                ' amount and remarks from hidden fields and parses its date with the time part.
                dRow("CMC_SLNO") = ""
                slno = dRow("SLNO")
                newdt.Rows.Add(dRow)

                rptCollection.DataSource = newdt
                rptCollection.DataBind()
                ' Once an item exists, elements with class btnHide (the footer actions) are
                ' hidden.
                gencon.RunScript(Me, "$('.btnHide').hide();", True)
                ctrl = Nothing
            ElseIf cmdName = "EditRow" Then
                ' Always reads item 0, which matches AddRow never leaving more than one manual
                ' item.
                Dim ctrl As Control = rptCollection.Controls(rptCollection.Controls.Count - 1).Controls(0)
                ' When editing a saved document, the user cannot be changed and only the other
                ' fields stay editable.
                If hdnDUS_SLNO.Value <> "" Then
                    CType(ctrl.FindControl("txtUserName"), HtmlInputText).Disabled = True
                End If
                CType(ctrl.FindControl("txtUserName"), HtmlInputText).Value = CType(rptCollection.Items(0).FindControl("hdnUser"), HtmlInputHidden).Value
                CType(ctrl.FindControl("hidUserName"), HtmlInputHidden).Value = CType(rptCollection.Items(0).FindControl("hdnUser"), HtmlInputHidden).Value
                CType(ctrl.FindControl("hdnUserCode"), HtmlInputHidden).Value = CType(rptCollection.Items(0).FindControl("hdnUserCode"), HtmlInputHidden).Value
                Dim dat As String = CType(rptCollection.Items(0).FindControl("hdnDate"), HtmlInputHidden).Value.Trim()
                selDate = dat

                If detlRequired = "true" Then
                    gencon.RunScript(Me, "$('#btnHistory').show();", True)
                    gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', false);", True)
                    ' Stored dates carry a time part. The first 10 characters keep the dd/MM/yyyy
                    ' part that the detail-mode picker expects.
                    selDate = dat.Substring(0, 10)
                End If

                CType(ctrl.FindControl("txtTo"), HtmlInputText).Value = selDate
                CType(ctrl.FindControl("txtAmount"), HtmlInputText).Value = CType(rptCollection.Items(0).FindControl("hdnAmount"), HtmlInputHidden).Value
                CType(ctrl.FindControl("txtRemarks"), HtmlTextArea).Value = CType(rptCollection.Items(0).FindControl("hdnRemarks"), HtmlInputHidden).Value
                CType(ctrl.FindControl("txtColAmt"), HtmlInputText).Value = CType(rptCollection.Items(0).FindControl("hdnActAmt"), HtmlInputHidden).Value
                actAmt = CType(rptCollection.Items(0).FindControl("hdnActAmt"), HtmlInputHidden).Value


                userCode = CType(ctrl.FindControl("hdnUserCode"), HtmlInputHidden).Value
                userName = CType(ctrl.FindControl("txtUserName"), HtmlInputText).Value

                ctrl = Nothing
            ElseIf cmdName = "ClearTxt" Then
                ' With items present, only the footer actions are hidden. The footer inputs are
                ' blanked only while the repeater is empty.
                If rptCollection.Items.Count > 0 Then
                    gencon.RunScript(Me, "$('.btnHide').hide();", True)
                Else
                    Dim ctrl As Control = rptCollection.Controls(rptCollection.Controls.Count - 1).Controls(0)
                    CType(ctrl.FindControl("txtUserName"), HtmlInputText).Value = ""
                    CType(ctrl.FindControl("hidUserName"), HtmlInputHidden).Value = ""
                    CType(ctrl.FindControl("hdnUserCode"), HtmlInputHidden).Value = ""
                    CType(ctrl.FindControl("txtTo"), HtmlInputText).Value = ""
                    CType(ctrl.FindControl("txtAmount"), HtmlInputText).Value = ""
                    CType(ctrl.FindControl("txtRemarks"), HtmlTextArea).Value = ""
                    gencon.RunScript(Me, "$('#btnHistory').hide();", True)

                    ' Detail mode is re-derived from the query string so the footer's locked
                    ' inputs match the state Page_Load set up.
                    If (Request.QueryString("DtlReq") = "T") Then
                        detlRequired = "true"
                        gencon.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', true);", True)
                        gencon.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', true);", True)
                    Else
                        detlRequired = "false"
                        gencon.RunScript(Me, "$('#btnHistory').hide();", True)
                    End If



                    ctrl = Nothing
                End If
            End If
        Catch ex As Exception


            gencon.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Sub


    ''' <summary>
    ''' Opens the list view and passes the detail-mode flag through unchanged.
    ''' </summary>
    Protected Sub btnView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnView.Click
        Response.Redirect("userCollectionView.aspx?DtlReq=" & Request.QueryString("DtlReq"))
    End Sub
    ''' <summary>
    ''' Resets the page to a blank new entry. It clears the document serial, reloads the header and
    ''' an empty repeater, and shows only the save button.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        hdnDUS_SLNO.Value = ""
        LoadPageInitData()
        initializeRepeater()
        btnDelete.Visible = False
        btnPrint.Visible = False
        btSave.Visible = True
    End Sub
    ''' <summary>
    ''' Stores every repeater item with an amount above zero inside one TransactionScope. For each
    ''' stored item it also marks the matching cash-close record as verified. It then resets the
    ''' page and offers printing. With no items it only warns.
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSave.Click
        Dim userCollDto As New UserCollectionDto
        Dim userCollBll As New CollectionBLL
        Dim settingsBll As New SettingsBLL
        Dim collDate As Date
        Dim sValue As String = ""
        Dim cashCloseBll As New CashCloseBLL
        Dim collDateText As String
        If rptCollection.Items.Count <= 0 Then
            _genfun.RunScript(Me, "ShowError('Warning','Please add user details..');", False)
            ' In this branch the repeater is empty, so the footer is the only row. If no date is
            ' chosen yet, the user and amount inputs are locked again.
            Dim ctrl As Control = rptCollection.Controls(rptCollection.Controls.Count - 1).Controls(0)
            If CType(ctrl.FindControl("txtTo"), HtmlInputText).Value = "" Then
                _genfun.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', true);", True)
                _genfun.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', true);", True)
            End If
            ctrl = Nothing
        Else
            Try
                ' Cleared first so it ends up holding only the serials from this save.
                hdnPrintSlno.Value = ""
                ' scope.Complete is reached only when the loop finishes. An invalid date exits the
                ' Using block early, and so does an exception. Either way, work enlisted in the
                ' ambient transaction is rolled back.
                Using scope As New Transactions.TransactionScope
                    For cnt As Integer = 0 To rptCollection.Items.Count - 1
                        ' One DTO is reused for every item. Each field it sends is reassigned
                        ' within the same pass, so no values carry over from the previous item.
                        userCollDto.COL_USER = CType(rptCollection.Items(cnt).FindControl("hdnUserCode"), HtmlInputHidden).Value.Trim
                        collDateText = CType(rptCollection.Items(cnt).FindControl("hdnDate"), HtmlInputHidden).Value.Trim
                        collDate = Nothing
                        ' Rows without a cash-close serial come from AddRow. They carry a date
                        ' with time and read their amount and remarks from hidden fields.
                        ' Cash-close rows carry a date-only value and read from the editable item
                        ' inputs.
                        If CType(rptCollection.Items(cnt).FindControl("hdnCmcSlno"), HtmlInputHidden).Value.Trim = "" Then
                            If Not _genfun.ConvertToDate(collDateText, collDate, "dd/MM/yyyy hh:mm:ss tt") Then
                                _genfun.RunScript(Me, "ShowError('Warning','Invalid Date ');", True)
                                Exit Sub
                            End If
                            userCollDto.COL_AMT = Val(CType(rptCollection.Items(cnt).FindControl("hdnAmount"), HtmlInputHidden).Value.Trim)
                            ' Single quotes are removed from remarks before they are stored.
                            userCollDto.COL_REMARKS = CType(rptCollection.Items(cnt).FindControl("hdnRemarks"), HtmlInputHidden).Value.Trim.Replace("'", "")
                        Else
                            If Not _genfun.ConvertToDate(collDateText, collDate, "dd/MM/yyyy") Then
                                _genfun.RunScript(Me, "ShowError('Warning','Invalid Date ');", True)
                                Exit Sub
                            End If
                            userCollDto.COL_AMT = Val(CType(rptCollection.Items(cnt).FindControl("txtItemAmount"), HtmlInputText).Value.Trim)
                            userCollDto.COL_REMARKS = CType(rptCollection.Items(cnt).FindControl("txtItemRemarks"), HtmlTextArea).Value.Trim.Replace("'", "")
                        End If
                        ' Items with an amount of zero or less are skipped without a warning.
                        ' Cash-close rows left at their initial 0 are therefore not stored.
                        If userCollDto.COL_AMT > 0 Then

                            ' Empty for a new document and set when editing. The business layer
                            ' receives it together with the detail-mode flag.
                            userCollDto.COL_DUCSLNO = hdnDUS_SLNO.Value.Trim
                            userCollDto.COL_DATE = collDate
                            userCollDto.COL_MHCODE = CType(Session("HoCode"), String)
                            userCollDto.COL_USCODE = Session("UserCode").ToString()
                            ' The financial year comes from today's date, while COL_YEAR below
                            ' comes from the collection date itself.
                            userCollDto.COL_FINYEAR = settingsBll.GetFinancialYear(DateTime.Now.Date)
                            userCollDto.COL_YEAR = userCollDto.COL_DATE.Year
                            userCollDto.COL_DOCNO = txtDocNO.Value.Trim
                            userCollDto.COL_BEFORE = hdnBefore.Value.Trim
                            ' After-image for auditing. An amount of 250 gives "Date :" followed
                            ' by the posted date text and ": Amount : 250".
                            currvalue = "Date :" & collDateText & ": Amount : " & userCollDto.COL_AMT
                            userCollDto.COL_AFTER = currvalue
                            userCollDto.CMC_SLNO = CType(rptCollection.Items(cnt).FindControl("hdnCmcSlno"), HtmlInputHidden).Value.Trim
                            userCollDto.COL_ACTAMT = Val(CType(rptCollection.Items(cnt).FindControl("hdnActAmt"), HtmlInputHidden).Value.Trim)
                            sValue = userCollBll.InsertUserCollectionDetails(userCollDto, detlRequired)

                            cashCloseBll.UpdateVerification(Session("UserCode"), CType(rptCollection.Items(cnt).FindControl("hdnCmcSlno"), HtmlInputHidden).Value.Trim, "Y", Session("HoCode"))


                            ' Builds a comma-joined list. Returned serials 101 and 102 give
                            ' "101,102".
                            If hdnPrintSlno.Value <> "" Then
                                hdnPrintSlno.Value = hdnPrintSlno.Value & ","
                            End If
                            hdnPrintSlno.Value = hdnPrintSlno.Value & sValue
                        End If

                    Next
                    scope.Complete()
                End Using
                ' Empty here means no item passed the amount check, so nothing was inserted, even
                ' though the scope completed.
                If hdnPrintSlno.Value.Length = 0 Then
                    _genfun.RunScript(Me, "ShowError('Warning','No Data to save');", False)
                Else
                    ' Resets to a fresh document but leaves hdnPrintSlno set, so the print
                    ' confirmation can refer to what was just saved.
                    hdnLoaded.Value = "N"
                    hdnDUS_SLNO.Value = ""
                    LoadPageInitData()
                    initializeRepeater()
                    _genfun.RunScript(Me, "ShowError('Info','Data Saved Successfully..');", False)
                    _genfun.RunScript(Me, "UserMsgBox('Do you want to print ?','Print Confirmation')", False)
                    btnDelete.Visible = False
                    btnPrint.Visible = False
                End If
            Catch ex As Exception


                _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
                _genfun.RunScript(Me, "ShowError('Warning','Saving Failed..');", False)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the add, edit and delete flags for the user's group and the menu given by the Module
    ''' query value and Qrystring. It only uses the add flag (aliased Word) to decide whether btAdd
    ''' shows. Single quotes in the query inputs are doubled before being joined into the SQL text.
    ''' </summary>
    Private Sub CheckRights()

        ssql = " Select Nvl(Nadd,0) Word,Nvl(Nedit,0) Xls, Nvl(Ndelete,0) Print From  Webrights " & _
                                " Where Cmodule = '" & Replace(Request.QueryString("Module"), "'", "''") & "' and  Trim(Nsubmenu_id)  = '" & Replace(Qrystring, "'", "''") & "' and Grp_key = " & Val(Session("grpID"))
        cdataset.Clear()
        erstring = ""
        cdataset = classobj.DatasetFill("Urights", ssql, erstring)
        ' A query error is written inline as an <ERROR> element when Schedules is a positive
        ' number. Otherwise the user is sent to the error page with the message.
        If erstring <> "" Then
            If Val(Request.QueryString("Schedules")) > 0 Then
                Response.Write("<ERROR>" & erstring & "</ERROR>")
                Exit Sub
            Else
                Response.Redirect("ErrorForm.aspx?ViewString=" & erstring)
            End If
        End If

        ' HideClose=Y hides btAdd by default, but an add flag of 1 below shows it again.
        If Request("HideClose") = "Y" Then
            btAdd.Visible = False
        Else
            btAdd.Visible = True
        End If

        If cdataset.Tables(0).Rows.Count > 0 Then
            If cdataset.Tables(0).Rows(0).Item("Word") = 1 Then
                btAdd.Visible = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Decides what can be done with an opened document, using the user's menu entries for module
    ''' CL. CL_EDIT_TRANS allows saving edits and CL_EDIT_CANCEL allows the delete button. Each is
    ''' granted only when CheckEditRights reports the document still editable and its Status is
    ''' empty. Both blocks start from save and delete hidden.
    ''' </summary>
    Function CheckForRights()
        Dim UserColl As New CollectionBLL
        Dim dt As New DataTable
        Dim userColReportDto As New UserCollectionDto
        Dim genfun As New GenFunction


        btnDelete.Visible = False
        btSave.Visible = False

        Dim menuBll As New MenuBLL
        Dim dtmenu As DataTable = menuBll.GetUserMenuData(CType(Session("HoCode"), String), CType(Session("UserCode"), String), CType(Session("UserName"), String), "CL", "S", "")
        ' DataTable.Select filters the menu rows by unique id. A non-empty result means the user
        ' holds that menu entry.
        If dtmenu.Select("CMENU_UNIQUEID='CL_EDIT_TRANS'").Length > 0 Then
            RightsCount = True
            hdnRights.Value = 1
            userColReportDto.COL_DUCSLNO = Request.QueryString("Slno").Trim
            If UserColl.CheckEditRights(userColReportDto) > 0 Then '166907

                dt = UserColl.GetUserDailyCollectionDetails(userColReportDto)
                ' A non-empty Status (as in the cancelled-entry message in LoadPageInitData) keeps
                ' both buttons hidden, even with edit rights.
                If IIf(IsDBNull(dt.Rows(0).Item("Status")), "", dt.Rows(0).Item("Status")) <> "" Then

                    btnDelete.Visible = False
                    btSave.Visible = False
                Else
                    genfun.RunScript(Me, "$('.hide').show();", True)
                    btSave.Visible = True
                End If
            Else
                _genfun.RunScript(Me, "ShowError('Warning','Posting already done.Cannot be editable....');", False)
                genfun.RunScript(Me, "$('.hide').hide();", True)
                btnDelete.Visible = False
                btSave.Visible = False
            End If
        Else
            genfun.RunScript(Me, "$('.hide').hide();", True)
        End If
        ' This block runs after the edit block. Its not-editable branch hides save again, whatever
        ' the first block decided.
        If dtmenu.Select("CMENU_UNIQUEID='CL_EDIT_CANCEL'").Length > 0 Then
            RightsCount = True
            hdnRights.Value = 1
            userColReportDto.COL_DUCSLNO = Request.QueryString("Slno").Trim

            If UserColl.CheckEditRights(userColReportDto) > 0 Then '166907
                btnDelete.Visible = True
                dt = UserColl.GetUserDailyCollectionDetails(userColReportDto)
                If IIf(IsDBNull(dt.Rows(0).Item("Status")), "", dt.Rows(0).Item("Status")) <> "" Then
                    btnDelete.Visible = False
                    btSave.Visible = False
                End If
            Else
                _genfun.RunScript(Me, "ShowError('Warning','Posting already done.Cannot be editable....');", False)

                btnDelete.Visible = False
                btSave.Visible = False
            End If

        End If

    End Function

    ''' <summary>
    ''' Fills the header (user, current time, hospital name, document number). It then either loads
    ''' an existing document into the repeater or sets up an empty repeater with the next document
    ''' number. It is called on first load and after save, cancel, print and clear.
    ''' </summary>
    Sub LoadPageInitData()
        Dim userColDTO As New UserCollectionDto
        Dim userColBll As New CollectionBLL
        Dim dt As New DataTable
        Dim billbll As New BillingBLL
        Dim dthos As New DataTable
        Try
            ' Cleared first, so a new document sends an empty before-image on save.
            hdnBefore.Value = ""
            userColDTO.COL_MHCODE = Session("HOCode")
            txtReqUSer.Value = DirectCast(Session("UserName"), String)
            ' The invariant culture keeps "AM"/"PM" and the digit format the same whatever the
            ' server's culture is.
            txtDate.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)


            dthos = billbll.GetHospital(Session("HOCode").ToString())
            If dthos IsNot Nothing AndAlso dthos.Rows.Count > 0 Then
                txtHospital.Value = dthos.Rows(0)("MHC_DESC").ToString()
            End If

            ' Reads the first returned row for the document fields, so the lookup is expected to
            ' find the serial.
            If hdnDUS_SLNO.Value.Trim() <> "" Then
                userColDTO.COL_DUCSLNO = hdnDUS_SLNO.Value.Trim
                dt = userColBll.GetUserDailyCollectionDetails(userColDTO)

                prevvalue = "Date :" & IIf(IsDBNull(dt.Rows(0).Item("DATE")), "", dt.Rows(0).Item("DATE"))
                prevvalue = prevvalue & ": Amount : " & IIf(IsDBNull(dt.Rows(0).Item("AMOUNT")), "", dt.Rows(0).Item("AMOUNT"))
                hdnBefore.Value = prevvalue

                ' Added empty so the loaded rows have the same columns as tables built in AddRow
                ' and initializeRepeater.
                dt.Columns.Add("CMC_SLNO")
                rptCollection.DataSource = dt
                rptCollection.DataBind()
                Dim ctrl As Control = rptCollection.Controls(rptCollection.Controls.Count - 1).Controls(0)
                ' A stored document's date cannot be changed from the footer.
                CType(ctrl.FindControl("txtTo"), HtmlInputText).Disabled = True
                txtDocNO.Value = IIf(IsDBNull(dt.Rows(0).Item("DU_NO")), "", dt.Rows(0).Item("DU_NO"))

                txtReqUSer.Value = IIf(IsDBNull(dt.Rows(0).Item("Entereduser")), "", dt.Rows(0).Item("Entereduser"))
                If IIf(IsDBNull(dt.Rows(0).Item("Status")), "", dt.Rows(0).Item("Status")) <> "" Then


                    _genfun.RunScript(Me, "ShowError('Warning','Cancelled Entry..');", False)
                    _genfun.RunScript(Me, "$('.hide').hide();", True)
                    btnDelete.Visible = False
                    btSave.Visible = False
                End If
                _genfun.RunScript(Me, "$('.btnHide').hide();", True)
            Else
                initializeRepeater()
                ' GetDoc_No returns a DTO whose COL_DOCNO is the number shown for a new document.
                userColDTO = userColBll.GetDoc_No(userColDTO)
                txtDocNO.Value = userColDTO.COL_DOCNO
            End If
        Catch ex As Exception


            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Sub

    ''' <summary>
    ''' Binds an empty table so the repeater shows no items but still renders its footer, which
    ''' every handler reaches through the repeater's last control. It also re-applies the
    ''' detail-mode input locks.
    ''' </summary>
    Sub initializeRepeater()
        Dim collBll As New CollectionBLL
        Try
            Dim dt As New DataTable
            dt.Columns.Add("SLNO")
            dt.Columns.Add("USER")
            dt.Columns.Add("DATE")
            dt.Columns.Add("AMOUNT")
            dt.Columns.Add("ACT_AMOUNT")
            dt.Columns.Add("REMARKS")
            dt.Columns.Add("CMC_SLNO")
            rptCollection.DataSource = dt
            rptCollection.DataBind()

            If Request.QueryString("DtlReq") = "T" Then
                detlRequired = "true"
                _genfun.RunScript(Me, "$('#rptCollection_txtUserName').prop('disabled', true);", True)
                _genfun.RunScript(Me, "$('#rptCollection_txtAmount').prop('disabled', true);", True)
            Else
                detlRequired = "false"
                _genfun.RunScript(Me, "$('#btnHistory').hide();", True)
            End If


        Catch ex As Exception


            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Sub

    ''' <summary>
    ''' Registers client script through ScriptManager so it also runs after partial postbacks from
    ''' the update panels. When asked, it wraps the script in a jQuery document-ready callback.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then Script = "$(document).ready(function() {   " & Script & "});"
        ' A block registered again under the same type and key is ignored. The timestamp plus a
        ' random fraction from Rnd gives each call its own key, so several scripts can be queued
        ' in one request.
        ScriptManager.RegisterClientScriptBlock(Me, [GetType](), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Read-only view for mode=Receipt. It loads the document named by Slno, fills the header from
    ''' its first row and hides every action button and client-side control group, including the
    ''' title.
    ''' </summary>
    Function LoadDetailswithoutOperations()
        Dim userColDTO As New UserCollectionDto
        Dim userColBll As New CollectionBLL
        Dim dt As New DataTable
        userColDTO.COL_DUCSLNO = Request.QueryString("Slno").Trim
        dt = userColBll.GetUserDailyCollectionDetails(userColDTO)
        dt.Columns.Add("CMC_SLNO")
        rptCollection.DataSource = dt
        rptCollection.DataBind()


        Dim billbll As New BillingBLL
        Dim dthos As New DataTable
        txtDocNO.Value = IIf(IsDBNull(dt.Rows(0).Item("DU_NO")), "", dt.Rows(0).Item("DU_NO"))
        ' Shows the stored document date rather than the current time that LoadPageInitData would
        ' show.
        txtDate.Value = IIf(IsDBNull(dt.Rows(0).Item("Date")), "", dt.Rows(0).Item("Date"))
        txtReqUSer.Value = IIf(IsDBNull(dt.Rows(0).Item("Entereduser")), "", dt.Rows(0).Item("Entereduser"))


        dthos = billbll.GetHospital(Session("HOCode").ToString())
        If dthos IsNot Nothing AndAlso dthos.Rows.Count > 0 Then
            txtHospital.Value = dthos.Rows(0)("MHC_DESC").ToString()
        End If


        btnDelete.Visible = False
        btnView.Visible = False
        btnPrint.Visible = False
        btSave.Visible = False
        _genfun.RunScript(Me, "$('.btnHide').hide();", True)
        _genfun.RunScript(Me, "$('.hide').hide();", True)
        _genfun.RunScript(Me, "$('.TitleDisplay').hide();", True)

    End Function

    Protected Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click

    End Sub

    ''' <summary>
    ''' Cancels the open document by sending its serial with COL_CANCEL "Y". On success the page
    ''' resets to a blank entry with save visible. On failure only a warning is shown and the
    ''' document stays open.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Dim userColDTO As New UserCollectionDto
        Dim userColBll As New CollectionBLL
        Try
            userColDTO.COL_DUCSLNO = hdnDUS_SLNO.Value.Trim
            userColDTO.COL_CANCEL = "Y"
            If Not userColBll.CancelUserCollectionDetails(userColDTO) Then
                _genfun.RunScript(Me, "ShowError('Warning','Cancelation Failed..');", False)
            Else


                _genfun.RunScript(Me, "ShowError('Info','Cancellation Completed Successfully..');", False)

                hdnDUS_SLNO.Value = ""
                btnDelete.Visible = False
                btnPrint.Visible = False
                LoadPageInitData()
                initializeRepeater()
                btSave.Visible = True
            End If

        Catch ex As Exception


            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub


    <WebMethod()> _
    Public Shared Function GetHistory(ByVal ddate As String, uscode As String) As String
        Try
            Dim Html As String
            Dim collectedDate As Date = Nothing
            Dim genfun As New GenFunction
            Dim dt As New DataTable
            Dim collectioBLL As New CollectionBLL
            Dim userColDto As New UserCollectionDto
            Dim sb As New StringBuilder
            Dim amt As Double
            Dim billCount As Double
            Dim cash As Double
            Dim cred As Double
            Dim chq As Double
            Dim crd As Double
            Dim bnk As Double
            Dim totalDue As Double = 0

            ' Only the first 10 characters (dd/MM/yyyy) are kept, so values with a time suffix
            ' also parse. A string shorter than 10 characters throws and leads to the Nothing
            ' result.
            ddate = ddate.Substring(0, 10)

            ' The date is parsed straight into the DTO's COL_DATE, and VB writes the parsed value
            ' back into the property after the call.
            If Not genfun.ConvertToDate(ddate, userColDto.COL_DATE, "dd/MM/yyyy") Then
                Return Nothing
            End If

            userColDto.COL_USER = uscode
            dt = collectioBLL.GetCashColseBills(userColDto)

            If dt.Rows.Count > 0 Then
                Dim slno As Integer = 0
                amt = 0
                totalDue = 0

                sb.AppendLine("<div style='overflow:auto;'><table class='tablestyle'  cellspacing='1px' style='width:100%'>")

                sb.AppendLine("<tr>")
                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:2%'>Slno</td>")

                sb.AppendLine("<td style='font-weight: bold;width:30%'>Bill Type</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:8%'>Bill Count</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>Cash</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>Credit</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>Cheque</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>Card</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>Bank</td></tr>")

                ' Null cells display and add up as 0. Each amount is shown with two decimals, so
                ' 1234.5 becomes "1234.50".
                For i As Integer = 0 To dt.Rows.Count - 1

                    sb.AppendLine("<td style='text-align:right;'>")

                    sb.AppendLine(i + 1)

                    sb.AppendLine("</td>")

                    sb.AppendLine("<td>")

                    sb.AppendLine(IIf(IsDBNull(dt.Rows(i).Item("BLTYPE")), "", dt.Rows(i).Item("BLTYPE")))

                    sb.AppendLine("</td>")


                    sb.AppendLine("<td style='text-align:right;'>")

                    sb.AppendLine(IIf(IsDBNull(dt.Rows(i).Item("BILLCOUNT")), 0, dt.Rows(i).Item("BILLCOUNT")))

                    ' Bill counts are totalled separately from the money columns. The total is
                    ' written without number formatting.
                    billCount = billCount + IIf(IsDBNull(dt.Rows(i).Item("BILLCOUNT")), 0, dt.Rows(i).Item("BILLCOUNT"))

                    sb.AppendLine("</td>")


                    sb.AppendLine("<td style='text-align:right;'>")
                    amt = IIf(IsDBNull(dt.Rows(i).Item("CASH")), 0, dt.Rows(i).Item("CASH"))
                    cash += amt
                    sb.AppendLine(Format(amt, "0.00"))

                    sb.AppendLine("</td>")


                    sb.AppendLine("<td style='text-align:right;'>")
                    amt = IIf(IsDBNull(dt.Rows(i).Item("CREDIT")), 0, dt.Rows(i).Item("CREDIT"))
                    cred += amt
                    sb.AppendLine(Format(amt, "0.00"))

                    sb.AppendLine("</td>")


                    sb.AppendLine("<td style='text-align:right;'>")
                    amt = IIf(IsDBNull(dt.Rows(i).Item("CHEQUE")), 0, dt.Rows(i).Item("CHEQUE"))
                    chq += amt
                    sb.AppendLine(Format(amt, "0.00"))

                    sb.AppendLine("</td>")


                    sb.AppendLine("<td style='text-align:right;'>")
                    amt = IIf(IsDBNull(dt.Rows(i).Item("CARD")), 0, dt.Rows(i).Item("CARD"))
                    crd += amt
                    sb.AppendLine(Format(amt, "0.00"))


                    sb.AppendLine("</td>")


                    sb.AppendLine("<td style='text-align:right;'>")
                    amt = IIf(IsDBNull(dt.Rows(i).Item("BANK")), 0, dt.Rows(i).Item("BANK"))
                    bnk += amt
                    sb.AppendLine(Format(amt, "0.00"))

                    sb.AppendLine("</td>")


                    sb.AppendLine("</tr>")


                Next

                sb.AppendLine("</table></div>")

                ' Totals go in a second table with the same widths, its first cell spanning the
                ' serial and bill-type columns.
                sb.AppendLine("<table class='tablestyle'  cellspacing='1px' style='width:100%'>")

                sb.AppendLine("<tr><td style='font-weight: bold;text-align:left;width:33%' colspan='2'>Total</td>")

                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:8%'>")

                sb.AppendLine(billCount)

                sb.AppendLine("</td>")


                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>")

                sb.AppendLine(Format(cash, "0.00"))

                sb.AppendLine("</td>")


                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>")

                sb.AppendLine(Format(cred, "0.00"))

                sb.AppendLine("</td>")


                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>")

                sb.AppendLine(Format(chq, "0.00"))


                sb.AppendLine("</td>")


                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>")

                sb.AppendLine(Format(crd, "0.00"))
                sb.AppendLine("</td>")


                sb.AppendLine("<td style='font-weight: bold;text-align:right;width:12%'>")

                sb.AppendLine(Format(bnk, "0.00"))


                sb.AppendLine("</td>")


                sb.AppendLine("</tr></table>")

                Html = sb.ToString()

                Return Html
            Else
                ' When no bills match, a centred "No History Found" message is returned instead of
                ' a table.
                sb.AppendLine("<span style='position: absolute;left: 40%;top: 10%;font-weight: bold'>No History Found </span>")
                Html = sb.ToString()
                Return Html
            End If

        Catch ex As Exception

            Return Nothing
        End Try
    End Function

    <WebMethod(EnableSession:=True)> _
    Public Shared Function GetUsers(ByVal name As String) As Dictionary(Of String, String)
        Try
            Dim users As New Dictionary(Of String, String)
            Dim collectioBLL As New CollectionBLL
            For Each row As DataRow In collectioBLL.GetHospitalUsers(HttpContext.Current.Session("HoCode"), name).Rows
                ' Assigning through the indexer means a repeated code keeps the last name instead
                ' of throwing.
                users(row("us_code")) = row("us_name")
            Next
            Return users
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    <WebMethod()> _
    Public Shared Function GetCollectedAmount(ByVal ddate As String, uscode As String) As String
        Try
            Dim collectedDate As Date = Nothing
            Dim genfun As New GenFunction
            Dim dt As New DataTable
            Dim collectioBLL As New CollectionBLL
            Dim userColDto As New UserCollectionDto
            Dim cash As Double
            Dim totalDue As Double

            ' The date string is cut to its dd/MM/yyyy part, the same way GetHistory does it.
            ddate = ddate.Substring(0, 10)

            If Not genfun.ConvertToDate(ddate, userColDto.COL_DATE, "dd/MM/yyyy") Then
                Return Nothing
            End If

            userColDto.COL_USER = uscode
            dt = collectioBLL.GetCashColseBills(userColDto)

            If dt.Rows.Count > 0 Then
                cash = 0

                For i As Integer = 0 To dt.Rows.Count - 1
                    cash = IIf(IsDBNull(dt.Rows(i).Item("CASH")), 0, dt.Rows(i).Item("CASH"))
                    totalDue += cash
                Next
            End If

            Return Format(totalDue, "0.00")
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Replaces the repeater items with one row per cash-close record for the footer's chosen user
    ''' and date. Each row has an amount of 0 for the user to fill in, and the record's cash as the
    ''' actual amount. Each row also carries its CMC_SLNO, which sends it through btSave_Click's
    ''' editable-input branch and its verification update.
    ''' </summary>
    Public Sub LoadCashCloseDetails()
        Dim dt As New DataTable
        Dim newdt As New DataTable
        Dim collBll As New CollectionBLL

        Try
            Dim slno As Integer
            Dim collDate As Date
            Dim ctrl As Control
            Dim dr As DataRow

            newdt.Columns.Add("SLNO")
            newdt.Columns.Add("USER")
            newdt.Columns.Add("USER_CODE")
            newdt.Columns.Add("DATE")
            newdt.Columns.Add("AMOUNT")
            newdt.Columns.Add("ACT_AMOUNT")
            newdt.Columns.Add("REMARKS")
            newdt.Columns.Add("CMC_SLNO")
            slno = 1

            ctrl = rptCollection.Controls(rptCollection.Controls.Count - 1).Controls(0)

            ' The footer date is parsed date-only here, without the time suffix that AddRow adds
            ' in detail mode.
            _genfun.ConvertToDate(CType(ctrl.FindControl("txtTo"), HtmlInputText).Value, collDate, "dd/MM/yyyy")
            dt = collBll.GetUserCashCloseDetails(CType(ctrl.FindControl("hdnUserCode"), HtmlInputHidden).Value, collDate)

            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows
                    dr = newdt.NewRow
                    ' Rows are numbered from 1 in the order the records are returned.
                    dr("SLNO") = slno
                    dr("USER") = row.Item("usc_name")
                    dr("USER_CODE") = row.Item("US_COde")
                    dr("DATE") = CType(ctrl.FindControl("txtTo"), HtmlInputText).Value
                    dr("AMOUNT") = 0
                    dr("ACT_AMOUNT") = row.Item("CDN_CASH")
                    ' A non-empty cash-close serial here is what makes btSave_Click read
                    ' txtItemAmount and txtItemRemarks for this row.
                    dr("CMC_SLNO") = row.Item("CMC_SLNO")
                    dr("REMARKS") = ""
                    slno = slno + 1
                    newdt.Rows.Add(dr)
                Next

                rptCollection.DataSource = newdt
                rptCollection.DataBind()

                hdnLoaded.Value = "Y"
                ' The client id suffix _0 targets the first item's amount input, so the user can
                ' start typing straight away.
                _genfun.RunScript(Me, "$('.btnHide').hide();$('#rptCollection_txtItemAmount_0').focus();$('#rptCollection_txtItemAmount_0').select();", True)
            Else
                _genfun.RunScript(Me, "ShowError('Warning','Cash close not found for the selected user.');", False)
                ' With no cash-close records, the existing items stay as they were and focus
                ' returns to the footer amount.
                CType(ctrl.FindControl("txtAmount"), HtmlInputText).Focus()
            End If
            ctrl = Nothing
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Resets to a blank new entry like btnPrint_Click does. It also clears the cash-close loaded
    ''' flag and shows the footer actions again.
    ''' </summary>
    Sub clear()
        hdnLoaded.Value = "N"
        hdnDUS_SLNO.Value = ""
        LoadPageInitData()
        initializeRepeater()
        btnDelete.Visible = False
        btnPrint.Visible = False
        btSave.Visible = True
        _genfun.RunScript(Me, "$('.btnHide').show();", True)
    End Sub

    Protected Sub btnGetCashClose_ServerClick(sender As Object, e As EventArgs) Handles btnGetCashClose.ServerClick
        LoadCashCloseDetails()
    End Sub
    Protected Sub btnClear_ServerClick(sender As Object, e As EventArgs) Handles btnClear.ServerClick
        clear()
    End Sub
End Class
