<%@ Control Inherits="Grid3xNET1VB.control" %>
<asp:TextBox ID="TextBox1" runat="server" />
<asp:TextBox ID="TextBox2" runat="server" />
