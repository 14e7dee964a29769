Namespace Passwordstate

    Public Class PasswordList

        ' Deletes the access request and, where SendEmail is True, emails the user who asked that it was denied, with the reason.
        ' An AccessRequestID that is not in the database deletes nothing and sends nothing.
        Public Shared Sub DeleteAccessRequest(ByVal AccessRequestID As Integer, ByVal SendEmail As Boolean, ByVal Reason As String)

            ' Both stay unassigned until the reader returns a row, and every path that reaches the
            ' mail step has read one.
            Dim EmailAddress As String
            Dim PasswordListName As String

            Using conn As New OdbcConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
                conn.Open()
                ' The inner join means a request whose PasswordListID has no row in PasswordLists
                ' also returns no row, so it is treated like an unknown ID.
                Dim cmd As New OdbcCommand("SELECT AccessRequests.EmailAddress, PasswordLists.PasswordList FROM AccessRequests" &
                    " JOIN PasswordLists ON PasswordLists.PasswordListID = AccessRequests.PasswordListID WHERE AccessRequests.AccessRequestID = ?", conn)
                cmd.Parameters.AddWithValue("AccessRequestID", AccessRequestID)
                ' The reader is closed at End Using before the DELETE runs on the same connection.
                Using reader As OdbcDataReader = cmd.ExecuteReader()
                    ' Returning here disposes the connection and skips both the delete and the
                    ' mail.
                    If reader.Read() = False Then Return
                    EmailAddress = reader.GetString(0)
                    PasswordListName = reader.GetString(1)
                End Using

                cmd = New OdbcCommand("DELETE FROM AccessRequests WHERE AccessRequestID = ?", conn)
                cmd.Parameters.AddWithValue("AccessRequestID", AccessRequestID)
                cmd.ExecuteNonQuery()
            End Using

            ' The mail goes out only after the delete has run and the connection is closed, so a
            ' failed send leaves the request already deleted.
            If SendEmail = True Then
                Using mail As New MailMessage()
                    mail.To.Add(EmailAddress)
                    mail.Subject = "Access Request Denied"
                    ' Reason is inserted as given, so an empty reason leaves "Reason: " with
                    ' nothing after it.
                    mail.Body = "Your request for access to the password list '" & PasswordListName & "' has been denied." & vbCrLf & vbCrLf & "Reason: " & Reason
                    ' With no arguments, SmtpClient takes its host or delivery method from the
                    ' mail settings in configuration.
                    Using client As New SmtpClient()
                        client.Send(mail)
                    End Using
                End Using
            End If

        End Sub

    End Class

End Namespace
