''' <summary>
''' Uses the running page as a browser does: it keeps the session cookie, and each post sends the
''' form's hidden and text fields, its checked boxes and radio buttons, and the button pressed.
''' </summary>
Public Class Browser
    Private Const PageUrl As String = "http://127.0.0.1:8080/ExpenseMaterial.aspx"
    Private ReadOnly client As New HttpClient
    Private form As Dictionary(Of String, String)
    Public Html As String

    Public Sub Open()
        Show(client.GetAsync(PageUrl).Result)
    End Sub

    Private Sub Show(ByVal response As HttpResponseMessage)
        Html = response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
        form = New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input ([^>]*)>")
            Dim attrs = input.Groups(1).Value
            Dim type = Attr(attrs, "type"), name = Attr(attrs, "name")
            If type = "hidden" OrElse type = "text" OrElse (attrs.Contains("checked=") AndAlso (type = "checkbox" OrElse type = "radio")) Then
                form(name) = WebUtility.HtmlDecode(If(Attr(attrs, "value"), ""))
            End If
        Next
    End Sub

    Private Shared Function Attr(ByVal attrs As String, ByVal name As String) As String
        Dim found = Regex.Match(attrs, "\b" & name & "=""([^""]*)""")
        Return If(found.Success, found.Groups(1).Value, Nothing)
    End Function

    Public Sub Type(ByVal name As String, ByVal text As String)
        form(name) = text
    End Sub

    Public Function Value(ByVal name As String) As String
        Return form(name)
    End Function

    ''' <summary>Ticks exactly the items of a check box list that carry these labels.</summary>
    Public Sub Tick(ByVal list As String, ByVal ParamArray labels() As String)
        For Each item As Match In ListItems(list)
            form.Remove(item.Groups(1).Value)
            If labels.Contains(item.Groups(4).Value) Then form(item.Groups(1).Value) = item.Groups(3).Value
        Next
    End Sub

    ''' <summary>The labels of a check box list's items, or of its checked ones only.</summary>
    Public Function Items(ByVal list As String, Optional ByVal checkedOnly As Boolean = False) As String()
        Return ListItems(list).Where(Function(item) Not checkedOnly OrElse item.Groups(2).Success).Select(Function(item) item.Groups(4).Value).ToArray()
    End Function

    Private Function ListItems(ByVal list As String) As IEnumerable(Of Match)
        Return Regex.Matches(Html, "<input id=""" & list & "_\d+"" type=""checkbox"" name=""([^""]+)""( checked=""checked"")? value=""([^""]*)"" /><label[^>]*>([^<]*)<")
    End Function

    ''' <summary>Presses a button or an image button, and shows the answer.</summary>
    Public Sub Press(ByVal name As String)
        Dim fields As New Dictionary(Of String, String)(form)
        If Html.Contains("type=""image"" name=""" & name & """") Then
            fields(name & ".x") = "1"
            fields(name & ".y") = "1"
        Else
            fields(name) = "x"
        End If
        Show(client.PostAsync(PageUrl, New FormUrlEncodedContent(fields)).Result)
    End Sub

    Public Function PopupOpen(ByVal panel As String) As Boolean
        Return Html.Contains("<div id=""" & panel & """ class=""popup"" style=""display:block;"">")
    End Function

    Public Function ErrorText() As String
        Return Regex.Match(Html, "id=""LblError""[^>]*>([^<]*)<").Groups(1).Value
    End Function

    ''' <summary>The grid's rows, each as its name, other-products flag and ordering.</summary>
    Public Function Rows() As String()
        Return RowsHtml().Select(Function(row) String.Join(" ",
            Regex.Matches(row, "_Lbl(?:PMGroupName|OtherProduct|Ordering)_\d+"">([^<]*)<").Select(Function(m) m.Groups(1).Value))).ToArray()
    End Function

    Private Function RowsHtml() As List(Of String)
        Dim starts = Regex.Matches(Html, "<input type=""image"" name=""GvExpenseGroupName\$\w+\$ImgSearch""").Select(Function(m) m.Index).ToList()
        starts.Add(Html.IndexOf("id=""LblError"""))
        Return Enumerable.Range(0, starts.Count - 1).Select(Function(i) Html.Substring(starts(i), starts(i + 1) - starts(i))).ToList()
    End Function

    Public Function Row(ByVal group As String) As String
        Return RowsHtml().Single(Function(r) Regex.IsMatch(r, "_LblPMGroupName_\d+"">" & Regex.Escape(group) & "<"))
    End Function

    Public Function RowButton(ByVal group As String, ByVal button As String) As String
        Return Regex.Match(Row(group), "name=""([^""]*\$" & button & ")""").Groups(1).Value
    End Function

    ''' <summary>The rows of a nested grid (GvMaterial or GvProducts) of a group's row, none while it is hidden.</summary>
    Public Function Nested(ByVal group As String, ByVal grid As String) As String()
        Dim table = Regex.Match(Row(group), "_" & grid & "_\d+"".*?</table>", RegexOptions.Singleline).Value
        Return Regex.Matches(table, "<td>([^<]*)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>Runs SQL on the page's database and returns what it prints.</summary>
    Public Shared Function Db(ByVal sql As String) As String
        Dim start As New ProcessStartInfo("mariadb", {"--user=expense", "--password=expense", "-N", "-B", "expense", "-e", sql})
        start.RedirectStandardOutput = True
        Using run = Process.Start(start)
            Dim output = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output.Trim()
        End Using
    End Function
End Class
