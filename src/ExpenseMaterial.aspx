<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="ExpenseMaterial.aspx.vb" Inherits="Expense_ExpenseMaterial" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="cc1" %>
<!DOCTYPE html>
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta charset="utf-8" />
    <title>กลุ่มค่าใช้จ่าย</title>
    <style type="text/css">
        .popup { position: fixed; top: 60px; left: 30%; background: #fff; border: 1px solid #888; padding: 10px; }
    </style>
</head>
<body>
    <form id="form1" runat="server">
        <div id="Div1" runat="server">
            <asp:Label ID="lblnewsManager" runat="server" Text="กลุ่มค่าใช้จ่าย" Font-Bold="True"></asp:Label>
        </div>
        <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
        <asp:UpdateProgress ID="UpdateProgress1" runat="server">
            <ProgressTemplate>กำลังโหลด...</ProgressTemplate>
        </asp:UpdateProgress>
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <asp:ImageButton ID="ImgInsert" runat="server" ImageUrl="~/Images/add.gif" AlternateText="เพิ่ม" />
                <asp:Label ID="Label5" runat="server" Text="เพิ่มกลุ่มค่าใช้จ่าย"></asp:Label>
                <asp:GridView ID="GvExpenseGroupName" runat="server" AutoGenerateColumns="False" DataKeyNames="PMGroupID">
                    <Columns>
                        <asp:TemplateField>
                            <ItemTemplate>
                                <asp:ImageButton ID="ImgSearch" runat="server" ImageUrl="~/Images/menu_plus.gif" AlternateText="แสดงรายละเอียด" OnClick="ImgSearch_Click" />
                                <asp:ImageButton ID="ImgUpdate" runat="server" ImageUrl="~/Images/edit.gif" AlternateText="แก้ไข" OnClick="ImgUpdate_Click" />
                                <asp:ImageButton ID="ImgDelete" runat="server" ImageUrl="~/Images/delete.gif" AlternateText="ลบ" OnClick="ImgDelete_Click" />
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="ชื่อกลุ่ม">
                            <ItemTemplate>
                                <asp:Label ID="LblPMGroupName" runat="server" Text='<%# Eval("PMGroupName") %>'></asp:Label>
                                <asp:GridView ID="GvMaterial" runat="server" AutoGenerateColumns="False" Visible="False">
                                    <Columns>
                                        <asp:BoundField DataField="MaterialGroupName" HeaderText="กลุ่มวัตถุดิบ" />
                                    </Columns>
                                </asp:GridView>
                                <asp:GridView ID="GvProducts" runat="server" AutoGenerateColumns="False" Visible="False">
                                    <Columns>
                                        <asp:BoundField DataField="ProductGroupName" HeaderText="กลุ่มสินค้า" />
                                    </Columns>
                                </asp:GridView>
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="สินค้าอื่นๆ">
                            <ItemTemplate>
                                <asp:Label ID="LblOtherProduct" runat="server" Text='<%# Eval("OtherProduct") %>'></asp:Label>
                            </ItemTemplate>
                        </asp:TemplateField>
                        <asp:TemplateField HeaderText="ลำดับ">
                            <ItemTemplate>
                                <asp:Label ID="LblOrdering" runat="server" Text='<%# Eval("Ordering") %>'></asp:Label>
                            </ItemTemplate>
                        </asp:TemplateField>
                    </Columns>
                </asp:GridView>
                <asp:Label ID="LblError" runat="server" ForeColor="Red"></asp:Label>
            </ContentTemplate>
        </asp:UpdatePanel>

        <asp:UpdatePanel ID="UpdatePanel10" runat="server">
            <ContentTemplate>
                <asp:Panel ID="PnlHide" runat="server"></asp:Panel>
                <cc1:ModalPopupExtender ID="ModalPopupExtender1" runat="server" TargetControlID="PnlHide" PopupControlID="Pnl1" CancelControlID="ImgBtnCancel" />
                <asp:Panel ID="Pnl1" runat="server" CssClass="popup">
                    <asp:ImageButton ID="ImgBtnCancel" runat="server" ImageUrl="~/Images/close.gif" AlternateText="ปิด" /><br />
                    <asp:Label ID="LblDeptCashID" runat="server" Text="ชื่อกลุ่ม"></asp:Label>
                    <asp:TextBox ID="TxtExpenseGroupName" runat="server"></asp:TextBox>
                    <asp:UpdatePanel ID="UpdatePanel11" runat="server">
                        <ContentTemplate>
                            <asp:Label ID="lblCosting0" runat="server" Text="สินค้าอื่นๆ"></asp:Label>
                            <asp:RadioButtonList ID="RbtnOtherProductInsert" runat="server" RepeatDirection="Horizontal">
                                <asp:ListItem Value="1" Text="ใช่"></asp:ListItem>
                                <asp:ListItem Value="0" Text="ไม่ใช่" Selected="True"></asp:ListItem>
                            </asp:RadioButtonList>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel13" runat="server">
                        <ContentTemplate>
                            <asp:Label ID="lblOrderingInsert" runat="server" Text="หมายเลขจัดเรียง"></asp:Label>
                            <asp:TextBox ID="TxtOrdering" runat="server"></asp:TextBox>
                            <cc1:FilteredTextBoxExtender ID="FilteredTextBoxExtender1" runat="server" TargetControlID="TxtOrdering" FilterType="Numbers" />
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel8" runat="server">
                        <ContentTemplate>
                            กลุ่มวัตถุดิบ
                            <asp:CheckBoxList ID="CkblMaterialInser" runat="server"></asp:CheckBoxList>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel14" runat="server">
                        <ContentTemplate>
                            <asp:Panel ID="Panel1" runat="server" GroupingText="กลุ่มสินค้า">
                                <asp:CheckBoxList ID="CkbProducts" runat="server"></asp:CheckBoxList>
                            </asp:Panel>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel15" runat="server">
                        <ContentTemplate>
                            <asp:Panel ID="Panel2" runat="server">
                                <asp:Button ID="BtnInsert" runat="server" Text="บันทึก" />
                            </asp:Panel>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                </asp:Panel>
                <asp:Panel ID="PnlShow" runat="server"></asp:Panel>
            </ContentTemplate>
        </asp:UpdatePanel>

        <asp:UpdatePanel ID="UpdatePanel7" runat="server">
            <ContentTemplate>
                <asp:Panel ID="PnlHide2" runat="server"></asp:Panel>
                <cc1:ModalPopupExtender ID="ModalPopupExtender2" runat="server" TargetControlID="PnlHide2" PopupControlID="Pnl2" CancelControlID="ImgBtnCancel2" />
                <asp:Panel ID="Pnl2" runat="server" CssClass="popup">
                    <asp:ImageButton ID="ImgBtnCancel2" runat="server" ImageUrl="~/Images/close.gif" AlternateText="ปิด" /><br />
                    <asp:Label ID="Label8" runat="server" Text="ชื่อกลุ่ม"></asp:Label>
                    <asp:TextBox ID="TxtExpenseNameEdit" runat="server"></asp:TextBox>
                    <asp:UpdatePanel ID="UpdatePanel2" runat="server">
                        <ContentTemplate>
                            <asp:Label ID="Label10" runat="server" Text="สินค้าอื่นๆ"></asp:Label>
                            <asp:RadioButtonList ID="RbtnOtherProductEdit" runat="server" RepeatDirection="Horizontal">
                                <asp:ListItem Value="1" Text="ใช่"></asp:ListItem>
                                <asp:ListItem Value="0" Text="ไม่ใช่" Selected="True"></asp:ListItem>
                            </asp:RadioButtonList>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel4" runat="server">
                        <ContentTemplate>
                            <asp:Label ID="Label11" runat="server" Text="หมายเลขจัดเรียง"></asp:Label>
                            <asp:TextBox ID="TxtOrderingEdit" runat="server"></asp:TextBox>
                            <cc1:FilteredTextBoxExtender ID="FilteredTextBoxExtender2" runat="server" TargetControlID="TxtOrderingEdit" FilterType="Numbers" />
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel5" runat="server">
                        <ContentTemplate>
                            กลุ่มวัตถุดิบ
                            <asp:CheckBoxList ID="CkbMaterialEdit" runat="server"></asp:CheckBoxList>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel6" runat="server">
                        <ContentTemplate>
                            <asp:Panel ID="Panel3" runat="server" GroupingText="กลุ่มสินค้า">
                                <asp:CheckBoxList ID="CKLProductEdit" runat="server"></asp:CheckBoxList>
                            </asp:Panel>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                    <asp:UpdatePanel ID="UpdatePanel16" runat="server">
                        <ContentTemplate>
                            <asp:Panel ID="Panel4" runat="server">
                                <asp:Button ID="BtnUpdate" runat="server" Text="บันทึก" />
                            </asp:Panel>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                </asp:Panel>
                <asp:Panel ID="PnlShow2" runat="server"></asp:Panel>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
