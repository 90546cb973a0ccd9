' Code-behind for a page that manages expense groups, each linked to material groups and product
' groups. Page_Load opens the shared connection and, on first load only, fills the insert and edit
' checkbox lists and the main grid. The field index numbers each bound grid row, and the row image
' buttons pass that number back through TabIndex to pick the row in Rows and DataKeys. Inserting,
' editing and deleting go through ClsSQL calls on objCnn. The edit dialog gets the chosen group's
' ID from the session, where ImgUpdate_Click stores it before opening the dialog.
Imports System.Data.Odbc
Imports System.Data
Imports POSMySQL
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls

Partial Class Expense_ExpenseMaterial
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' The connection is assigned on every request in Page_Load and closed in Page_Unload, so every
    ''' handler on this page uses it between those two events.
    ''' </summary>
    Private objCnn As OdbcConnection = New OdbcConnection
    Private getCnn As POSMySQL.POSControl.CDBUtil = New POSMySQL.POSControl.CDBUtil
    Private getInfo As ClsSQLForWeb.ClsSQL = New ClsSQLForWeb.ClsSQL

    ''' <summary>
    ''' Loop counters shared by the handlers, plus the row counter used in RowDataBound; index
    ''' starts at 0 for each request because each request builds a new page instance.
    ''' </summary>
    Dim i, j, index As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs on postbacks too, because each event handler below needs the connection even
        ' though the lists and grid are only filled on the first load.
        objCnn = getCnn.EstablishConnection
        If IsPostBack = False Then
            ShowMaterialGroupForInsert()
            ShowProductGroupForInsert()
            ShowMaterialGroupForEdit()
            ShowProductGroupForEdit()

            Call ShowGridViewExpenseGroupName()

        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

    Private Sub ShowGridViewExpenseGroupName()
        ' When no groups exist, the grid is bound to Nothing so it renders empty, and the insert
        ' dialog opens straight away so the first group can be created.
        Dim objdatatable As DataTable = getInfo.SearchExpenseGroupName(objCnn)
        If objdatatable.Rows.Count > 0 Then
            GvExpenseGroupName.DataSource = objdatatable
            GvExpenseGroupName.DataBind()
        Else
            GvExpenseGroupName.DataSource = Nothing
            GvExpenseGroupName.DataBind()
            ModalPopupExtender1.Show()
        End If
    End Sub

    ''' <summary>
    ''' The insert and edit dialogs have separate checkbox lists, so each list is filled by its own
    ''' call with the same material or product query.
    ''' </summary>
    Private Sub ShowMaterialGroupForInsert()

        Dim objDataTable As DataTable = getInfo.SearchMaterialGroup(objCnn)
        CkblMaterialInser.DataValueField = "MaterialGroupID"
        CkblMaterialInser.DataTextField = "MaterialGroupName"
        CkblMaterialInser.DataSource = objDataTable
        CkblMaterialInser.DataBind()
    End Sub
    Private Sub ShowMaterialGroupForEdit()

        Dim objDataTable As DataTable = getInfo.SearchMaterialGroup(objCnn)
        CkbMaterialEdit.DataValueField = "MaterialGroupID"
        CkbMaterialEdit.DataTextField = "MaterialGroupName"
        CkbMaterialEdit.DataSource = objDataTable
        CkbMaterialEdit.DataBind()
    End Sub

    Private Sub ShowProductGroupForInsert()

        Dim objDataTable As DataTable = getInfo.SearchProductGroup(objCnn)
        ' Items take their value from ProductGroupCode, not a numeric ID, so later code passes
        ' Items(i).Value to the product calls as text.
        CkbProducts.DataValueField = "ProductGroupCode"
        CkbProducts.DataTextField = "ProductGroupName"
        CkbProducts.DataSource = objDataTable
        CkbProducts.DataBind()
    End Sub

    Private Sub ShowProductGroupForEdit()

        Dim objDataTable As DataTable = getInfo.SearchProductGroup(objCnn)
        CKLProductEdit.DataValueField = "ProductGroupCode"
        CKLProductEdit.DataTextField = "ProductGroupName"
        CKLProductEdit.DataSource = objDataTable
        CKLProductEdit.DataBind()
    End Sub

    ''' <summary>
    ''' Each data row's three image buttons get the row's position as both CommandArgument and
    ''' TabIndex. For example, the third row gets 2, and the click handlers then read
    ''' sender.tabindex to reach Rows(2) and DataKeys(2). This only lines up when the count starts
    ''' at 0, as it does when the grid is bound once per request.
    ''' </summary>
    Protected Sub GvExpenseGroupName_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GvExpenseGroupName.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim Iminfo As ImageButton = e.Row.Cells(0).FindControl("ImgSearch")
            Dim ImgDelete As ImageButton = e.Row.Cells(0).FindControl("ImgDelete")
            Dim ImgUpdate As ImageButton = e.Row.Cells(0).FindControl("ImgUpdate")
            Iminfo.CommandArgument = index.ToString
            Iminfo.TabIndex = index
            ImgDelete.CommandArgument = index.ToString
            ImgDelete.TabIndex = index
            ImgUpdate.CommandArgument = index.ToString
            ImgUpdate.TabIndex = index
            index += 1
        End If
    End Sub

    ''' <summary>
    ''' Clears the fields and checkboxes left from any earlier insert before opening the insert
    ''' dialog.
    ''' </summary>
    Protected Sub ImgInsert_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImgInsert.Click
        TxtExpenseGroupName.Text = ""
        TxtOrdering.Text = ""

        For i = 0 To CkblMaterialInser.Items.Count - 1
            CkblMaterialInser.Items(i).Selected = False
        Next

        For i = 0 To CkbProducts.Items.Count - 1
            CkbProducts.Items(i).Selected = False
        Next
        ModalPopupExtender1.Show()
    End Sub

    ''' <summary>
    ''' The button's ImageUrl acts as the row's expand state: plus means collapsed and minus means
    ''' expanded. A child grid is only queried when it has no rows yet, so expanding again after
    ''' collapsing shows the rows already bound instead of reading the database.
    ''' </summary>
    Protected Sub ImgSearch_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)

        Dim Img As ImageButton = GvExpenseGroupName.Rows(sender.tabindex).FindControl("ImgSearch")
        Dim GvMaterial As GridView = GvExpenseGroupName.Rows(sender.tabindex).FindControl("GvMaterial")
        Dim GvProduct As GridView = GvExpenseGroupName.Rows(sender.tabindex).FindControl("GvProducts")

        If Img.ImageUrl = "~/Images/menu_plus.gif" Then
            If GvMaterial.Rows.Count = 0 Then
                Dim ObjDataTable As DataTable = getInfo.SearchExpenseMaterialByPMGroupID(objCnn, CInt(GvExpenseGroupName.DataKeys(sender.tabindex).Value))
                If ObjDataTable.Rows.Count > 0 Then
                    GvMaterial.DataSource = ObjDataTable
                    GvMaterial.DataBind()
                    Img.ImageUrl = "~/Images/menu_minus.gif"
                    GvMaterial.Visible = True
                Else
                    ' The icon still switches to minus when the group has no materials, so the
                    ' next click collapses the row rather than querying again.
                    Img.ImageUrl = "~/Images/menu_minus.gif"
                    GvMaterial.DataSource = Nothing
                    GvMaterial.DataBind()
                    GvMaterial.Visible = False
                End If
            Else
                Img.ImageUrl = "~/Images/menu_minus.gif"
                GvMaterial.Visible = True
            End If


            If GvProduct.Rows.Count = 0 Then
                Dim ObjDataTable As DataTable = getInfo.SearchExpenseProductByPMGroupID(objCnn, CInt(GvExpenseGroupName.DataKeys(sender.tabindex).Value))
                If ObjDataTable.Rows.Count > 0 Then
                    GvProduct.DataSource = ObjDataTable
                    GvProduct.DataBind()
                    Img.ImageUrl = "~/Images/menu_minus.gif"
                    GvProduct.Visible = True
                Else
                    Img.ImageUrl = "~/Images/menu_minus.gif"
                    GvProduct.DataSource = Nothing
                    GvProduct.DataBind()
                    GvProduct.Visible = False
                End If
            Else
                Img.ImageUrl = "~/Images/menu_minus.gif"
                GvProduct.Visible = True
            End If
        ElseIf Img.ImageUrl = "~/Images/menu_minus.gif" Then
            GvMaterial.Visible = False
            GvProduct.Visible = False
            Img.ImageUrl = "~/Images/menu_plus.gif"
        End If
    End Sub

    Protected Sub BtnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnInsert.Click
        ' Empty name or ordering shows a browser alert, and nothing is written to the database.
        If TxtExpenseGroupName.Text = "" Then
            ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('กรุณากรอกชื่อกลุ่ม ')</script>", False)
        Else
            If TxtOrdering.Text = "" Then
                ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('กรุณากรอกหมายเลขจัดเรียง ')</script>", False)
            Else
                ' The ID is taken from SelectMaxID on the PMGroupID column before the insert, and
                ' the same value is then used for every material and product link below.
                Dim PMGroupID As Integer = getInfo.SelectMaxID(objCnn, "expensegroupname", "PMGroupID")
                Dim ErrMsg As String = ""
                ' UpdateOtherProduct runs before the insert whenever the radio value is 1, even if
                ' the insert that follows fails.
                If RbtnOtherProductInsert.SelectedValue = 1 Then
                    getInfo.UpdateOtherProduct(objCnn)
                End If

                ' CInt on TxtOrdering.Text throws if the text is not numeric, since only emptiness
                ' is checked above.
                If getInfo.InsertExpenseGroupName(objCnn, PMGroupID, TxtExpenseGroupName.Text, CInt(RbtnOtherProductInsert.SelectedValue), CInt(TxtOrdering.Text), ErrMsg) = False Then
                    LblError.Text = ErrMsg
                Else

                    ' The first failed link stops the handler with the error shown. The group row
                    ' and any links already inserted stay in place, and the dialog stays open.
                    For i = 0 To CkblMaterialInser.Items.Count - 1
                        If CkblMaterialInser.Items(i).Selected = True Then
                            If getInfo.InsertExpenseMaterialGroup(objCnn, PMGroupID, CInt(CkblMaterialInser.Items(i).Value), ErrMsg) = False Then
                                LblError.Text = ErrMsg
                                Exit Sub
                            End If

                        End If
                    Next

                    For i = 0 To CkbProducts.Items.Count - 1
                        If CkbProducts.Items(i).Selected = True Then
                            ' A product group is inserted only when CheckProductGroup returns
                            ' False for this group and code.
                            If getInfo.CheckProductGroup(objCnn, PMGroupID, CkbProducts.Items(i).Value) = False Then
                                If getInfo.InsertExpenseProductsGroup(objCnn, PMGroupID, CkbProducts.Items(i).Value, ErrMsg) = False Then
                                    LblError.Text = ErrMsg
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                    Call ShowGridViewExpenseGroupName()
                    ModalPopupExtender1.Hide()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The group row is deleted first. Its material and product links are removed only if that
    ''' succeeds, and the results of those two calls are not checked.
    ''' </summary>
    Protected Sub ImgDelete_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim PMGroupID As Integer = GvExpenseGroupName.DataKeys(sender.tabindex).Value
        Dim ErrorMsg As String = ""

        If getInfo.DeleteExpenseGroupName(objCnn, PMGroupID, ErrorMsg) = False Then
            LblError.Text = ErrorMsg
        Else
            getInfo.DeleteExpenseMaterialGroup(objCnn, PMGroupID)
            getInfo.DeleteExpenseProduct(objCnn, PMGroupID)
            ' The grid is rebound here directly rather than through ShowGridViewExpenseGroupName,
            ' so deleting the last group leaves an empty grid without opening the insert dialog.
            Dim objDataTable As DataTable = getInfo.SearchExpenseGroupName(objCnn)
            If objDataTable.Rows.Count > 0 Then
                GvExpenseGroupName.DataSource = objDataTable
                GvExpenseGroupName.DataBind()

            Else
                GvExpenseGroupName.DataSource = Nothing
                GvExpenseGroupName.DataBind()
            End If
        End If

    End Sub

    Protected Sub ImgUpdate_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim PMGroupID As Integer = GvExpenseGroupName.DataKeys(sender.tabindex).Value

        ' The dialog's Update button posts back without the row's TabIndex, so the group ID is
        ' kept in the session for BtnUpdate_Click.
        Session("PMGroupID") = PMGroupID

        Dim PMGroupName As Label = GvExpenseGroupName.Rows(sender.tabindex).FindControl("LblPMGroupName")
        TxtExpenseNameEdit.Text = PMGroupName.Text

        Dim OtherProduct As Label = GvExpenseGroupName.Rows(sender.tabindex).FindControl("LblOtherProduct")
        ' SelectedValue must match one of the radio list's item values, so the label text has to
        ' be one of those values.
        RbtnOtherProductEdit.SelectedValue = OtherProduct.Text

        Dim Ordering As Label = GvExpenseGroupName.Rows(sender.tabindex).FindControl("LblOrdering")
        TxtOrderingEdit.Text = Ordering.Text

        'SET เดิมให้ check = false

        For i = 0 To CkbMaterialEdit.Items.Count - 1
            CkbMaterialEdit.Items(i).Selected = False
        Next

        For i = 0 To CKLProductEdit.Items.Count - 1
            CKLProductEdit.Items(i).Selected = False
        Next

        ' Each stored link is matched against every checkbox item. For example, a row with
        ' MaterialGroupID 4 checks the item whose value is "4", using VB's loose comparison
        ' between the field and the string value.
        Dim dt As DataTable = getInfo.SearchExpenseMaterialByPMGroupID(objCnn, PMGroupID)
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                For j = 0 To CkbMaterialEdit.Items.Count - 1
                    If dt.Rows(i).Item("MaterialGroupID") = CkbMaterialEdit.Items(j).Value Then
                        CkbMaterialEdit.Items(j).Selected = True
                    End If
                Next
            Next
        End If

        Dim dt2 As DataTable = getInfo.SearchExpenseProductByPMGroupID(objCnn, PMGroupID)
        If dt2.Rows.Count > 0 Then
            For i = 0 To dt2.Rows.Count - 1
                For j = 0 To CKLProductEdit.Items.Count - 1
                    If dt2.Rows(i).Item("ProductGroupCode") = CKLProductEdit.Items(j).Value Then
                        CKLProductEdit.Items(j).Selected = True
                    End If
                Next
            Next
        End If
        ModalPopupExtender2.Show()

    End Sub

    Protected Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        ' CInt of a missing session value gives 0.
        Dim PMGroupID As Integer = CInt(Session("PMGroupID"))
        If TxtExpenseNameEdit.Text = "" Then
            ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('กรุณากรอกชื่อกลุ่ม ')</script>", False)
            Exit Sub
        ElseIf TxtOrderingEdit.Text = "" Then
            ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('กรุณากรอกหมายเลขจัดเรียง ')</script>", False)
            Exit Sub
        End If
        Dim ErrMsg As String = ""

        ' As on insert, UpdateOtherProduct runs before the group update whenever the radio value
        ' is 1.
        If RbtnOtherProductEdit.SelectedValue = 1 Then
            getInfo.UpdateOtherProduct(objCnn)
        End If

        If getInfo.UpdateExpenseGroupName(objCnn, PMGroupID, TxtExpenseNameEdit.Text, CInt(RbtnOtherProductEdit.SelectedValue), CInt(TxtOrderingEdit.Text), ErrMsg) = False Then
            LblError.Text = ErrMsg
        Else
            ' All links for the group are removed and then rebuilt from the checked items. If an
            ' insert below fails, the group is left with only the links inserted before the
            ' failure.
            getInfo.DeleteExpenseMaterialGroup(objCnn, PMGroupID)
            getInfo.DeleteExpenseProduct(objCnn, PMGroupID)

            For i = 0 To CkbMaterialEdit.Items.Count - 1
                If CkbMaterialEdit.Items(i).Selected = True Then
                    If getInfo.InsertExpenseMaterialGroup(objCnn, PMGroupID, CInt(CkbMaterialEdit.Items(i).Value), ErrMsg) = False Then
                        LblError.Text = ErrMsg
                        Exit Sub
                    End If

                End If
            Next

            For i = 0 To CKLProductEdit.Items.Count - 1
                If CKLProductEdit.Items(i).Selected = True Then
                    ' CheckProductGroup is still consulted after the delete, so a code already
                    ' present for this group is not inserted twice.
                    If getInfo.CheckProductGroup(objCnn, PMGroupID, CKLProductEdit.Items(i).Value) = False Then
                        If getInfo.InsertExpenseProductsGroup(objCnn, PMGroupID, CKLProductEdit.Items(i).Value, ErrMsg) = False Then
                            LblError.Text = ErrMsg
                            Exit Sub
                        End If
                    End If

                End If
            Next

            ' Rebinding resets every row to its bound state, so the edited row is found and
            ' expanded again below to show its new links.
            Call ShowGridViewExpenseGroupName()

            Dim EditedRowIndex As Integer = 0
            For i = 0 To GvExpenseGroupName.Rows.Count - 1
                ' Finds the edited group's new position after the rebind, since a changed ordering
                ' can move it. If the key is not found, EditedRowIndex stays 0 and the first row is
                ' expanded.
                If GvExpenseGroupName.DataKeys(i).Value = PMGroupID Then
                    EditedRowIndex = i
                    Exit For
                End If
            Next

            Dim Img As ImageButton = GvExpenseGroupName.Rows(EditedRowIndex).FindControl("ImgSearch")
            Dim GvMaterial As GridView = GvExpenseGroupName.Rows(EditedRowIndex).FindControl("GvMaterial")
            Dim GvProduct As GridView = GvExpenseGroupName.Rows(EditedRowIndex).FindControl("GvProducts")

            ' Both child grids are reloaded unconditionally, not only when they have no rows as in
            ' ImgSearch_Click, because the links were just rewritten. The icon is set to minus so
            ' the next click on it collapses the row.
            Dim ObjDataTable As DataTable = getInfo.SearchExpenseMaterialByPMGroupID(objCnn, CInt(GvExpenseGroupName.DataKeys(EditedRowIndex).Value))
            If ObjDataTable.Rows.Count > 0 Then
                GvMaterial.DataSource = ObjDataTable
                GvMaterial.DataBind()
                Img.ImageUrl = "~/Images/menu_minus.gif"
                GvMaterial.Visible = True
            Else
                Img.ImageUrl = "~/Images/menu_minus.gif"
                GvMaterial.DataSource = Nothing
                GvMaterial.DataBind()
                GvMaterial.Visible = False
            End If

            Dim ObjDataTable2 As DataTable = getInfo.SearchExpenseProductByPMGroupID(objCnn, CInt(GvExpenseGroupName.DataKeys(EditedRowIndex).Value))
            If ObjDataTable2.Rows.Count > 0 Then
                GvProduct.DataSource = ObjDataTable2
                GvProduct.DataBind()
                Img.ImageUrl = "~/Images/menu_minus.gif"
                GvProduct.Visible = True
            Else
                Img.ImageUrl = "~/Images/menu_minus.gif"
                GvProduct.DataSource = Nothing
                GvProduct.DataBind()
                GvProduct.Visible = False
            End If

            ' The edit dialog is hidden only on success; on any error branch above it stays open
            ' with LblError set.
            ModalPopupExtender2.Hide()
        End If
    End Sub

End Class
