<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="CheckConflicts.aspx.vb" Inherits="admin_useraccountpolicies_checkconflicts" ViewStateEncryptionMode="Always" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
<link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
<link href="~/App_Themes/Menu.Metro.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-3.4.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8692.min.js"></script>
<title></title>
<asp:Literal ID="litHead" runat="server" />
<telerik:radcodeblock runat="server">
    <style type="text/css">
        .RadGrid_Metro .rgExpand, .RadGrid_Metro .rgCollapse { background-image: url('<%= Telerik.Web.SkinRegistrar.GetWebResourceUrl(Page, GetType(Telerik.Web.UI.RadGrid), "Telerik.Web.UI.Skins.Metro.Common.radActionsSprite.png")%>'); }
    </style>
    <script language="javascript" type="text/javascript">
    function RemoveGridRow(rowImage)
    {
        // Get the parent TR element of the image to delete
        var o = GetTRElement(rowImage);
        DeleteRow(o);
        return false;
    }
    function DeleteRow(rowElement)
        {
            // Now get the next TR element which contains the details
            // of the record and delete it as well.
            var nextRow = GetNextRowElement(rowElement);
            if (nextRow.className == "rgChildRow")
                nextRow.parentElement.removeChild(nextRow);
            rowElement.parentNode.removeChild(rowElement);
        }
        function GetNextRowElement(rowElement) {
           while (rowElement.nextSibling != null && rowElement.nodeType != 1) {
              rowElement = rowElement.nextSibling;
           }
           return rowElement.nextSibling;
        }
        function GetTRElement(el)
        {
            if (el == null)
                return null;
            else if (el.nodeType == 1 && el.tagName.toLowerCase() == "tr")
                return el;
            else
                return GetTRElement(el.parentNode);
        }
        function userSelected(emailAddress, groupDisplayName, groupName, UserId, DisplayName, IsApp)
        {
            document.forms[0].txtUserID.value = emailAddress;
        }
        function onRequestStart(sender, args) {
            if(args.get_eventTarget().indexOf("ExportTo") >= 0){
                args.set_enableAjax(false);  
            }   
        }
    </script>
</telerik:radcodeblock>
    <style type="text/css">
    html, body, form 
        {
        height:100%;
        margin:0;
        padding:0;
        
        }
     </style>
