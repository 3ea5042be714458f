''' <summary>Functions that the billing pages share.</summary>
Public Class GenFunction

    ''' <summary>Sends a user who has not signed in to the sign-in address (setting "SignInUrl") and ends the request.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UserCode") Is Nothing Then
            context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl"), True)
        End If
    End Sub

    ''' <summary>Parses the text in exactly that format; False when it can't.</summary>
    Public Function ConvertToDate(text As String, ByRef result As Date, format As String) As Boolean
        Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
    End Function

    ''' <summary>Appends the message and the exception to the error log of the day, in the folder of the setting "ErrorLogFolder".</summary>
    Public Sub AddToLogFile(message As String, ex As Exception, pageName As String, userCode As String)
        Dim folder As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("ErrorLogFolder"))
        Directory.CreateDirectory(folder)
        File.AppendAllText(Path.Combine(folder, "Error_" & Date.Now.ToString("yyyyMMdd") & ".log"),
                           Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & pageName & " " & userCode & " " & message & Environment.NewLine & ex.ToString() & Environment.NewLine)
    End Sub

    ''' <summary>Registers the script to run in the browser after a full or an async postback: at the form's end when isStartupScript, else at its start.</summary>
    Public Sub RunScript(page As Page, script As String, isStartupScript As Boolean)
        Dim key As String = Guid.NewGuid().ToString("N")
        If isStartupScript Then
            ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
        Else
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), key, script, True)
        End If
    End Sub

End Class
