Imports System.Drawing
Imports System.Web.UI.WebControls

Namespace Global.Telerik.QuickStart
	''' <summary>
	''' A list of the named colours; the chosen one posts back as SelectedColor.
	''' </summary>
	Public Class ColorPicker
		Inherits DropDownList

		Public ReadOnly Property SelectedColor() As Color
			Get
				Return Color.FromName(SelectedValue)
			End Get
		End Property

		Protected Overrides Sub OnInit(ByVal e As EventArgs)
			MyBase.OnInit(e)
			If Items.Count = 0 Then
				For Each known As KnownColor In [Enum].GetValues(GetType(KnownColor))
					If Not Color.FromKnownColor(known).IsSystemColor Then Items.Add(known.ToString())
				Next
			End If
		End Sub
	End Class
End Namespace
