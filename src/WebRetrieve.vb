Imports System.Net
Imports System.IO
Imports System.Text

Class WebRetrieve

    Public Shared Function ReadPage(ByVal url As String) As String
        Dim request As HttpWebRequest = WebRequest.Create(url)
        Using response As HttpWebResponse = request.GetResponse()
            ' Decodes the body with the charset named in the response headers, so each page is read in
            ' its own declared character set; a name this system doesn't know falls back to its default.
            Dim responseEncoding As Encoding = Encoding.Default
            Try
                responseEncoding = Encoding.GetEncoding(response.CharacterSet)
            Catch ex As ArgumentException
            End Try
            Using s As StreamReader = New StreamReader(response.GetResponseStream(), responseEncoding)
                Return s.ReadToEnd()
            End Using
        End Using

    End Function

End Class
