' Posts a dictionary as a URL-encoded form and returns the JSON reply converted to XML text under
' a "root" element.
Option Explicit On
Imports System.Text
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Function PostEt(ByVal url As String, ByVal PostData As Dictionary(Of String, Object)) As Object
        Dim Json = ""
        Dim key As String
        Dim sb As StringBuilder = New StringBuilder 'formpost key=value
        For Each key In PostData.Keys
            ' Only values are URL-encoded, via ToString; keys go in as they are, and every pair
            ' ends with "&".
            sb.Append(key + "=" + WebUtility.UrlEncode(PostData(key).ToString) + "&")
        Next
        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"

        Dim enc As Encoding = Encoding.UTF8
        ' Substring drops the final "&"; an empty dictionary gives length -1 and throws.
        Dim byteData() As Byte = enc.GetBytes(sb.ToString.Substring(0, sb.ToString.Length - 1))
        Using requestStream As Stream = request.GetRequestStream
            requestStream.Write(byteData, 0, byteData.Length)
        End Using
        Using response As HttpWebResponse = DirectCast(request.GetResponse, HttpWebResponse), reader As New StreamReader(response.GetResponseStream)
            Json = reader.ReadToEnd()
        End Using

        Dim doc As XmlNode = JsonConvert.DeserializeXmlNode(Json, "root")
        ' For a reply {"a":1}, this returns "<root><a>1</a></root>".
        Return doc.InnerXml
    End Function

End Class
