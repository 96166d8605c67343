' Sends each message as the body of an email to every address in the collection given at
' construction, with the subject fixed at construction. The SMTP server, port, sender and
' credentials come from the application settings. If sending fails, the application's notifier is
' switched to a sound notifier before the error is displayed.
Imports System.Net.Mail

Public Class NotifyEmail : Implements INotification
    Private classToAddress As String
    Private classSubject As String
    Private classAddresses As Collection

    Private Notification As INotification




    Public Sub New(ToAddress As Collection, Subject As String)
        classAddresses = ToAddress
        classSubject = Subject
    End Sub

    Public Sub Notify(Message As String) Implements INotification.Notify
        Dim Email As MailMessage = Nothing
        Dim MailClient As SmtpClient = Nothing
        Try



            Email = New MailMessage
            Email.From = New MailAddress("UtiLocate FTP 2 <" & My.Settings.EmailFromAddress & ">")


            ' Each item is cast to String. A malformed address makes MailAddress throw, which goes
            ' to Catch, and then no mail is sent to anyone.
            For Each address As String In classAddresses
                Email.To.Add(New MailAddress(address))
            Next
            Email.Subject = classSubject
            Email.Body = Message

            MailClient = New SmtpClient(My.Settings.EmailSMTPServer)
            MailClient.DeliveryMethod = SmtpDeliveryMethod.Network
            MailClient.Port = My.Settings.EmailSMTPPort

            Dim Credentials As New System.Net.NetworkCredential
            Credentials.UserName = My.Settings.EmailUsername
            Credentials.Password = My.Settings.EmailPassword

            ' Default credentials are turned off so that the user name and password from the
            ' settings are used.
            MailClient.UseDefaultCredentials = False
            MailClient.Credentials = Credentials

            MailClient.Send(Email)
        Catch ex As Exception
            CodeConstructionTools.ChangeNotification(NotificationFactory.getNotifySound(My.Settings.Sound))
            CodeConstructionTools.DisplayError(ex, "Notify: System was unable to complete the operation")
        Finally
            ' Either object may still be Nothing if an earlier line threw, hence the checks before
            ' Dispose.
            If MailClient IsNot Nothing Then MailClient.Dispose()
            If Email IsNot Nothing Then Email.Dispose()
        End Try
    End Sub
End Class
