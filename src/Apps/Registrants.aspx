<%@ Page Title="Registrants" MasterPageFile="~/Apps/PolstMaster.master" Inherits="Apps_Forms_Registrants" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<asp:Content ContentPlaceHolderID="main" runat="server">
<telerik:RadWindowManager ID="RadWindowManager1" runat="server" />
<telerik:RadWindow ID="rwEditRegistrant" runat="server" />
<asp:UpdatePanel ID="upd1" runat="server"><ContentTemplate>
<asp:Panel ID="pnlForm" runat="server">
<h1>Registrants</h1>
<asp:Panel ID="pnlSearch" runat="server" DefaultButton="btnSearch">
<table>
<tr><td>Participant status</td><td colspan="3"><asp:RadioButtonList ID="rblParticipantStatus" runat="server" RepeatDirection="Horizontal" /></td></tr>
<tr><td>Form status</td><td colspan="3"><asp:RadioButtonList ID="rblFormStatus" runat="server" RepeatDirection="Horizontal" /></td></tr>
<tr><td>Last name</td><td><telerik:RadComboBox ID="rcbLastName" runat="server" /></td>
<td>First name</td><td><telerik:RadComboBox ID="rcbFirstName" runat="server" /></td></tr>
<tr><td>Middle name</td><td><asp:TextBox ID="txtMiddleName" runat="server" /></td>
<td>Registry ID</td><td><asp:TextBox ID="txtRegistryID" runat="server" /></td></tr>
<tr><td>Birth date (month, day, year)</td><td><asp:TextBox ID="txtBirthMonth" runat="server" Columns="2" />
<asp:TextBox ID="txtBirthDay" runat="server" Columns="2" /> <asp:TextBox ID="txtBirthYear" runat="server" Columns="4" /></td>
<td>Approximate age</td><td><asp:TextBox ID="txtAge" runat="server" Columns="3" />
<asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="txtAge" Type="Integer" MinimumValue="0" MaximumValue="120" EnableClientScript="false" ErrorMessage="Age must be a number from 0 to 120" /></td></tr>
<tr><td>SSN</td><td><asp:TextBox ID="txtSSN" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtSSN" ValidationExpression="\d{3}-\d{2}-\d{4}" EnableClientScript="false" ErrorMessage="SSN must be in the form 123-45-6789" /></td>
<td>Gender</td><td><asp:RadioButtonList ID="rblGender" runat="server" RepeatDirection="Horizontal">
<asp:ListItem Value="" Selected="True">Any</asp:ListItem><asp:ListItem Value="F">Female</asp:ListItem><asp:ListItem Value="M">Male</asp:ListItem>
</asp:RadioButtonList></td></tr>
<tr><td>Address</td><td><asp:TextBox ID="txtAddress" runat="server" /></td>
<td>City</td><td><asp:TextBox ID="txtCity" runat="server" /></td></tr>
<tr><td>County</td><td><asp:TextBox ID="txtCounty" runat="server" /></td>
<td>State</td><td><asp:TextBox ID="txtState" runat="server" Columns="2" /></td></tr>
<tr><td>Zip</td><td colspan="3"><asp:TextBox ID="txtZip" runat="server" Columns="5" />
<asp:RangeValidator ID="fvZip" runat="server" ControlToValidate="txtZip" Type="Integer" MinimumValue="0" MaximumValue="99999" EnableClientScript="false" ErrorMessage="Zip must be a number from 00000 to 99999" /></td></tr>
<tr id="trwAdvancedOptions" runat="server" visible="false">
<td>Created date</td><td><telerik:RadDatePicker ID="rdpCreatedDate" runat="server" /></td>
<td>Signing physician's date and name</td><td><telerik:RadDatePicker ID="rdpSigning_Phys_Date" runat="server" /> <asp:TextBox ID="txtSigningMD" runat="server" /></td>
</tr>
</table>
<asp:Button ID="btnSearch" runat="server" Text="Search" /> <asp:Button ID="btnReset" runat="server" Text="Reset" />
<asp:LinkButton ID="btnlAdvancedOptions" runat="server" CommandArgument="show" Text="Show Advanced Options" />
</asp:Panel>
<asp:Label ID="lblMessage" runat="server" Visible="false" ForeColor="Red" />
<asp:Panel ID="pnlGrid" runat="server" Visible="false">
<telerik:RadGrid ID="RadGrid1" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="10" AllowSorting="true">
<Columns>
<asp:TemplateField><ItemTemplate><asp:LinkButton ID="btnlView" runat="server" Text="View" OnClick="btnlView_Click" CommandArgument='<%# Eval("participantid") %>' /></ItemTemplate></asp:TemplateField>
<asp:BoundField DataField="registryid" HeaderText="Registry ID" SortExpression="registryid" />
<asp:BoundField DataField="lastname" HeaderText="Last Name" SortExpression="lastname" />
<asp:BoundField DataField="firstname" HeaderText="First Name" SortExpression="firstname" />
<asp:BoundField DataField="middlename" HeaderText="Middle Name" SortExpression="middlename" />
<asp:BoundField DataField="birthdate" HeaderText="Birth Date" SortExpression="birthdate" DataFormatString="{0:d}" />
<asp:BoundField DataField="city" HeaderText="City" SortExpression="city" />
<asp:BoundField DataField="state" HeaderText="State" SortExpression="state" />
</Columns>
</telerik:RadGrid>
</asp:Panel>
</asp:Panel>
</ContentTemplate></asp:UpdatePanel>
</asp:Content>
