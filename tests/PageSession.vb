Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' One browser session on the served page: it posts the form back as a browser would,
' with every input of the last answer and the fields that the test sets.
Public Class PageSession
    Private Const Address As String = "http://127.0.0.1:8080/LP_PendingProcedureSearch.aspx"
    Private ReadOnly _client As New HttpClient()
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Function [Get]() As String
        Return Answer(_client.GetAsync(Address).Result)
    End Function

    ' button: the name of the button pressed, or Nothing; then name, value pairs.
    Public Function Post(ByVal button As String, ParamArray nameValues() As String) As String
        Dim form As New Dictionary(Of String, String)(Fields)
        If button IsNot Nothing Then form(button) = button
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            form(nameValues(i)) = nameValues(i + 1)
        Next
        Return Answer(_client.PostAsync(Address, New FormUrlEncodedContent(form)).Result)
    End Function

    Private Function Answer(ByVal response As HttpResponseMessage) As String
        response.EnsureSuccessStatusCode()
        Dim html As String = response.Content.ReadAsStringAsync().Result
        Fields.Clear()
        For Each input As Match In Regex.Matches(html, "<input\b[^>]*>")
            If Attribute(input.Value, "type") <> "submit" Then Fields(Attribute(input.Value, "name")) = Attribute(input.Value, "value")
        Next
        Return html
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    ' The request numbers that the grid lists, in order.
    Public Shared Function Listed(ByVal html As String) As String()
        Return Regex.Matches(html, "<td>(RQ\d+)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Class
