Imports System.Globalization

''' <summary>The list's jobs, through the running page, against the sample rows of a fresh database.</summary>
Public Class UniformRequestListTests
    Private Const Page As String = "/Laundry/UniformRequestList.aspx"

    ''' <summary>
    ''' Gives the date that many days before today in dd/MM/yyyy form, the form the page shows. For
    ''' example, Day(0) is today and Day(7) is a week back.
    ''' </summary>
    Private Shared Function Day(ByVal back As Integer) As String
        Return DateTime.Today.AddDays(-back).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub OpeningWithoutSignInLeadsToSignInThenToThePage()
        Dim b As New Browser
        b.Open(Page)
        Assert.EndsWith("/Login.aspx", b.Url.AbsolutePath)
        b.Post("txtUserCode", "U1", "txtHoCode", "H01", "btnSignIn", "Sign in")
        Assert.Equal(Page, b.Url.AbsolutePath)
        Assert.Contains("Requested by HR", b.Html)
    End Sub

    <Fact>
    Public Sub OpeningListsTheBackDaysRangeWithNamesDepartmentsEmployeesAndCounts()
        Dim b = Browser.SignedIn(Page)
        ' The opening range runs from seven back days before today up to today, going by the
        ' sample hospital's setting.
        Assert.Equal(Day(7), b.Input("txtFRMdate"))
        Assert.Equal(Day(0), b.Input("txtTOdate"))
        Assert.Equal({"1", "2", "3"}, b.Docs())
        ' The tiles count one HR request, two HOD requests and three in total.
        Assert.Equal({"1", "2", "3"}, {b.Text("divHr"), b.Text("divHod"), b.Text("divtotReq")})
        Dim row1 As String() = b.Cells("1")
        Assert.Equal({"1", "1", "HR"}, row1.Take(3))
        Assert.Contains(">Anita Thomas<", row1(3))
        Assert.StartsWith("<span style='cursor:default;' title='Intensive Care Unit'>ICU</span>, <span style='cursor:default;' title='Operation Theatre'>OT</span> ....[2 No(s)]", row1(4))
        ' Rahul Menon has two uniform types on this request and counts once among its three employees.
        Assert.EndsWith(">Rahul Menon</span>, <span style='cursor:default;'  title='Joseph Mathew'>Joseph Mathew</span>....[3 No(s)]", row1(5))
        ' Cells 6 to 9 follow the list query's order: two uniform types, eight uniforms in total,
        ' the reference date two days back and the entry date one day back.
        Assert.Equal({"2", "8", Day(2), Day(1)}, row1.Skip(6).Take(4))
        Assert.Contains(">ICU</span> [1 No(s)]", b.Html)
        Assert.DoesNotContain("No Data Found !", b.Html)
    End Sub

    <Fact>
    Public Sub ShowListsTheChosenRangeAndRefusesAnUnparsableDate()
        Dim b = Browser.SignedIn(Page)
        ' Setting __EVENTTARGET to the button's full name imitates the postback its script would
        ' make. The range of 25 to 15 days back finds only document 4, which lies outside the
        ' opening week.
        b.Post("__EVENTTARGET", Browser.P & "btnSearchDate", "$hidFrmDate", Day(25), "$hidToDate", Day(15))
        Assert.Equal({"4"}, b.Docs())
        Assert.Equal(Day(25), b.Input("txtFRMdate"))
        ' Only the end date changes, because the start date carries over from the returned page.
        ' February 31 fails the exact parse, so the page refuses the range.
        b.Post("__EVENTTARGET", Browser.P & "btnSearchDate", "$hidToDate", "31/02/2026")
        Assert.Contains("ShowError('Error','Invalid Transaction Date');", b.Html)
    End Sub

    <Fact>
    Public Sub SearchByRequesterTypeNameAndDocNo()
        Dim b = Browser.SignedIn(Page)
        ' The requester-type radio is set to HOD and the name is matched on a fragment. The same
        ' fragment under HR finds nothing, which shows the type and the name filter together.
        b.Post("$NSD", "RDBhodSearch", "$txtHRHODSearch", "math", "$btnSearch", "Search")
        Assert.Equal({"3"}, b.Docs())
        b.Post("$NSD", "RDBhrSearch", "$txtHRHODSearch", "math", "$btnSearch", "Search")
        Assert.Empty(b.Docs())
        Assert.Contains("No Data Found !", b.Html)
        ' With the name box emptied, the document number alone finds document 2, an HOD request,
        ' even though the HR radio is still chosen.
        b.Post("$txtHRHODSearch", "", "$txtdocSearchNo", "2", "$btnSearch", "Search")
        Assert.Equal({"2"}, b.Docs())
    End Sub

    <Fact>
    Public Sub SwitchingRequesterTypeSetsThePlaceholderAndEmptiesTheNameBox()
        Dim b = Browser.SignedIn(Page)
        ' Posting with the radio as event target imitates its automatic postback. The page answers
        ' with a new placeholder and a script that empties the name box.
        b.Post("__EVENTTARGET", Browser.P & "RDBhodSearch", "$NSD", "RDBhodSearch")
        Assert.Equal("HOD Name", b.Input("txtHRHODSearch", "placeholder"))
        Assert.Contains("$('#ctl00_ContentPlaceHolder1_txtHRHODSearch').val('');", b.Html)
        b.Post("__EVENTTARGET", Browser.P & "RDBhrSearch", "$NSD", "RDBhrSearch")
        Assert.Equal("HR Name", b.Input("txtHRHODSearch", "placeholder"))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheSearchAndTheListAndSetsBothDatesToToday()
        Dim b = Browser.SignedIn(Page)
        ' After Clear, both dates are today and no sample request falls on today, so the list is
        ' empty.
        b.Post("$txtHRHODSearch", "Anita", "$txtdocSearchNo", "1", "$btnClear", "Clear")
        Assert.Equal({"", "", Day(0), Day(0), Day(0)}, {b.Input("txtHRHODSearch"), b.Input("txtdocSearchNo"), b.Input("txtFRMdate"), b.Input("txtTOdate"), b.Input("hidFrmDate")})
        Assert.Empty(b.Docs())
        Assert.Contains("No Data Found !", b.Html)
    End Sub

    <Fact>
    Public Sub SummaryTileListsOnlyItsTypeWhileTheCountsStayThoseOfAll()
        Dim b = Browser.SignedIn(Page)
        ' The summary tile filters the list to HOD requests, documents 2 and 3, while the counts
        ' still cover all three. A script marks the chosen tile active.
        b.Post("$Summery", "rdbHod", "$btnSearch", "Search")
        Assert.Equal({"2", "3"}, b.Docs())
        Assert.Equal({"1", "2", "3"}, {b.Text("divHr"), b.Text("divHod"), b.Text("divtotReq")})
        Assert.Contains("$('.HodSub').addClass('SummaryActive');", b.Html)
        b.Post("$Summery", "rdbHr", "$btnSearch", "Search")
        Assert.Equal({"1"}, b.Docs())
        b.Post("$Summery", "rdbTotal", "$btnSearch", "Search")
        Assert.Equal({"1", "2", "3"}, b.Docs())
    End Sub
End Class
