Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Class Laundry_UniformRequest : Inherits System.Web.UI.Page
    Private _LaundryBLL As New LaundryBLL
    Private _genFun As New GenFunction

    ''' <summary>
    ''' CheckSession runs before anything else, so a signed-out request is redirected to the sign-in
    ''' page with this URL as ReturnUrl. On a postback, the document number and lines are not read
    ''' again here.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFun.CheckSession()
        If Not Page.IsPostBack Then
            Try
                lblDocNo.InnerText = Trim(Request.QueryString("DocNo"))
                fillLines()
            Catch ex As Exception
                ' JavaScriptStringEncode escapes quotes and line breaks in the message, so they
                ' cannot end the single-quoted ShowError argument early. The log line records the
                ' method name and the raw URL beside the exception.
                _genFun.RunScript(Me, "ShowError('Error','" & HttpUtility.JavaScriptStringEncode(ex.Message) & "');", False)
                _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If
    End Sub

    Private Sub fillLines()
        ' Passing DateTime.MinValue for both dates makes DateBound send NULL bounds, so every line
        ' of the document is listed, whatever its reference date. The document number stays as the
        ' trimmed query-string text.
        Dim dt As DataTable = _LaundryBLL.GetDtlsSearchResult_withDepAlias(Trim(Request.QueryString("DocNo")), "uniformRequestHRHOD", DateTime.MinValue, DateTime.MinValue)
        rptLines.DataSource = dt
        rptLines.DataBind()
        ' A document with no lines, such as an unknown DocNo, hides the lines block and shows the
        ' info block instead.
        divLines.Visible = dt.Rows.Count > 0
        infodiv.Visible = dt.Rows.Count = 0
    End Sub

    ''' <summary>Every quantity must be a whole number before any of them is saved.</summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            ' The quantities are gathered first and saved in one call, so a single bad box stops
            ' the save before anything is written.
            Dim quantities As New Dictionary(Of Integer, Integer)
            For Each item As RepeaterItem In rptLines.Items
                Dim qty As Integer
                ' NumberStyles.None accepts digits only, with no sign, decimal point, separator or
                ' inner space. So "5" passes, while "-1", "1.5" and an empty box all throw.
                If Not Integer.TryParse(DirectCast(item.FindControl("txtQuantity"), TextBox).Text.Trim, NumberStyles.None, CultureInfo.InvariantCulture, qty) Then
                    Throw New Exception("Quantity must be a whole number")
                End If
                ' The hidden line number is the key. Assigning through the indexer means a
                ' repeated line number keeps its last quantity instead of raising an error.
                quantities(CInt(DirectCast(item.FindControl("hidLineNo"), HtmlInputHidden).Value)) = qty
            Next
            ' SaveUniformRequestQuantities updates all the lines in one transaction, so either
            ' every quantity is stored or none is.
            _LaundryBLL.SaveUniformRequestQuantities(Trim(Request.QueryString("DocNo")), quantities)
            ' The lines are re-read after the save, so the page shows the stored quantities rather
            ' than what was typed.
            fillLines()
            lblMessage.InnerText = "Saved."
        Catch ex As Exception
            _genFun.RunScript(Me, "ShowError('Error','" & HttpUtility.JavaScriptStringEncode(ex.Message) & "');", False)
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
