' Stand-in for the SMS provider's web gateway, which commands the phone network and can't be had
' here. The program's fixed gateway URL reaches it through the http_proxy setting. It does the
' provider's part that the program reads back: one SendSMS row per number, then a reply with
' SUCCESSFULLY; an id that is not a UserDetail user gets a reply without it.
Imports System.Net.Sockets

Public Module Gateway

    ' One request a connection. The reply's end is the connection's close, with no
    ' Content-Length: Mono then frees the connection once the body is read, although the program
    ' never closes its responses.
    Public Sub Answer(ByVal client As TcpClient)
        Try
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim requestLine As String = reader.ReadLine()
            While reader.ReadLine() <> ""
            End While
            Dim target As String = requestLine.Split(" "c)(1)
            Dim query As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If target.Contains("?") Then
                For Each pair As String In target.Substring(target.IndexOf("?"c) + 1).Split("&"c)
                    Dim parts() As String = pair.Split(New Char() {"="c}, 2)
                    query(parts(0)) = Uri.UnescapeDataString(If(parts.Length > 1, parts(1), ""))
                Next
            End If
            Dim reply() As Byte = Encoding.UTF8.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                                                         "Connection: close" & vbCrLf & vbCrLf & Record(query))
            stream.Write(reply, 0, reply.Length)
        Catch ex As Exception
            Console.WriteLine("Gateway: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    Private Function Record(ByVal query As Dictionary(Of String, String)) As String
        Dim userid As String = If(query.ContainsKey("id"), query("id"), "")
        Dim message As String = If(query.ContainsKey("msg"), query("msg"), "")
        Dim partSize As Integer = If(query.ContainsKey("tm") AndAlso query("tm") = "U", 70, 160)
        Dim credit As Integer = Math.Max(1, CInt(Math.Ceiling(message.Length / partSize)))
        Dim sent As String = If(query.ContainsKey("stime"), query("stime"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
        Using db As SqliteConnection = OpenDatabase()
            Using check As New SqliteCommand("select count(*) from UserDetail where Userid = @userid", db)
                check.Parameters.AddWithValue("@userid", userid)
                If CLng(check.ExecuteScalar()) = 0 Then Return "INVALID USER ID OR PASSWORD"
            End Using
            For Each number As String In If(query.ContainsKey("mob"), query("mob"), "").Split(","c)
                If number.Trim() = "" Then Continue For
                Using insert As New SqliteCommand("insert into SendSMS(userid, MobileNo, Msgdet, senddate, Credit, DelStatus) values (@userid, @mobile, @msg, @sent, @credit, 0)", db)
                    insert.Parameters.AddWithValue("@userid", userid)
                    insert.Parameters.AddWithValue("@mobile", number.Trim())
                    insert.Parameters.AddWithValue("@msg", message)
                    insert.Parameters.AddWithValue("@sent", sent)
                    insert.Parameters.AddWithValue("@credit", credit)
                    insert.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return "MESSAGE SENT SUCCESSFULLY"
    End Function

End Module
