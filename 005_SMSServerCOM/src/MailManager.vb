' Queued e-mail notices are MailInfo entries held in Notifier.MailMessages, and MailManager is a
' periodic service whose Run walks that queue under Notifier.ObjLock. Entries still within
' NotifyTimeout minutes of their OnDate are marked Sending and handed to a background thread,
' which builds and sends the SMTP message from IniConfig settings. Older entries are marked
' TimedOut, reported through MessageNotSent if they had already failed, and removed by key. A
' successful send removes the entry and raises DoVerbose and MessageSent. A failed send logs the
' exception, sets the entry back to Inactive and increments its retry count, so a later Run tries
' it again.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Mail
Imports System.Text
Imports SchedulerLib
Imports SchedulerLib.People
Imports Utility
Imports System.Threading
Imports ValvoTro
Imports System.Reflection


''' <summary>
''' One queued notice. Besides the receiver and text it stores the subject, sender name, comments
''' and attachment path read from IniConfig when it is constructed, so the message uses the values
''' that were current when the notice was queued.
''' </summary>
Public Class MailInfo

    Public Sub New(ByVal objPerson As Person, ByVal strText As String, ByVal dtmOnDate As Date)
        mobjReceiver = objPerson
        mstrText = strText
        mstrComment1 = IniConfig.Instance.Comment1
        mstrComment2 = IniConfig.Instance.Comment2
        mblnAuthenticate = (IniConfig.Instance.Aut_Rich <> 0)
        mstrSubject = IniConfig.Instance.ObjectMail
        mstrSender = IniConfig.Instance.NameMittente
        mstrAttachment = IniConfig.Instance.FilePathAttach
        mdtmOnDate = dtmOnDate
        ' The key is how Run and the sending thread find this entry in Notifier.MailMessages and
        ' remove it. It holds the receiver name, the text and the creation time to the second, so
        ' two notices with the same receiver and text created in the same second get equal keys.
        mstrKey = objPerson.Name _
                    & "|" & strText & "|" & Now.ToString("dd/MM/yyyy hh:mm:ss")
    End Sub

    Private mobjReceiver As Person
    Public ReadOnly Property Receiver() As Person
        Get
            Return mobjReceiver
        End Get
    End Property

    Private mstrSubject As String
    Public ReadOnly Property Subject() As String
        Get
            Return mstrSubject
        End Get
    End Property

    Private mstrSender As String
    Public ReadOnly Property Sender() As String
        Get
            Return mstrSender
        End Get
    End Property

    Private mstrText As String
    Public ReadOnly Property Text() As String
        Get
            ' After a failed attempt the retry count is appended, so "Pump stopped" on its second
            ' retry reads "Pump stopped - 2" in the mail body and in the raised events.
            If mintRetry = 0 Then
                Return mstrText
            Else
                Return mstrText & " - " & mintRetry
            End If
        End Get
    End Property

    Private mstrComment1 As String
    Public ReadOnly Property Comment1() As String
        Get
            Return mstrComment1
        End Get
    End Property

    Private mstrComment2 As String
    Public ReadOnly Property Comment2() As String
        Get
            Return mstrComment2
        End Get
    End Property

    Private mstrAttachment As String
    Public ReadOnly Property Attachment() As String
        Get
            Return mstrAttachment
        End Get
    End Property

    Private mblnAuthenticate As Boolean
    Public ReadOnly Property Authenticate() As Boolean
        Get
            Return mblnAuthenticate
        End Get
    End Property

    Private mstrKey As String
    Public ReadOnly Property Key() As String
        Get
            Return mstrKey
        End Get
    End Property

    Private mdtmOnDate As Date
    Public ReadOnly Property OnDate() As Date
        Get
            Return mdtmOnDate
        End Get
    End Property


#Region " Status "


    ''' <summary>
    ''' Inactive entries are the only ones Run picks up. Run or the send thread sets Sending, a
    ''' failed send sets it back to Inactive, and Run sets TimedOut once NotifyTimeout has passed.
    ''' </summary>
    Public Enum MailStatus
        Inactive
        Sending
        TimedOut
    End Enum

    Private mStatus As MailStatus
    Public Property Status() As MailStatus
        Get
            Return mStatus
        End Get
        Set(ByVal value As MailStatus)
            mStatus = value
        End Set
    End Property

#End Region


#Region " Retry "


    ''' <summary>
    ''' Raised through Notifier.MailRetryIncrement after each failed send. A nonzero value
    ''' suppresses the "Try sending" verbose message and makes a timed-out entry raise
    ''' MessageNotSent.
    ''' </summary>
    Private mintRetry As Integer
    Public Property Retry() As Integer
        Get
            Return mintRetry
        End Get
        Set(ByVal value As Integer)
            mintRetry = value
        End Set
    End Property

