' The tests' browser: gets pages of the running sites (SITES_URL) keeping cookies, and posts their form back.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Class Browser

	Private Const Flags As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
	Private Shared ReadOnly FormTag As New Regex("<form\b(?<a>[^>]*)>(?<body>.*?)</form>", Flags)
	Private Shared ReadOnly FieldTag As New Regex("<(?<tag>input)\b(?<a>[^>]*)>|<(?<tag>select)\b(?<a>[^>]*)>(?<body>.*?)</select>|<(?<tag>textarea)\b(?<a>[^>]*)>(?<body>.*?)</textarea>", Flags)
	Private Shared ReadOnly OptionTag As New Regex("<option\b(?<a>[^>]*)>(?<body>.*?)</option>", Flags)
	Private Shared ReadOnly AttributeText As New Regex("(?<name>[\w:.-]+)(?:\s*=\s*(?:""(?<value>[^""]*)""|'(?<value>[^']*)'|(?<value>[^\s""'>]+)))?")
	Private Shared ReadOnly RowTag As New Regex("<tr\b[^>]*>((?:(?!<tr\b|</tr>).)*)", Flags)
	Private Shared ReadOnly CellTag As New Regex("<td\b[^>]*>(.*?)</td>", Flags)
	Private Shared ReadOnly TableTag As New Regex("<(?<end>/?)(?<tag>table|tr|td|th)\b[^>]*>", RegexOptions.IgnoreCase)

	Private ReadOnly cookies As New CookieContainer()
	Private ReadOnly baseUrl As String = If(Environment.GetEnvironmentVariable("SITES_URL"), "http://127.0.0.1:8080").TrimEnd("/"c)
	Private action As Uri
	Private inputs As New List(Of Dictionary(Of String, String))

	''' <summary>The address of the last response (after redirects).</summary>
	Public Property Url As Uri
	''' <summary>The HTTP status of the last response; error pages are read like any other.</summary>
	Public Property StatusCode As Integer
	''' <summary>The headers of the last response.</summary>
	Public Property Headers As WebHeaderCollection
	''' <summary>The markup of the last response.</summary>
	Public Property Html As String = ""
	''' <summary>The fields a browser would post from the last response's form, in page order.</summary>
	Public Property Fields As New List(Of KeyValuePair(Of String, String))

	''' <summary>Gets a path under SITES_URL, e.g. "/001/WebForm1.aspx".</summary>
	Public Function [Get](path As String) As String
		Return Send(New Uri(baseUrl & "/" & path.TrimStart("/"c)), Nothing)
	End Function

	''' <summary>A new browser that has got the path; a page that does not answer 200 throws.</summary>
	Public Shared Function Open(path As String) As Browser
		Dim browser As New Browser()
		browser.Get(path)
		If browser.StatusCode <> 200 Then Throw New InvalidOperationException(path & " answered " & browser.StatusCode)
		Return browser
	End Function

	''' <summary>Posts the form back as __doPostBack(eventTarget, eventArgument) does. An override of Nothing leaves the field out.</summary>
	Public Function PostBack(eventTarget As String, eventArgument As String, Optional changes As IDictionary(Of String, String) = Nothing) As String
		Dim posted As New Dictionary(Of String, String)
		If changes IsNot Nothing Then
			For Each pair In changes
				posted(pair.Key) = pair.Value
			Next
		End If
		posted("__EVENTTARGET") = eventTarget
		posted("__EVENTARGUMENT") = eventArgument
		Return Post(posted, New List(Of KeyValuePair(Of String, String)))
	End Function

	''' <summary>Posts the form as a click on the submit (or image) button with that name.</summary>
	Public Function Submit(buttonName As String, Optional changes As IDictionary(Of String, String) = Nothing) As String
		Dim button = inputs.Find(Function(a) Value(a, "name") = buttonName)
		If button Is Nothing Then Throw New ArgumentException("No button named " & buttonName & " in the page's form.")
		Dim clicked As New List(Of KeyValuePair(Of String, String))
		If Value(button, "type").ToLowerInvariant() = "image" Then
			clicked.Add(New KeyValuePair(Of String, String)(buttonName & ".x", "1"))
			clicked.Add(New KeyValuePair(Of String, String)(buttonName & ".y", "1"))
		Else
			clicked.Add(New KeyValuePair(Of String, String)(buttonName, Value(button, "value")))
		End If
		Return Post(changes, clicked)
	End Function

	''' <summary>Posts back as a click on the n-th link with that text does, changes as PostBack takes them; an answer other than 200
	''' throws. Where given, only the links of the control with that id (their postback target is inside it) count, and only those in
	''' a table row with a cell that reads row.</summary>
	Public Function Click(linkText As String, Optional n As Integer = 0, Optional control As String = Nothing, Optional row As String = Nothing, Optional changes As IDictionary(Of String, String) = Nothing) As String
		Dim link As New Regex("__doPostBack\(&#39;(?<target>[^&]*)&#39;,&#39;(?<argument>[^&]*)&#39;\)""[^>]*>" & Regex.Escape(WebUtility.HtmlEncode(linkText)) & "</a>")
		Dim links As New List(Of Match)
		For Each scope In If(row Is Nothing, {Html}, RowTag.Matches(Html).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray())
			If row IsNot Nothing AndAlso Not CellTag.Matches(scope).Cast(Of Match)().Any(Function(c) Text(c.Groups(1).Value) = row) Then Continue For
			For Each m As Match In link.Matches(scope)
				If control Is Nothing OrElse m.Groups("target").Value.StartsWith(control & "$") Then links.Add(m)
			Next
		Next
		If links.Count <= n Then Throw New ArgumentException("No link " & linkText & " number " & (n + 1) & If(control Is Nothing, "", " in " & control) & If(row Is Nothing, "", " in a row with " & row))
		PostBack(links(n).Groups("target").Value, links(n).Groups("argument").Value, changes)
		If StatusCode <> 200 Then Throw New InvalidOperationException("The link " & linkText & " answered " & StatusCode)
		Return Html
	End Function

	''' <summary>The cell texts of each row with &lt;td&gt; cells inside the element with that id in the last response.</summary>
	Public Function Rows(elementId As String) As List(Of String())
		Dim start = Regex.Match(Html, "<(?<tag>\w+)\b[^>]*\bid\s*=\s*[""']" & Regex.Escape(elementId) & "[""']", RegexOptions.IgnoreCase)
		If Not start.Success Then Throw New ArgumentException("No element with id " & elementId & " in the page.")
		' the element ends where its own tag closes
		Dim tag = start.Groups("tag").Value
		Dim depth = 0
		Dim finish = Html.Length
		For Each m As Match In New Regex("<(/?)" & tag & "\b[^>]*>", RegexOptions.IgnoreCase).Matches(Html, start.Index)
			depth += If(m.Groups(1).Value = "", 1, -1)
			If depth = 0 Then finish = m.Index + m.Length : Exit For
		Next
		' each <td> belongs to the innermost open <tr>; its text is all it holds
		Dim result As New List(Of String())
		Dim cells As New List(Of List(Of String))
		Dim open As New Stack(Of KeyValuePair(Of String, Integer))
		For Each m As Match In TableTag.Matches(Html.Substring(start.Index, finish - start.Index))
			Dim name = m.Groups("tag").Value.ToLowerInvariant()
			If m.Groups("end").Value = "" Then
				If name = "tr" Then cells.Add(New List(Of String)) : open.Push(New KeyValuePair(Of String, Integer)(name, cells.Count - 1))
				If name <> "tr" Then open.Push(New KeyValuePair(Of String, Integer)(name, start.Index + m.Index + m.Length))
			Else
				While open.Count > 0 AndAlso open.Peek().Key <> name
					open.Pop()
				End While
				If open.Count = 0 Then Continue For
				Dim closed = open.Pop()
				If name = "td" Then
					Dim row = open.FirstOrDefault(Function(o) o.Key = "tr")
					If row.Key IsNot Nothing Then cells(row.Value).Add(Text(Html.Substring(closed.Value, start.Index + m.Index - closed.Value)))
				End If
			End If
		Next
		For Each row In cells
			If row.Count > 0 Then result.Add(row.ToArray())
		Next
		Return result
	End Function

	''' <summary>The cell texts at that index in the rows (with &lt;td&gt; cells) of the element with that id that have one, leaving out
	''' rows whose first cell is empty (filter and footer rows).</summary>
	Public Function Column(elementId As String, index As Integer) As String()
		Return Rows(elementId).Where(Function(r) r.Length > index AndAlso r(0) <> "").Select(Function(r) r(index)).ToArray()
	End Function

	Private Function Post(changes As IDictionary(Of String, String), extra As List(Of KeyValuePair(Of String, String))) As String
		Dim posted As New List(Of KeyValuePair(Of String, String))
		For Each field In Fields
			If changes Is Nothing OrElse Not changes.ContainsKey(field.Key) Then posted.Add(field)
		Next
		If changes IsNot Nothing Then
			For Each pair In changes
				If pair.Value IsNot Nothing Then posted.Add(pair)
			Next
		End If
		posted.AddRange(extra)
		Dim body As New StringBuilder()
		For Each pair In posted
			If body.Length > 0 Then body.Append("&"c)
			body.Append(WebUtility.UrlEncode(pair.Key)).Append("="c).Append(WebUtility.UrlEncode(pair.Value))
		Next
		Return Send(action, body.ToString())
	End Function

	Private Function Send(target As Uri, body As String) As String
		Dim request = DirectCast(WebRequest.Create(target), HttpWebRequest)
		request.CookieContainer = cookies
		request.Timeout = 300000
		request.ReadWriteTimeout = 300000
		If body IsNot Nothing Then
			Dim bytes = Encoding.UTF8.GetBytes(body)
			request.Method = "POST"
			request.ContentType = "application/x-www-form-urlencoded"
			Using stream = request.GetRequestStream()
				stream.Write(bytes, 0, bytes.Length)
			End Using
		End If
		Dim response As HttpWebResponse
		Try
			response = DirectCast(request.GetResponse(), HttpWebResponse)
		Catch e As WebException When e.Response IsNot Nothing
			response = DirectCast(e.Response, HttpWebResponse)
		End Try
		Using response
			Url = response.ResponseUri
			StatusCode = CInt(response.StatusCode)
			Headers = response.Headers
			Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
				Html = reader.ReadToEnd()
			End Using
		End Using
		ReadForm()
		Return Html
	End Function

	' what a browser would post from the (first) form of the page
	Private Sub ReadForm()
		Dim form = FormTag.Match(Html)
		action = If(form.Success AndAlso Value(Attributes(form.Groups("a").Value), "action") <> "", New Uri(Url, Value(Attributes(form.Groups("a").Value), "action")), Url)
		inputs = New List(Of Dictionary(Of String, String))
		Fields = New List(Of KeyValuePair(Of String, String))
		For Each m As Match In FieldTag.Matches(If(form.Success, form.Groups("body").Value, Html))
			Dim a = Attributes(m.Groups("a").Value)
			Dim name = Value(a, "name")
			If name = "" OrElse a.ContainsKey("disabled") Then Continue For
			Select Case m.Groups("tag").Value.ToLowerInvariant()
				Case "input"
					inputs.Add(a)
					Select Case Value(a, "type").ToLowerInvariant()
						Case "submit", "image", "button", "reset", "file"
						Case "checkbox", "radio"
							If a.ContainsKey("checked") Then Add(name, If(a.ContainsKey("value"), a("value"), "on"))
						Case Else
							Add(name, Value(a, "value"))
					End Select
				Case "select"
					Dim options = OptionTag.Matches(m.Groups("body").Value)
					Dim chosen As New List(Of Match)
					For Each o As Match In options
						If Attributes(o.Groups("a").Value).ContainsKey("selected") Then chosen.Add(o)
					Next
					If chosen.Count = 0 AndAlso options.Count > 0 AndAlso Not a.ContainsKey("multiple") Then chosen.Add(options(0))
					For Each o In chosen
						Dim oa = Attributes(o.Groups("a").Value)
						Add(name, If(oa.ContainsKey("value"), oa("value"), Text(o.Groups("body").Value)))
					Next
				Case "textarea"
					Add(name, WebUtility.HtmlDecode(Regex.Replace(m.Groups("body").Value, "^\r?\n", "")))
			End Select
		Next
	End Sub

	Private Sub Add(name As String, fieldValue As String)
		Fields.Add(New KeyValuePair(Of String, String)(name, fieldValue))
	End Sub

	Private Shared Function Attributes(text As String) As Dictionary(Of String, String)
		Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
		For Each m As Match In AttributeText.Matches(text)
			result(m.Groups("name").Value) = WebUtility.HtmlDecode(m.Groups("value").Value)
		Next
		Return result
	End Function

	Private Shared Function Value(attributes As Dictionary(Of String, String), name As String) As String
		Dim found As String = Nothing
		Return If(attributes.TryGetValue(name, found), found, "")
	End Function

	Private Shared Function Text(markup As String) As String
		Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(markup, "<[^>]*>", "")), "\s+", " ").Trim()
	End Function

End Class