</head>
<body>
    <form id="form1" runat="server">
     <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" AsyncPostBackTimeout="3600">
        <AjaxSettings>
            <telerik:AjaxSetting AjaxControlID="RadGrid1">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="RadGrid1" />
                </UpdatedControls>
            </telerik:AjaxSetting>
        </AjaxSettings>
    </telerik:RadAjaxManager>
    <div id="outerPageContainer" class="outerPageContainer">
        <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" Height="100%" CssClass="mainPanel">
        <div id="innerPageContainer" class="innerPageContainer" style="overflow: auto; height: 100%;">
        <div id="paddingContainer" class="paddingContainer">
     <div class="title"><asp:Image ID="Image2" runat="server" ImageUrl="~/images/black-user-account-policies-16.png" ImageAlign="Baseline" />&nbsp;User Account Policy Conflicts</div> 
    <div class="line" style="width: 300px;"></div> 
    Any policy conflicts which may be affecting users are detailed below in the grid. If conflicts are not resolved, confusion may occur as to which settings have been applied, and not others. If required, the order in which Policies can be applied to a user's account can be changed on the previous screen.<br /><br />
    <br />

    <!-- HierarchyLoadMode is required as part of MasterTableView so the expand/collapse images show for the Email Notification Groups rows -->
     <telerik:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowSorting="true" ShowStatusBar="true" Skin="Metro" AutoGenerateColumns="False" AllowColumnResize="True" 
            PageSize="10" EnableLinqExpressions="false">
            <MasterTableView DataKeyNames="UserAccountPolicyID, PolicyName" ClientDataKeyNames="UserAccountPolicyID, PolicyName" AllowFilteringByColumn="false"    PagerStyle-Mode="NextPrevAndNumeric" HierarchyLoadMode="ServerBind">
                <Columns>
                   
                    <telerik:GridTemplateColumn UniqueName="UserAccountPolicyID" DataField="UserAccountPolicyID" SortExpression="UserAccountPolicyID" HeaderText="UserAccountPolicyID" DataType="System.Int32" Visible="False">
                        <ItemTemplate><%#Eval("UserAccountPolicyID")%></ItemTemplate>                                                             
                    </telerik:GridTemplateColumn>   
                    
                
                    <telerik:GridTemplateColumn UniqueName="PolicyName" DataField="PolicyName" SortExpression="PolicyName" HeaderText="Policy Name" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left">
                        <ItemTemplate>
            <asp:LinkButton ID="LinkButton1" runat="server" CssClass="GridHyperlink" CommandName="EditPolicy" CommandArgument='<%#Eval("UserAccountPolicyID")%>'><%#HttpUtility.HtmlEncode(Eval("PolicyName"))%></asp:LinkButton>
            </ItemTemplate>                                              
                    </telerik:GridTemplateColumn>   
                    
                    <telerik:GridTemplateColumn UniqueName="PolicyDescription" DataField="PolicyDescription" SortExpression="PolicyDescription" HeaderText="Policy Description" DataType="System.String">
                            <ItemTemplate><%#HttpUtility.HtmlEncode(Eval("PolicyDescription").ToString())%></ItemTemplate>                               
                        </telerik:GridTemplateColumn>   
                        
                        <telerik:GridTemplateColumn UniqueName="ConflictingFields" DataField="ConflictingFields" SortExpression="ConflictingFields" HeaderText="Conflicting Setting IDs" DataType="System.String">
                            <ItemTemplate><%#HttpUtility.HtmlEncode(Eval("ConflictingFields").ToString())%></ItemTemplate>                               
                        </telerik:GridTemplateColumn>   
                        
                        <telerik:GridTemplateColumn UniqueName="UserID" DataField="UserID" SortExpression="UserID" HeaderText="UserID Affected" DataType="System.String">
                            <ItemTemplate><%#HttpUtility.HtmlEncode(Eval("UserID").ToString())%></ItemTemplate>                               
                        </telerik:GridTemplateColumn>   
                        
                        <telerik:GridTemplateColumn UniqueName="PermissionsAppliedTo" DataField="PermissionsAppliedTo" SortExpression="PermissionsAppliedTo" HeaderText="Permissions Applied Via" DataType="System.String">
                            <ItemTemplate><%#HttpUtility.HtmlEncode(Eval("PermissionsAppliedTo").ToString())%></ItemTemplate>                               
                        </telerik:GridTemplateColumn> 
                </Columns>
            </MasterTableView>
             <GroupingSettings CaseSensitive="false" />
            <ClientSettings AllowColumnsReorder="True" ReorderColumnsOnClient="False" ColumnsReorderMethod="Reorder" EnableRowHoverStyle="true">                                         
                <Selecting AllowRowSelect="False" />
                <Resizing AllowResizeToFit="True" 
                    AllowColumnResize="True" AllowRowResize="False" 
                    ResizeGridOnColumnResize="False" ClipCellContentOnResize="False" 
                    EnableRealTimeResize="False"></Resizing>
            </ClientSettings>
            <FilterMenu EnableTheming="true" Skin="Metro">
                <CollapseAnimation Duration="200" Type="OutQuint" />
            </FilterMenu>
        </telerik:RadGrid>
    <div style="margin-top: 8px;">
    <asp:LinkButton ID="ReturnButton" runat="server" CssClass="stLink" CausesValidation="false">Return</asp:LinkButton>&nbsp;|&nbsp;
    <div id="GridActions" runat="server" style="display:inline;">
        <telerik:RadComboBox ID="GridActionsComboBox" runat="server" Skin="Metro" Width="160" AutoPostBack="true" OnClientSelectedIndexChanging="GridActionsIndexChanging">
        <Items>
            <telerik:RadComboBoxItem Text="Grid Layout Actions..." Font-Italic="true" />
            <telerik:RadComboBoxItem Text="Save Grid Layout" Value="Save" ImageUrl="/images/black-save-16.png" />
            <telerik:RadComboBoxItem Text="Reset to 10 Records" Value="10" ImageUrl="/images/black-bars-10-16.png" />
            <telerik:RadComboBoxItem Text="Reset to 20 Records" Value="20" ImageUrl="/images/black-bars-20-16.png" />
            <telerik:RadComboBoxItem Text="Reset to 30 Records" Value="30" ImageUrl="/images/black-bars-30-16.png" />
            <telerik:RadComboBoxItem Text="Reset to 40 Records" Value="40" ImageUrl="/images/black-bars-40-16.png" />
            <telerik:RadComboBoxItem Text="Reset to 50 Records" Value="50" ImageUrl="/images/black-bars-50-16.png" />
            <telerik:RadComboBoxItem Text="Reset to All Records" Value="0" ImageUrl="/images/black-bars-all-16.png" />
        </Items>
        </telerik:RadComboBox>
    </div>
    </div>
    </div>
    </div>
    </telerik:RadAjaxPanel>
    </div>
    
    </form>
</body>
</html>