#End Region


End Class

<Serializable()> _
Public Class MailManager

    Inherits Utility.Service

    Public Delegate Sub MessageSentEventHandler(ByVal sender As Object, ByVal e As MailEventArgs)
    Public Delegate Sub MessageNotSentEventHandler(ByVal sender As Object, ByVal e As MailEventArgs)
    Public Delegate Sub DoVerboseEventHandler(ByVal sender As Object, ByVal strText As String)

    Public Sub New()
        MyBase.New("MailManager", "Sends the e-mail notices")
        ' Both flags are on only when the Email setting is nonzero.
        Runnable = (IniConfig.Instance.Email <> 0)
        Enabled = (IniConfig.Instance.Email <> 0)
        WaitTime = 1000
        mcolMailTimedOut = New Collection()
    End Sub

    Private mintMessageCounter As Integer

    ''' <summary>
    ''' Keys of expired entries are gathered here during the loop and removed after it, so the queue
    ''' is not changed while it is being enumerated. The collection is cleared at the end of each
    ''' pass.
    ''' </summary>
    Private mcolMailTimedOut As Collection

    Protected Overrides Sub Run()
        Try
            'Remove from the mailing list those messages that are timed out
            Dim objMailInfo As MailInfo
            SyncLock Notifier.ObjLock
                Dim objMailtemp As MailInfo
                For Each objMailtemp In Notifier.MailMessages
                    objMailInfo = objMailtemp
                    If objMailInfo.Status <> MailInfo.MailStatus.Inactive Then Continue For

                    ' With NotifyTimeout 10 and OnDate 09:00, sending is attempted on every pass
                    ' until 09:10. After that the entry is timed out.
                    If DateAdd(DateInterval.Minute, IniConfig.Instance.NotifyTimeout, objMailInfo.OnDate) >= Now Then
                        'Try sending
                        objMailInfo.Status = MailInfo.MailStatus.Sending
                        ' Returns as soon as the thread starts. The thread waits on the same lock
                        ' until this pass releases it.
                        SendMail(objMailInfo)
                    Else
                        'Queue the message for cleanup
                        objMailInfo.Status = MailInfo.MailStatus.TimedOut
                        ' An entry that expired without ever failing (Retry 0) is dropped without
                        ' an event.
                        If (objMailInfo.Retry > 0) Then
                            RaiseEvent MessageNotSent(Me, New MailEventArgs(objMailInfo.Text, objMailInfo.Receiver.Email, objMailInfo.Subject, objMailInfo.Retry, objMailInfo.Receiver.Name))
                        End If
                        mcolMailTimedOut.Add(objMailInfo.Key)
                    End If
                Next

                Dim strMailKey As String
                For Each strMailKey In mcolMailTimedOut
                    Notifier.RemoveMailMessage(strMailKey)
                Next
                mcolMailTimedOut.Clear()

            End SyncLock
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try

    End Sub

    Private Sub SendMail(ByVal objMailInfo As MailInfo)
        Dim t As New Thread(AddressOf SendMailWithThread)
        ' Background threads do not keep the process alive at shutdown.
        t.IsBackground = True
        t.Start(objMailInfo)
    End Sub

    Private Sub SendMailWithThread(ByVal objTmp As Object)
        Dim objMailInfo As MailInfo = Nothing
        Dim charSet As String = String.Empty

        Try
            objMailInfo = CType(objTmp, MailInfo)

            SyncLock Notifier.ObjLock
                Dim objMailtemp2 As MailInfo
                For Each objMailtemp2 In Notifier.MailMessages
                    Dim objMailInfoTmp As MailInfo = objMailtemp2
                    ' Entries are matched by key, so every queued entry sharing this key is marked
                    ' as well.
                    If objMailInfoTmp.Key = objMailInfo.Key Then
                        objMailInfoTmp.Status = MailInfo.MailStatus.Sending
                    End If
                Next
            End SyncLock

            If objMailInfo.Retry = 0 Then
                RaiseEvent DoVerbose(Me, "Try sending a mail message to: " & objMailInfo.Receiver.Name & " - " & objMailInfo.Text)
            End If
            ' In demo mode, the sixth and later attempts counted by this instance show the
            ' resource message and return without sending or changing the entry.
            If IniConfig.Instance.DemoVersion Then
                mintMessageCounter += 1
                If mintMessageCounter > 5 Then
                    SMSServer.ShowMessage(ResourceManagerContainer.Instance.Resourcer.GetString("MsgNoneAutoMail"), vbInformation, System.Windows.Forms.Application.ProductName)
                    Exit Sub
                End If
            End If
            Dim strUserDomain As String

            Try
                ' The registry value is used only in the fallback sender display name. Any read
                ' failure just leaves it empty.
                Dim strUserAndDomain = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\ConfRegUserDomain", "ConfRegStrUserDomain", String.Empty))
                strUserDomain = strUserAndDomain
            Catch ex As Exception
                strUserDomain = String.Empty
            End Try

            Dim client As New SmtpClient

            ' In Visual Basic, comparing a string to Nothing is also true for an empty string. The
            ' Catch below logs the error and returns the entry to the queue for the next pass.
            If IniConfig.Instance.ServerMail = Nothing Then
                Throw New InvalidOperationException(ResourceManagerContainer.Instance.Resourcer.GetString("MsgServerMailError"))
            End If

            client.Host = IniConfig.Instance.ServerMail
            client.Port = IniConfig.Instance.ServerPort


            Dim Messagex As New MailMessage
            ' Setting 4, for example, gives UTF-8 and "charset=utf-8". A value outside 0 to 6
            ' leaves the default body encoding and an empty charset string.
            Select Case IniConfig.Instance.Encoding
                Case 0
                    Messagex.BodyEncoding = Encoding.Default
                    charSet = "charset=us-ascii"
                Case 1
                    Messagex.BodyEncoding = Encoding.UTF32
                    charSet = "charset=utf-32"
                Case 2
                    Messagex.BodyEncoding = Encoding.Unicode
                    charSet = "charset=utf-16"
                Case 3
                    Messagex.BodyEncoding = Encoding.BigEndianUnicode
                    charSet = "charset=utf-16BE"
                Case 4
                    Messagex.BodyEncoding = Encoding.UTF8
                    charSet = "charset=utf-8"
                Case 5
                    Messagex.BodyEncoding = Encoding.UTF7
                    charSet = "charset=utf-7"
                Case 6
                    Messagex.BodyEncoding = Encoding.ASCII
                    charSet = "charset=us-ascii"
            End Select
            ' The subject uses the same encoding as the body.
            Messagex.SubjectEncoding = Messagex.BodyEncoding
            Messagex.Headers.Add("Content-Type", charSet)

            ' An empty configured subject is replaced by the localized "MsgNoneMail" text.
            If (objMailInfo.Subject = String.Empty) Then
                Messagex.Subject = ResourceManagerContainer.Instance.Resourcer.GetString("MsgNoneMail")
            Else
                Messagex.Subject = objMailInfo.Subject
            End If

            ' The body is the cleaned Comment1, then the notice text, then the cleaned Comment2.
            ' Each comment is joined with a line break only when its cleaned form is non-empty.
            Messagex.Body = String.Empty
            If Utilities.PulisciStringa(objMailInfo.Comment1).Length > 0 Then
                Messagex.Body = Utilities.PulisciStringa(objMailInfo.Comment1) & Environment.NewLine
            End If
            Messagex.Body &= objMailInfo.Text
            If Utilities.PulisciStringa(objMailInfo.Comment2).Length > 0 Then
                Messagex.Body &= Environment.NewLine & Utilities.PulisciStringa(objMailInfo.Comment2)
            End If

            'This member contains the name (or a descriptive title) of the mail sender.
            Dim SenderText As String
            ' Without a configured sender name, the display name becomes the machine name, a
            ' backslash and the registry value.
            If objMailInfo.Sender = String.Empty Then
                SenderText = Environment.MachineName & "\" & strUserDomain
            Else
                SenderText = objMailInfo.Sender
            End If

            Dim sender As MailAddress
            ' The configured address is used for both the Sender and From headers.
            sender = New MailAddress(IniConfig.Instance.AddressMittente, SenderText)
            Messagex.Sender = sender
            Messagex.From = sender

            If Not String.IsNullOrEmpty(objMailInfo.Attachment) Then
                Dim objMailAttachment As New Attachment(objMailInfo.Attachment)
                Messagex.Attachments.Add(objMailAttachment)
            End If


            ' Comparing with Nothing is also true for an empty string, so a receiver with no
            ' e-mail gets no To address.
            If (objMailInfo.Receiver.Email <> Nothing) Then
                sender = New MailAddress(objMailInfo.Receiver.Email, objMailInfo.Receiver.Name)
                Messagex.To.Add(CType(sender, MailAddress))
            End If
            ' The credentials are used only when Aut_Rich is positive. Otherwise the client sends
            ' without them.
            If IniConfig.Instance.Aut_Rich > 0 Then
                'Mail Server Authentication
                client.Credentials = New NetworkCredential(IniConfig.Instance.AuthUser, IniConfig.Instance.AuthPassword)
            End If

            If IniConfig.Instance.EnableSSL > 0 Then
                client.EnableSsl = True
            End If

            ' SmtpClient.Timeout is in milliseconds. With no recipient, no message is sent, yet
            ' the code below still removes the entry and raises both events.
            If Messagex.To.Count > 0 Then
                client.Timeout = IniConfig.Instance.SmtpTimeout
                client.Send(Messagex)
            End If

            ' Reached only if no exception occurred. The entry leaves the queue, so Run will not
            ' see it again.
            Notifier.RemoveMailMessage(objMailInfo.Key)

            RaiseEvent DoVerbose(Me, "Mail sent to " & objMailInfo.Receiver.Name & " - " & objMailInfo.Text)
            RaiseEvent MessageSent(Me, New MailEventArgs(objMailInfo.Text, objMailInfo.Receiver.Email, Messagex.Subject, objMailInfo.Retry, objMailInfo.Receiver.Name))

        Catch ex As System.Exception
            ' Any failure, including a missing server or a send error, returns the entry to
            ' Inactive with one more retry. The next Run pass then resends it until NotifyTimeout
            ' expires.
            WriteToLogFile(ex)
            SyncLock Notifier.ObjLock
                Dim objMailInfoTemp As MailInfo
                For Each objMailInfoTemp In Notifier.MailMessages
                    If objMailInfoTemp.Key = objMailInfo.Key Then
                        objMailInfoTemp.Status = MailInfo.MailStatus.Inactive
                        Notifier.MailRetryIncrement(objMailInfo.Key)
                    End If
                Next
            End SyncLock
        End Try
    End Sub

    Public Event MessageSent As MessageSentEventHandler
    Public Event MessageNotSent As MessageNotSentEventHandler
    Public Event DoVerbose As DoVerboseEventHandler

    ''' <summary>
    ''' Credentials holder that returns the same user name and password for any host, port and
    ''' authentication type.
    ''' </summary>
    Private NotInheritable Class AuthCredentials
        Implements ICredentialsByHost
        Public Sub New(ByVal User As String, ByVal Password As String)
            MyUser = User
            MyPassword = Password
        End Sub
        Dim MyUser As String
        Dim MyPassword As String

        Public Function GetCredential(ByVal host As String, ByVal port As Integer, ByVal authenticationType As String) As System.Net.NetworkCredential Implements System.Net.ICredentialsByHost.GetCredential
            Dim cred As New NetworkCredential
            With cred
                .UserName = MyUser
                .Password = MyPassword
            End With
            Return cred
        End Function
    End Class

End Class
