''' <summary>Editing a request's quantities, through the running pages.</summary>
Public Class UniformRequestTests

    <Fact>
    Public Sub ASavedQuantityShowsInTheListsTotal()
        ' SignedIn opens the page, is redirected to sign in, and comes back to this document by
        ' its ReturnUrl.
        Dim b = Browser.SignedIn("/Laundry/UniformRequest.aspx?DocNo=2")
        Assert.Contains("Priya Nair", b.Html)
        ' The first quantity box's generated name is found in the markup. Cell 7 is the list's
        ' total of uniforms, so 7 is the new 5 plus the document's other quantities.
        b.Post(Regex.Match(b.Html, "name=""([^""]*txtQuantity)""").Groups(1).Value, "5", "$btnSave", "Save")
        Assert.Contains("Saved.", b.Html)
        b.Open("/Laundry/UniformRequestList.aspx")
        Assert.Equal("7", b.Cells("2")(7))
    End Sub

    <Fact>
    Public Sub AQuantityThatIsNotAWholeNumberIsRefusedAndNothingIsSaved()
        Dim b = Browser.SignedIn("/Laundry/UniformRequest.aspx?DocNo=3")
        Dim quantities As String() = Regex.Matches(b.Html, "name=""([^""]*txtQuantity)""").Select(Function(m) m.Groups(1).Value).ToArray()
        ' The empty second box fails the whole-number check, so the first box's 9 is not saved
        ' either and the total stays 10.
        b.Post(quantities(0), "9", quantities(1), "", "$btnSave", "Save")
        Assert.Contains("ShowError('Error','Quantity must be a whole number');", b.Html)
        b.Open("/Laundry/UniformRequestList.aspx")
        Assert.Equal("10", b.Cells("3")(7))
        b.Open("/Laundry/UniformRequest.aspx?DocNo=99")
        Assert.Contains("No Data Found !", b.Html)
    End Sub
End Class
