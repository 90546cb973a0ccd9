''' <summary>The jobs of the expense-group page, tried on the running page as a user would.</summary>
Public Class ExpenseMaterialTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh Browser with its own
    ''' session cookie.
    ''' </summary>
    Private ReadOnly page As New Browser

    ''' <summary>
    ''' Runs before each test, so no test sees groups or links left by another.
    ''' </summary>
    Public Sub New()
        ' Material and product groups come from the schema's seed; expense groups each test makes itself.
        Browser.Db("DELETE FROM expensegroupname; DELETE FROM expensematerialgroup; DELETE FROM expenseproductgroup")
    End Sub

    ''' <summary>
    ''' Group 1 has Ordering 2 and the other-products flag, with material group 1 and P01. Group 2
    ''' has Ordering 1, with material group 3 and P02. The listing therefore shows group 2 first.
    ''' </summary>
    Private Shared Sub TwoGroupsWithLinks()
        Browser.Db("INSERT INTO expensegroupname VALUES (1, 'ค่าน้ำ', 1, 2), (2, 'ค่าไฟ', 0, 1);" &
            "INSERT INTO expensematerialgroup VALUES (1, 1), (2, 3); INSERT INTO expenseproductgroup VALUES (1, 'P01'), (2, 'P02')")
    End Sub

    ''' <summary>
    ''' The fields are typed after pressing ImgInsert, because that press brings back an emptied
    ''' popup and the values typed before it are replaced.
    ''' </summary>
    Private Sub StartInsert(ByVal name As String, ByVal ordering As String)
        page.Press("ImgInsert")
        page.Type("TxtExpenseGroupName", name)
        page.Type("TxtOrdering", ordering)
    End Sub

    <Fact>
    Public Sub OpeningListsTheGroupsByOrderingAndFillsTheCheckLists()
        TwoGroupsWithLinks()
        page.Open()
        ' Each row reads name, flag and ordering, in Ordering order.
        Assert.Equal({"ค่าไฟ 0 1", "ค่าน้ำ 1 2"}, page.Rows())
        Assert.False(page.PopupOpen("Pnl1"))
        For Each list In {"CkblMaterialInser", "CkbMaterialEdit"}
            Assert.Equal({"เนื้อสัตว์", "ผัก", "เครื่องปรุง"}, page.Items(list))
        Next
        For Each list In {"CkbProducts", "CKLProductEdit"}
            Assert.Equal({"อาหาร", "เครื่องดื่ม", "ของหวาน"}, page.Items(list))
        Next
    End Sub

    <Fact>
    Public Sub WithNoGroupTheInsertPopupOpensByItself()
        page.Open()
        Assert.Empty(page.Rows())
        ' With no groups at all, the insert popup is already open on first load.
        Assert.True(page.PopupOpen("Pnl1"))
    End Sub

    <Fact>
    Public Sub AddingSavesTheGroupWithItsLinksAndClosesThePopup()
        TwoGroupsWithLinks()
        page.Open()
        page.Type("TxtExpenseGroupName", "เก่า")
        page.Tick("CkblMaterialInser", "ผัก")
        ' Text and ticks entered before ImgInsert are cleared by the press, as the next three
        ' asserts check.
        page.Press("ImgInsert")
        Assert.True(page.PopupOpen("Pnl1"))
        Assert.Equal("", page.Value("TxtExpenseGroupName"))
        Assert.Empty(page.Items("CkblMaterialInser", True))

        page.Type("TxtExpenseGroupName", "ค่าอาหาร")
        page.Type("TxtOrdering", "3")
        page.Tick("CkblMaterialInser", "เนื้อสัตว์", "ผัก")
        page.Tick("CkbProducts", "ของหวาน")
        page.Press("BtnInsert")
        Assert.Equal({"ค่าไฟ 0 1", "ค่าน้ำ 1 2", "ค่าอาหาร 0 3"}, page.Rows())
        Assert.False(page.PopupOpen("Pnl1"))

        ' The nested grids are filled only for a row that has been expanded.
        page.Press(page.RowButton("ค่าอาหาร", "ImgSearch"))
        Assert.Equal({"เนื้อสัตว์", "ผัก"}, page.Nested("ค่าอาหาร", "GvMaterial"))
        Assert.Equal({"ของหวาน"}, page.Nested("ค่าอาหาร", "GvProducts"))
    End Sub

    <Fact>
    Public Sub ExpandingShowsTheLinksAndASecondClickHidesThem()
        TwoGroupsWithLinks()
        page.Open()
        page.Press(page.RowButton("ค่าน้ำ", "ImgSearch"))
        Assert.Equal({"เนื้อสัตว์"}, page.Nested("ค่าน้ำ", "GvMaterial"))
        Assert.Equal({"อาหาร"}, page.Nested("ค่าน้ำ", "GvProducts"))
        Assert.Contains("menu_minus.gif", page.Row("ค่าน้ำ"))
        Assert.Empty(page.Nested("ค่าไฟ", "GvMaterial"))

        ' The same button toggles, so a second press empties both nested grids.
        page.Press(page.RowButton("ค่าน้ำ", "ImgSearch"))
        Assert.Empty(page.Nested("ค่าน้ำ", "GvMaterial"))
        Assert.Empty(page.Nested("ค่าน้ำ", "GvProducts"))
        Assert.Contains("menu_plus.gif", page.Row("ค่าน้ำ"))
    End Sub

    <Fact>
    Public Sub EditingFillsThePopupAndSavesTheGroupWithNewLinks()
        TwoGroupsWithLinks()
        page.Open()
        page.Press(page.RowButton("ค่าน้ำ", "ImgUpdate"))
        Assert.True(page.PopupOpen("Pnl2"))
        Assert.Equal("ค่าน้ำ", page.Value("TxtExpenseNameEdit"))
        ' A radio list posts the value of its checked item, so "1" means the flag is set.
        Assert.Equal("1", page.Value("RbtnOtherProductEdit"))
        Assert.Equal("2", page.Value("TxtOrderingEdit"))
        Assert.Equal({"เนื้อสัตว์"}, page.Items("CkbMaterialEdit", True))
        Assert.Equal({"อาหาร"}, page.Items("CKLProductEdit", True))

        page.Type("TxtExpenseNameEdit", "ค่าน้ำประปา")
        ' Ordering 0 moves the edited group ahead of the group with Ordering 1. The row also stays
        ' expanded after saving.
        page.Type("TxtOrderingEdit", "0")
        page.Tick("CkbMaterialEdit", "ผัก")
        page.Tick("CKLProductEdit", "ของหวาน")
        page.Press("BtnUpdate")
        Assert.False(page.PopupOpen("Pnl2"))
        Assert.Equal({"ค่าน้ำประปา 1 0", "ค่าไฟ 0 1"}, page.Rows())
        Assert.Contains("menu_minus.gif", page.Row("ค่าน้ำประปา"))
        Assert.Equal({"ผัก"}, page.Nested("ค่าน้ำประปา", "GvMaterial"))
        Assert.Equal({"ของหวาน"}, page.Nested("ค่าน้ำประปา", "GvProducts"))
    End Sub

    <Fact>
    Public Sub DeletingRemovesTheGroupAndItsLinks()
        TwoGroupsWithLinks()
        page.Open()
        page.Press(page.RowButton("ค่าไฟ", "ImgDelete"))
        Assert.Equal({"ค่าน้ำ 1 2"}, page.Rows())
        ' Db prints columns separated by tabs, so they are turned into spaces before comparing
        ' with "0 0".
        Assert.Equal("0 0", Browser.Db("SELECT (SELECT COUNT(*) FROM expensematerialgroup WHERE PMGroupID = 2), (SELECT COUNT(*) FROM expenseproductgroup WHERE PMGroupID = 2)").Replace(vbTab, " "))
    End Sub

    ''' <summary>Saving with an empty name, then with an empty ordering, alerts each time and keeps the popup open.</summary>
    Private Sub AssertEmptyFieldsAlert(ByVal nameBox As String, ByVal orderingBox As String, ByVal button As String, ByVal popup As String)
        page.Type(nameBox, "")
        page.Type(orderingBox, "3")
        page.Press(button)
        ' The name is checked first, and its alert appears while the ordering holds a valid value.
        Assert.Contains("alert('กรุณากรอกชื่อกลุ่ม ')", page.Html)
        page.Type(nameBox, "ค่าอาหาร")
        page.Type(orderingBox, "")
        page.Press(button)
        Assert.Contains("alert('กรุณากรอกหมายเลขจัดเรียง ')", page.Html)
        Assert.True(page.PopupOpen(popup))
    End Sub

    <Fact>
    Public Sub AnEmptyNameOrOrderingAlertsAndSavesNothing()
        TwoGroupsWithLinks()
        page.Open()
        page.Press("ImgInsert")
        AssertEmptyFieldsAlert("TxtExpenseGroupName", "TxtOrdering", "BtnInsert", "Pnl1")
        page.Press(page.RowButton("ค่าไฟ", "ImgUpdate"))
        AssertEmptyFieldsAlert("TxtExpenseNameEdit", "TxtOrderingEdit", "BtnUpdate", "Pnl2")
        ' Both failed saves leave the seeded rows exactly as they were.
        Assert.Equal("ค่าไฟ 0 1" & vbLf & "ค่าน้ำ 1 2", Browser.Db("SELECT PMGroupName, OtherProduct, Ordering FROM expensegroupname ORDER BY Ordering").Replace(vbTab, " "))
    End Sub

    <Fact>
    Public Sub ASecondOtherProductsGroupClearsTheFirstOnesFlag()
        TwoGroupsWithLinks()
        page.Open()
        StartInsert("ค่าอาหาร", "3")
        page.Type("RbtnOtherProductInsert", "1")
        page.Press("BtnInsert")
        ' Saving a new flagged group clears the flag that group 1 held.
        Assert.Equal({"ค่าไฟ 0 1", "ค่าน้ำ 0 2", "ค่าอาหาร 1 3"}, page.Rows())
    End Sub

    <Fact>
    Public Sub AProductGroupLinkedToAnotherGroupIsNotLinkedAgain()
        TwoGroupsWithLinks()
        page.Open()
        StartInsert("ค่าอาหาร", "3")
        ' The first label is the product group seeded as P01, which group 1 already holds, so only
        ' the second one is linked.
        page.Tick("CkbProducts", "อาหาร", "ของหวาน")
        page.Press("BtnInsert")
        page.Press(page.RowButton("ค่าอาหาร", "ImgSearch"))
        Assert.Equal({"ของหวาน"}, page.Nested("ค่าอาหาร", "GvProducts"))
    End Sub

    <Fact>
    Public Sub AFailureOfTheDataLayerIsShownInLblError()
        page.Open()
        ' 101 characters is longer than the name column accepts, as the expected message shows.
        page.Type("TxtExpenseGroupName", New String("ก"c, 101))
        page.Type("TxtOrdering", "1")
        page.Press("BtnInsert")
        Assert.Contains("Data too long", page.ErrorText())
        ' After the error the popup stays open and no row is written.
        Assert.True(page.PopupOpen("Pnl1"))
        Assert.Equal("0", Browser.Db("SELECT COUNT(*) FROM expensegroupname"))
    End Sub
End Class
