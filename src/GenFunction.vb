''' <summary>
''' Page helpers: CheckSession throws when a request carries a session cookie but the server had to
''' start a new session, and AddToLogFile appends a timestamped error entry to a text log under
''' App_Data.
''' </summary>
Public Class GenFunction
    Public Sub CheckSession()
        Dim context As System.Web.HttpContext = System.Web.HttpContext.Current
        ' A cookie with a new session means the earlier session is gone. A first visit sends no
        ' cookie, so it is not flagged.
        If context.Request.Cookies("ASP.NET_SessionId") IsNot Nothing AndAlso context.Session.IsNewSession Then
            Throw New Exception("Session has expired.")
        End If
    End Sub

    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userName As String, ByVal pageName As String)
        Dim path As String = System.Web.HttpContext.Current.Server.MapPath("~/App_Data/ErrorLog.txt")
        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
        ' Writes a header line, then the full exception text. ex must not be Nothing.
        System.IO.File.AppendAllText(path, Now & " | " & message & " | " & userName & " | " & pageName & vbCrLf & ex.ToString() & vbCrLf)
    End Sub
End Class
