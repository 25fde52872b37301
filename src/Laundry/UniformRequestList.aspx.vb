' Searches uniform requests by date range, HR/HOD name and document number, and shows one summary
' row per document in a repeater, with HR and HOD counts above it. Page_Load sets the date range
' on the first visit, and each search button runs fillGrid. fillGrid fetches rows through
' LaundryBLL, folds them into one row per document with combineDeptEmployee, then fills in each
' row's HR/HOD name from its employee code. The hidden date fields carry the chosen range across
' postbacks and are copied into the visible date boxes at the start of every load, so code that
' changes the range must set both. Errors are logged, not rethrown; fillGrid also shows them in
' the browser.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text


Partial Class Laundry_UniformRequestList : Inherits System.Web.UI.Page
    Private _LaundryBLL As New LaundryBLL
    ''' <summary>
    ''' Holds the latest search result; fillGrid replaces it on each call and reads the summary
    ''' counts from it.
    ''' </summary>
    Private _dt As New DataTable
    ''' <summary>
    ''' Reused for each document inside combineDeptEmployee to hold that document's detail rows.
    ''' </summary>
    Private _dtNew As New DataTable
    Private _genFun As New GenFunction
    Dim RefProcessdate As DateTime
    Dim EntryProcessdate As DateTime
    ''' <summary>
    ''' Role filter passed to the search. It stays empty unless a name is typed, in which case it
    ''' becomes "HR" or "HOD" from the search radio buttons; each request gets a new page instance,
    ''' so it starts empty again.
    ''' </summary>
    Dim HRorHOD As String = ""
    Dim nameHRorHOD As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFun.CheckSession()

        ' Runs on every load, postbacks included, and before any click handler, so fillGrid always
        ' searches with the range kept in the hidden fields.
        txtFRMdate.Value = hidFrmDate.Value
        txtTOdate.Value = hidToDate.Value

        If Not Page.IsPostBack Then
            Try

                txtDateSearch.Value = ""
                TXTdateEntrySearch.Value = ""
                txtdocSearchNo.Value = ""
                txtHRHODSearch.Value = ""

                ' Name search defaults to HR, matching the placeholder set next.
                RDBhrSearch.Checked = True
                txtHRHODSearch.Attributes("placeholder") = "HR Name"

                txtTOdate.Value = _genFun.GetDateString(Now.Date, "dd/MM/yyyy")
                ' Backdays setting for the session's HoCode; it is negated so that, say, 30 gives
                ' a From date 30 days before today.
                Dim n As Integer = _LaundryBLL.GetLaundryQueryBackdays(Trim(Session("HoCode")))
                n = -1 * n
                txtFRMdate.Value = _genFun.GetDateString(Now.Date.AddDays(n), "dd/MM/yyyy")
                hidFrmDate.Value = txtFRMdate.Value
                hidToDate.Value = txtTOdate.Value
                'open tab default
                fillGrid()
                txtDateSearch.Focus()
                _genFun.RunScript(Me, "resizeDiv();", True)

            Catch ex As Exception

                Dim _general As New GenFunction
                _general.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try

        End If
    End Sub

    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        fillGrid()
    End Sub

    ''' <summary>
    ''' If both radios raise the event in one postback, only the one now checked acts, so the
    ''' placeholder reset runs once per switch.
    ''' </summary>
    Protected Sub RDBhrSearch_CheckedChanged(sender As Object, e As EventArgs) Handles RDBhrSearch.CheckedChanged
        Try
            If RDBhrSearch.Checked Then
                inittxtHRHODsearch()
            End If
        Catch ex As Exception
            Dim _general As New GenFunction
            _general.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub RDBhodSearch_CheckedChanged(sender As Object, e As EventArgs) Handles RDBhodSearch.CheckedChanged
        Try
            If RDBhodSearch.Checked Then
                inittxtHRHODsearch()
            End If
        Catch ex As Exception
            Dim _general As New GenFunction
            _general.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Private Sub fillGrid()
        Try
            Dim frmDate As DateTime
            ' An empty box leaves the date at DateTime's default value, which is passed to the
            ' search as is. Text that fails dd/MM/yyyy parsing throws and ends in the Catch below,
            ' which shows the message to the user.
            If txtFRMdate.Value <> "" Then
                If Not _genFun.ConvertToDate(txtFRMdate.Value, frmDate, "dd/MM/yyyy") Then
                    Throw New Exception("Invalid Transaction Date")
                End If
            End If
            Dim ToDate As DateTime

            If txtTOdate.Value <> "" Then
                If Not _genFun.ConvertToDate(txtTOdate.Value, ToDate, "dd/MM/yyyy") Then
                    Throw New Exception("Invalid Transaction Date")
                End If
            End If


            If txtHRHODSearch.Value <> "" Then
                If RDBhrSearch.Checked Then
                    HRorHOD = "HR"
                    nameHRorHOD = txtHRHODSearch.Value
                Else
                    HRorHOD = "HOD"
                    nameHRorHOD = txtHRHODSearch.Value
                End If
            End If
            ' Val reads only the leading number of the document box, so an empty box or
            ' non-numeric text gives 0, and "12ab" gives 12.
            _dt = _LaundryBLL.GetSearchGridUniformRequestHRHOD(frmDate, ToDate, HRorHOD, nameHRorHOD, CInt(Val(txtdocSearchNo.Value)))

            ' Filter for the HR/HOD summary tab, set by rdbHr/rdbHod, which are separate from the
            ' search radios. With neither checked it stays empty and Select returns all combined
            ' rows; the script marks the matching tab as active.
            Dim Swhere As New StringBuilder
            If rdbHr.Checked Then
                If Swhere.Length > 0 Then
                    Swhere.Append(" and HRHOD='HR'")
                Else
                    Swhere.Append(" HRHOD='HR'")
                End If
                _genFun.RunScript(Me, "$('.HrSub').addClass('SummaryActive');", True)
            ElseIf rdbHod.Checked Then
                If Swhere.Length > 0 Then
                    Swhere.Append(" and HRHOD='HOD'")
                Else
                    Swhere.Append(" HRHOD='HOD'")
                End If
                _genFun.RunScript(Me, "$('.HodSub').addClass('SummaryActive');", True)
            End If

            ' Counts come from the unfiltered search rows, so they do not change with the selected
            ' tab, and they count source rows, which can exceed the documents shown when a
            ' document has several rows.
            divHod.InnerText = _dt.Select("HRHOD='HOD'").Count
            divHr.InnerText = _dt.Select("HRHOD='HR'").Count
            divtotReq.InnerText = _dt.Rows.Count
            If IsNothing(_dt) Then
                rptIssueList.DataSource = _dt
                rptIssueList.DataBind()
                infodiv.Visible = True
            Else
                If _dt.Rows.Count > 0 Then
                    ' Binds an array of DataRows taken from the combined table rather than the
                    ' table itself; the filter tests the HRHOD value copied from each document's
                    ' first row.
                    rptIssueList.DataSource = combineDeptEmployee(_dt).Select(Swhere.ToString)
                    rptIssueList.DataBind()

                    '#================ finding HRHODcode and display HRHODname
                    If rptIssueList.Items.Count > 0 Then
                        Dim HRHODcode As String
                        With rptIssueList
                            ' Each item's HR/HOD code is read from its hidden field and resolved
                            ' to a name with one LaundryBLL call per row; the name goes to both
                            ' the hidden field and the visible label.
                            For Idx As Integer = 0 To (rptIssueList.Items.Count - 1)
                                HRHODcode = DirectCast(.Items(Idx).FindControl("hiHRHODCode"), HtmlInputHidden).Value
                                DirectCast(.Items(Idx).FindControl("hiHRHODname"), HtmlInputHidden).Value = _LaundryBLL.GetEmpNameVIAempCode(HRHODcode)
                                DirectCast(.Items(Idx).FindControl("LBLHRHODname"), Label).Text = DirectCast(.Items(Idx).FindControl("hiHRHODname"), HtmlInputHidden).Value
                            Next
                        End With
                    End If
                    divRpt.Visible = True
                    infodiv.Visible = False
                Else
                    rptIssueList.DataSource = _dt
                    rptIssueList.DataBind()
                    infodiv.Visible = True
                End If
            End If
        Catch ex As Exception
            ' JavaScriptStringEncode keeps quotes and line breaks in the message from ending the
            ' single-quoted script string.
            _genFun.RunScript(Me, "ShowError('Error','" & HttpUtility.JavaScriptStringEncode(ex.Message) & "');", False)
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for DBNull. When the trimmed text is longer than 16 characters it returns the
    ''' first 16 characters of the untrimmed text, so leading spaces count toward the 16; otherwise
    ''' the value comes back unchanged.
    ''' </summary>
    Protected Function TrimString(ByVal Val) As String
        If IsDBNull(Val) Then
            TrimString = ""
        ElseIf Val.ToString.Trim.Length > 16 Then
            TrimString = Val.ToString.Substring(0, 16)
        Else
            TrimString = Val
        End If
    End Function

    ''' <summary>
    ''' Called when a search radio becomes checked: it swaps the placeholder, then queues client
    ''' scripts that clear, focus and click the name box.
    ''' </summary>
    Public Sub inittxtHRHODsearch()
        Try
            If RDBhrSearch.Checked Then
                txtHRHODSearch.Attributes("placeholder") = "HR Name"
            Else
                txtHRHODSearch.Attributes("placeholder") = "HOD Name"
            End If
            _genFun.RunScript(Me, "$('#" & txtHRHODSearch.ClientID & "').val('');", False)
            _genFun.RunScript(Me, "$('#" & txtHRHODSearch.ClientID & "').focus();", False)
            _genFun.RunScript(Me, "$('#" & txtHRHODSearch.ClientID & "').click();", False)
        Catch ex As Exception
            Dim _general As New GenFunction
            _general.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#Region "DATA tABLE COMBINE"
    ''' <summary>
    ''' Folds the search rows into one row per document. Header fields come from the document's
    ''' first source row, while department and employee names come from a separate detail query,
    ''' rendered as HTML spans and cut to two names plus a count. Documents whose detail query
    ''' returns no rows are left out. The columns are added without a type, so they hold strings.
    ''' </summary>
    Function combineDeptEmployee(ByRef _dt As DataTable) As DataTable
        Dim dt As DataTable = New DataTable
        Dim dt1 As DataTable
        dt.Columns.Add("DocNo")
        dt.Columns.Add("HRHOD")
        dt.Columns.Add("HRHODname")
        dt.Columns.Add("NoDepartments")
        dt.Columns.Add("NoEmployees")
        dt.Columns.Add("NoUniformTypes")
        dt.Columns.Add("TotalUniforms")
        dt.Columns.Add("ReferenceDate")
        dt.Columns.Add("EntryDate")

        Dim dr As DataRow
        ' Sorting the default view and taking distinct DocNo values gives each document once, in
        ' ascending DocNo order; the sort stays set on the passed table's DefaultView.
        Dim dv As DataView = _dt.DefaultView
        dv.Sort = "DocNo ASC"
        dt1 = dv.ToTable(True, "DocNo")
        For i As Integer = 0 To dt1.Rows.Count - 1
            Dim dtMain As New DataTable
            If _dt.Select("DocNo='" & Trim(dt1.Rows(i)(0)) & "'").Count > 0 Then
                dtMain = _dt.Select("DocNo='" & Trim(dt1.Rows(i)("DocNo")) & "'").CopyToDataTable
            End If

            ' Detail rows for one document: column 2 is the department text, column 3 its tooltip,
            ' and column 4 the employee name, used as both text and tooltip.
            _dtNew = _LaundryBLL.GetDtlsSearchResult_withDepAlias(Trim(dt1.Rows(i)("DocNo")), "uniformRequestHRHOD", DateTime.MinValue, DateTime.MinValue)
            Dim nameDepart As String = ""
            Dim nameEmployee As String = ""
            If _dtNew.Rows.Count > 0 Then

                Dim j As Integer
                For j = 0 To _dtNew.Rows.Count - 1
                    ' A repeat is skipped when its encoded text is already the whole text of a span.
                    If Not nameDepart.Contains(">" & HttpUtility.HtmlEncode(Trim(_dtNew.Rows(j)(2))) & "</span>") Then
                        nameDepart = nameDepart + "<span style='cursor:default;' title='" + HttpUtility.HtmlEncode(Trim(_dtNew.Rows(j)(3))) & "'>" + HttpUtility.HtmlEncode(Convert.ToString(_dtNew.Rows(j)(2))) + "</span>, "
                    End If
                    If Not nameEmployee.Contains(">" & HttpUtility.HtmlEncode(Trim(_dtNew.Rows(j)(4))) & "</span>") Then
                        nameEmployee = nameEmployee + "<span style='cursor:default;'  title='" + HttpUtility.HtmlEncode(Trim(_dtNew.Rows(j)(4))) & "'>" + HttpUtility.HtmlEncode(Convert.ToString(_dtNew.Rows(j)(4))) + "</span>, "
                    End If
                Next

                ' Drops the trailing separator, so "<span>A</span>, <span>B</span>, " becomes
                ' "<span>A</span>, <span>B</span>", which then splits on the commas into two
                ' pieces.
                nameDepart = nameDepart.Trim.TrimEnd(",")
                nameEmployee = nameEmployee.Trim.TrimEnd(",")
                Dim DepartArr = nameDepart.Split(",")
                Dim EmployeeArr = nameEmployee.Split(",")

                nameDepart = ""
                ' With two or more names, only the first two are kept, followed by the total. For
                ' departments A, B and C the result is the spans for A and B, then " ....[3
                ' No(s)]"; with exactly two, both show with "[2 No(s)]". A single name gets " [1
                ' No(s)]".
                If DepartArr.Length > 1 Then
                    For idx As Integer = 0 To 1
                        nameDepart = nameDepart + DepartArr(idx) + ","
                    Next
                    nameDepart = nameDepart.Trim.TrimEnd(",")
                    nameDepart = nameDepart & " ....[" & DepartArr.Length.ToString & " No(s)]"
                ElseIf DepartArr.Length > 0 Then
                    For idx As Integer = 0 To DepartArr.Length - 1
                        nameDepart = nameDepart + DepartArr(idx) + ","
                    Next
                    nameDepart = nameDepart.Trim.TrimEnd(",")
                    nameDepart = nameDepart & " [" & DepartArr.Length.ToString & " No(s)]"
                Else
                    nameDepart = ""
                End If
                nameEmployee = ""
                If EmployeeArr.Length > 1 Then
                    For idx As Integer = 0 To 1
                        nameEmployee = nameEmployee + EmployeeArr(idx) + ","
                    Next
                    nameEmployee = nameEmployee.Trim.TrimEnd(",")
                    ' Unlike the department text, no space comes before the dots here.
                    nameEmployee = nameEmployee & "....[" & EmployeeArr.Length.ToString & " No(s)]"
                ElseIf EmployeeArr.Length > 0 Then
                    For idx As Integer = 0 To EmployeeArr.Length - 1
                        nameEmployee = nameEmployee + EmployeeArr(idx) + ","
                    Next
                    nameEmployee = nameEmployee.Trim.TrimEnd(",")
                    nameEmployee = nameEmployee & " [" & EmployeeArr.Length.ToString & " No(s)]"
                Else
                    nameEmployee = ""
                End If

                dr = dt.NewRow()
                dr("DocNo") = Trim(dt1.Rows(i)(0))
                dr("NoDepartments") = nameDepart
                dr("NoEmployees") = nameEmployee
                dr("HRHOD") = dtMain.Rows(0)("HRHOD")
                dr("HRHODname") = dtMain.Rows(0)("HRHODname")
                dr("NoUniformTypes") = dtMain.Rows(0)("NoUniformTypes")
                dr("TotalUniforms") = dtMain.Rows(0)("TotalUniforms")
                dr("ReferenceDate") = dtMain.Rows(0)("ReferenceDate")
                dr("EntryDate") = dtMain.Rows(0)("EntryDate")
                dt.Rows.Add(dr)
            End If
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Removes the last 10 characters when the text is longer than 10, so a 15-character string
    ''' returns its first 5; strings of 10 characters or fewer come back unchanged.
    ''' </summary>
    Private Function trim_tenChar(str As String) As String
        If str.Length > 10 Then
            trim_tenChar = str.Substring(0, str.Length - 10)
        Else
            trim_tenChar = str
        End If
    End Function
#End Region

    ''' <summary>
    ''' Runs the same search as btnSearch, reading the current filters afresh.
    ''' </summary>
    Protected Sub btnSearchDate_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearchDate.ServerClick
        fillGrid()
    End Sub

    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        txtHRHODSearch.Value = ""
        txtHRHODActiveListSearch.Value = ""
        txtHRHODHideListSearch.Value = ""
        txtdocSearchNo.Value = ""
        ' The hidden fields must be reset along with the visible boxes, since the next load copies
        ' the hidden values over the visible ones.
        hidFrmDate.Value = DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        hidToDate.Value = DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        txtFRMdate.Value = DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        txtTOdate.Value = DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        infodiv.Visible = True
        txtHRHODActiveListSearch.Value = ""
        txtHRHODHideListSearch.Value = ""

        ' Unbinds the list instead of searching again, so the grid stays empty until the next
        ' search.
        rptIssueList.DataSource = Nothing
        rptIssueList.DataBind()
    End Sub

End Class
