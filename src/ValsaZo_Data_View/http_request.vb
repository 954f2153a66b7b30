Imports System.Net.Http
Imports System.Threading.Tasks

Namespace ValsaZo_Data_View
''' <summary>
''' Sends a dictionary of form fields to a URL and returns the response body as text, either
''' form-encoded in a POST body or escaped into a GET query string. Each call creates and disposes
''' its own HttpClient. Any failure, including a non-success status, is rethrown as an
''' ApplicationException that names the request kind and keeps the original as the inner exception.
''' </summary>
Public Class http_request

    Public Shared Async Function PostFormDataAsync(
            url As String,
            formData As Dictionary(Of String, String)
            ) As Task(Of String)

        Try
            Using client As New HttpClient()
                Dim content = New FormUrlEncodedContent(formData)
                Dim resp = Await client.PostAsync(url, content)
                ' A non-2xx status throws here, so the catch below turns it into the "POST failed"
                ' error.
                resp.EnsureSuccessStatusCode()
                Return Await resp.Content.ReadAsStringAsync()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("POST failed: " & ex.Message, ex)
        End Try
    End Function

    Public Shared Async Function GetFormDataAsync(
        url As String,
        formData As Dictionary(Of String, String)
        ) As Task(Of String)

        Try
            ' Keys and values are percent-escaped and the pairs joined with "&", so {"a b":"1"}
            ' becomes "a%20b=1". An empty dictionary yields an empty query.
            Dim query = String.Join("&",
                formData.Select(Function(kv) $"{Uri.EscapeDataString(kv.Key)}={Uri.EscapeDataString(kv.Value)}"))
            ' If the URL already has a query, the new pairs are appended with "&" instead of a
            ' second "?".
            Dim requestUri = If(url.Contains("?"), url & "&" & query, url & "?" & query)

            Using client As New HttpClient()
                Dim resp = Await client.GetAsync(requestUri)
                resp.EnsureSuccessStatusCode()
                Return Await resp.Content.ReadAsStringAsync()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("GET failed: " & ex.Message, ex)
        End Try
    End Function
End Class
End Namespace
