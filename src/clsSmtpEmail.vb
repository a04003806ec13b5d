' Builds and sends an SMTP email through System.Net.Mail, keeping recipients, body text and
' attachment names in the class's own fields. The fields reach the MailMessage MyEmail only inside
' SendEmail; SetSubject and AddAttachment are the exceptions and write to MyEmail at once.
' loadstuff, which both constructors call first, creates MyEmail, the SmtpClient and all the
' lists, and has to run before any method that touches them. Callers pick a server profile or set
' host, port, user and password, fill in the content, then call SendEmail. SendEmail checks the
' settings and wraps the body in an HTML or plain-text frame with a signature chosen by user. It
' then sends Bcc recipients in batches. The same content can be written to and read back from XML,
' or dumped to a text file.
Imports System.IO
Imports System.Net.Mail


Public Class clsSmtpEmail
    ''' <summary>
    ''' Batch size for Bcc sending. For example, 12000 Bcc addresses are sent as batches of 5000 and
    ''' 5000 inside the loop, then the remaining 2000 after it.
    ''' </summary>
    Private Const Max_Recipients As Integer = 5000

    ''' <summary>
    ''' Consumed only by setKnownServer. A value that matches none of its cases leaves the server
    ''' settings unchanged.
    ''' </summary>
    Public Enum KnownServer_Enum
        KNOWN_SERVER_ANA_EXCHANGE_metprv = 1
        KNOWN_SERVER_ANA_EXCHANGE_climatologie = 2
        KNOWN_SERVER_ANA_EXCHANGE_melvavex = 3
        KNOWN_SERVER_GOOGLE_GARRITEC = 11
    End Enum

    ''' <summary>
    ''' An empty string counts as "not set": SendEmail logs an error and returns False.
    ''' </summary>
    Private _host As String = ""
    Public Property host() As String
        Get
            Return _host
        End Get
        Set(ByVal value As String)
            _host = value
        End Set
    End Property

    ''' <summary>
    ''' -1 is the "not set" marker that SendEmail checks before sending.
    ''' </summary>
    Private _port As Integer = -1
    Public Property port() As Integer
        Get
            Return _port
        End Get
        Set(ByVal value As Integer)
            _port = value
        End Set
    End Property

    ''' <summary>
    ''' Besides the login, the SetStandardFor methods use this as the sender and optional recipient.
    ''' SendEmail falls back to it for reply-to, and GetSignature uses it to pick the signature
    ''' text.
    ''' </summary>
    Private _user As String = ""
    Public Property user() As String
        Get
            Return _user
        End Get
        Set(ByVal value As String)
            _user = value
        End Set
    End Property

    ''' <summary>
    ''' SendEmail refuses an empty value even when it is called with useCredentials False.
    ''' </summary>
    Private _password As String = ""
    Public Property password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses between the HTML wrapper and the plain-text body in SendEmail, and between the two
    ''' signature variants in GetSignature; SendEmail also copies it to MyEmail.IsBodyHtml.
    ''' </summary>
    Private _isHTML As Boolean = False
    Public Property isHTML() As Boolean
        Get
            Return _isHTML
        End Get
        Set(ByVal value As Boolean)
            _isHTML = value
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, SendEmail adds this to the reply-to list instead of user.
    ''' </summary>
    Private _replyToOverride As String = ""
    Public Property replyToOverride() As String
        Get
            Return _replyToOverride
        End Get
        Set(ByVal value As String)
            _replyToOverride = value
        End Set
    End Property

    ''' <summary>
    ''' Plain text built up by AddBody or importXML; it is turned into the final MailMessage body
    ''' only at send time.
    ''' </summary>
    Private _EmailBody As String = ""
    ''' <summary>
    ''' Addresses are kept as raw strings and are not checked when added. An invalid address only
    ''' fails when SendEmail adds it to the MailMessage collections.
    ''' </summary>
    Private _To_Recipients, _Cc_Recipients, _Bcc_Recipients As List(Of String)

    ''' <summary>
    ''' An empty string disables the per-send text logs written by CreateLogFile.
    ''' </summary>
    Private _logfolder As String = ""
    Public Property logfolder() As String
        Get
            Return _logfolder
        End Get
        Set(ByVal value As String)
            _logfolder = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True by SendEmail on its success path and by the SendCompleted handler; nothing in
    ''' this class resets it to False.
    ''' </summary>
    Private _sentSucessfully As Boolean = False
    Public Property sentSucessfully() As Boolean
        Get
            Return _sentSucessfully
        End Get
        Set(ByVal value As Boolean)
            _sentSucessfully = value
        End Set
    End Property

    Public Enum EmailError_Enum
        EMAILERROR_Sent_OK = 0
        EMAILERROR_Unknown = 1
        EMAILERROR_SendError = 2
        EMAILERROR_AttachmentNotFound = 3
    End Enum
    Private _errorDesc As EmailError_Enum = EmailError_Enum.EMAILERROR_Unknown

    Public Property errorDesc() As EmailError_Enum
        Get
            Return _errorDesc
        End Get
        Set(ByVal value As EmailError_Enum)
            _errorDesc = value
        End Set
    End Property

    Public Property EmailBody() As String
        Get
            Return _EmailBody
        End Get
        Set(ByVal value As String)
            _EmailBody = value
        End Set
    End Property
    ''' <summary>
    ''' Mirror of the subject. SetSubject writes both this field and MyEmail.Subject, but importXML
    ''' writes only this field, and SendEmail does not copy it to MyEmail.
    ''' </summary>
    Private _Subject As String
    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(ByVal value As String)
            _Subject = value
        End Set
    End Property
    ''' <summary>
    ''' File paths of the attachments. AddAttachment keeps this list and MyEmail.Attachments in
    ''' step, while importXML fills only this list.
    ''' </summary>
    Private _Attachments As List(Of String)
    Public Property Attachments() As List(Of String)
        Get
            Return _Attachments
        End Get
        Set(ByVal value As List(Of String))
            _Attachments = value
        End Set
    End Property

    ''' <summary>
    ''' The setters replace the whole list. Assigning Nothing makes the count properties,
    ''' AddRecipient and SendEmail throw on their next access.
    ''' </summary>
    Public Property To_Recipients() As List(Of String)
        Get
            Return _To_Recipients
        End Get
        Set(ByVal value As List(Of String))
            _To_Recipients = value
        End Set
    End Property
    Public Property Cc_Recipients() As List(Of String)
        Get
            Return _Cc_Recipients
        End Get
        Set(ByVal value As List(Of String))
            _Cc_Recipients = value
        End Set
    End Property
    Public Property Bcc_Recipients() As List(Of String)
        Get
            Return _Bcc_Recipients
        End Get
        Set(ByVal value As List(Of String))
            _Bcc_Recipients = value
        End Set
    End Property

    ''' <summary>
    ''' Count properties read the lists directly, so they need loadstuff to have run; a freshly
    ''' loaded instance returns 0.
    ''' </summary>
    Public ReadOnly Property get_To_Recipient_count() As Integer
        Get
            Return To_Recipients.Count
        End Get
    End Property
    Public ReadOnly Property get_CC_Recipient_count() As Integer
        Get
            Return Cc_Recipients.Count
        End Get
    End Property
    Public ReadOnly Property get_BCC_Recipient_count() As Integer
        Get
            Return Bcc_Recipients.Count
        End Get
    End Property

    ''' <summary>
    ''' Public so callers can set further MailMessage options before sending. It becomes Nothing
    ''' after a Bcc send whose last batch is smaller than Max_Recipients.
    ''' </summary>
    Public MyEmail As MailMessage
    Private MySmtpServer As SmtpClient

    ''' <summary>
    ''' setKnownServer must come first, so that user already holds the profile's address when it is
    ''' added as a recipient and used as sender. Passing False skips the copy to the account itself.
    ''' </summary>
    Public Sub SetStandardForMetPrvMailing(Optional ByVal addUserToRecipients As Boolean = True)
        setKnownServer(KnownServer_Enum.KNOWN_SERVER_ANA_EXCHANGE_metprv)
        If addUserToRecipients Then
            AddRecipient(MessageType_Enum.RECIPIENT_TYPE_To, user)
        End If
        Me.isHTML = True
        setSender(user)
    End Sub

    ''' <summary>
    ''' Same sequence as SetStandardForMetPrvMailing, with the melvavex profile, which also sets
    ''' replyToOverride.
    ''' </summary>
    Public Sub SetStandardForMelvavexMailing(Optional ByVal addUserToRecipients As Boolean = True)
        setKnownServer(KnownServer_Enum.KNOWN_SERVER_ANA_EXCHANGE_melvavex)
        If addUserToRecipients Then
            AddRecipient(MessageType_Enum.RECIPIENT_TYPE_To, user)
        End If

        Me.isHTML = True
        setSender(user)
    End Sub

    ''' <summary>
    ''' Same sequence, with the climatologie profile, which also sets replyToOverride to its own
    ''' account.
    ''' </summary>
    Public Sub SetStandardForClimatologieMailing(Optional ByVal addUserToRecipients As Boolean = True)
        setKnownServer(KnownServer_Enum.KNOWN_SERVER_ANA_EXCHANGE_climatologie)
        If addUserToRecipients Then
            AddRecipient(MessageType_Enum.RECIPIENT_TYPE_To, user)
        End If

        Me.isHTML = True
        setSender(user)
    End Sub

    ''' <summary>
    ''' Same sequence, with the Gmail profile on port 587.
    ''' </summary>
    Public Sub SetStandardForGmailMailing(Optional ByVal addUserToRecipients As Boolean = True)
        setKnownServer(KnownServer_Enum.KNOWN_SERVER_GOOGLE_GARRITEC)
        If addUserToRecipients Then
            AddRecipient(MessageType_Enum.RECIPIENT_TYPE_To, user)
        End If

        Me.isHTML = True
        setSender(user)
    End Sub

    ''' <summary>
    ''' Each case first sets user, then passes it back through setServer, which assigns it again
    ''' together with host, port and password. Only the climatologie and melvavex cases touch
    ''' replyToOverride; the other two keep whatever value it already had. The noUser parameter is
    ''' not read.
    ''' </summary>
    Public Sub setKnownServer(ByVal ServerIndex As KnownServer_Enum, Optional ByVal noUser As Boolean = False)
        Select Case ServerIndex
            Case KnownServer_Enum.KNOWN_SERVER_ANA_EXCHANGE_metprv
                user = "forecast@agency.example"
                setServer("smtp.agency.example", 25, user, "PASSWORD_PLACEHOLDER")
            Case KnownServer_Enum.KNOWN_SERVER_ANA_EXCHANGE_climatologie
                user = "climate.staff@agency.example"
                setServer("smtp.agency.example", 25, user, "PASSWORD_PLACEHOLDER")
                replyToOverride = "climate.staff@agency.example"
            Case KnownServer_Enum.KNOWN_SERVER_ANA_EXCHANGE_melvavex
                user = "service.head@agency.example"
                setServer("smtp.agency.example", 25, user, "PASSWORD_PLACEHOLDER")
                replyToOverride = "service.head@agency.example"
            Case KnownServer_Enum.KNOWN_SERVER_GOOGLE_GARRITEC
                user = "weather.office@mail.example"
                setServer("smtp.gmail.com", 587, user, "PASSWORD_PLACEHOLDER")
        End Select
    End Sub

    ''' <summary>
    ''' MailAddress parses the string and throws FormatException for an empty or malformed address.
    ''' MyEmail must already exist, so loadstuff has to run first.
    ''' </summary>
    Public Sub setSender(ByVal NewSender As String)
        MyEmail.From = New MailAddress(NewSender)
    End Sub
    ''' <summary>
    ''' Only stores the values; the SmtpClient itself is configured from them inside SendEmail.
    ''' </summary>
    Public Sub setServer(ByVal NewHost As String, ByVal NewPort As Integer, ByVal NewUser As String, ByVal NewPassword As String)
        Me.host = NewHost
        Me.port = NewPort
        Me.user = NewUser
        Me.password = NewPassword
    End Sub

    ''' <summary>
    ''' Replaces every object with a new, empty one, so calling it again discards earlier
    ''' recipients, attachments and MailMessage settings. The constructors rely on it before
    ''' anything else.
    ''' </summary>
    Public Sub loadstuff()
        MySmtpServer = New SmtpClient()
        MyEmail = New MailMessage

        To_Recipients = New List(Of String)
        Cc_Recipients = New List(Of String)
        Bcc_Recipients = New List(Of String)

        Attachments = New List(Of String)
    End Sub

    ''' <summary>
    ''' With the defaults this gives an empty, unconfigured message. With StandardMetprvMailing
    ''' True, the metprv profile is applied after loadstuff, because that profile writes to MyEmail
    ''' and the recipient lists.
    ''' </summary>
    Public Sub New(Optional ByVal StandardMetprvMailing As Boolean = False, Optional ByVal addUserToRecipients As Boolean = True)
        loadstuff()
        If StandardMetprvMailing Then
            SetStandardForMetPrvMailing(addUserToRecipients)
        End If

        MyEmail.SubjectEncoding = System.Text.Encoding.UTF8
        MyEmail.BodyEncoding = System.Text.Encoding.UTF8
    End Sub

    ''' <summary>
    ''' 0 selects metprv and 1 selects climatologie, both adding the account as a To recipient. 2
    ''' selects melvavex without adding it. Any other number leaves only the empty objects from
    ''' loadstuff. The encodings are set before the profile here, unlike in the other constructor.
    ''' </summary>
    Public Sub New(ByVal standardUser As Integer)
        loadstuff()
        MyEmail.SubjectEncoding = System.Text.Encoding.UTF8
        MyEmail.BodyEncoding = System.Text.Encoding.UTF8
        Select Case standardUser
            Case 0
                SetStandardForMetPrvMailing(True)
            Case 1
                SetStandardForClimatologieMailing(True)
            Case 2
                SetStandardForMelvavexMailing(False)
        End Select
    End Sub

    ''' <summary>
    ''' Splits a semicolon-separated string. For example "a@x; b@y;;" gives "a@x", " b@y", "" and
    ''' "". Only the first two are added; " b@y" keeps its leading space, because Trim is used only
    ''' for the emptiness test. Failures are logged and skipped.
    ''' </summary>
    Public Sub AddRecipientList(ByVal RecType As MessageType_Enum, ByVal Address As String)
        Dim splitted() As String
        Dim success As Boolean
        splitted = Split(Address, ";")
        For i = 0 To splitted.GetUpperBound(0)
            If Trim(splitted(i)) <> "" Then
                success = AddRecipient(RecType, splitted(i))
                If Not success Then myLog.NewError("Adding address: " & splitted(i))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Adds the string without validating it. A RecType matching no case adds nothing yet still
    ''' returns True; False comes only from an exception such as a list being Nothing.
    ''' </summary>
    Public Function AddRecipient(ByVal RecType As MessageType_Enum, ByVal Address As String) As Boolean
        Try
            Select Case RecType
                Case MessageType_Enum.RECIPIENT_TYPE_To
                    To_Recipients.Add(Address)
                Case MessageType_Enum.RECIPIENT_TYPE_Cc
                    Cc_Recipients.Add(Address)
                Case MessageType_Enum.RECIPIENT_TYPE_Bcc
                    Bcc_Recipients.Add(Address)
            End Select
            Return True
        Catch ex As Exception
            myLog.NewError(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The whole loop sits inside one Try, so entries added before a failure stay in the list even
    ''' though the result is False. A Nothing array also ends up in the Catch.
    ''' </summary>
    Public Function AddRecipientArray(ByVal RecType As MessageType_Enum, ByVal Address() As String) As Boolean
        Dim i As Integer
        Try
            For i = 0 To Address.GetUpperBound(0)
                Select Case RecType
                    Case MessageType_Enum.RECIPIENT_TYPE_To
                        To_Recipients.Add(Address(i))
                    Case MessageType_Enum.RECIPIENT_TYPE_Cc
                        Cc_Recipients.Add(Address(i))
                    Case MessageType_Enum.RECIPIENT_TYPE_Bcc
                        Bcc_Recipients.Add(Address(i))
                End Select
            Next
            Return True
        Catch ex As Exception
            myLog.NewError(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each call appends one line plus CRLF; AddBody("A") then AddBody("B") gives "A" CRLF "B"
    ''' CRLF. TextToHTML later splits on those same CRLFs.
    ''' </summary>
    Public Sub AddBody(ByVal NewLine As String)
        EmailBody = EmailBody & NewLine & vbCrLf
    End Sub
    ''' <summary>
    ''' Writes both the MailMessage subject used for sending and the Subject property used by
    ''' exportXML.
    ''' </summary>
    Public Sub SetSubject(ByVal NewSubject As String)
        MyEmail.Subject = NewSubject
        Subject = NewSubject
    End Sub

    ''' <summary>
    ''' The name is added to Attachments before the Attachment is constructed. If the constructor
    ''' throws, for example for a missing file, the name stays in Attachments but is absent from
    ''' MyEmail.Attachments, and the method returns False.
    ''' </summary>
    Public Function AddAttachment(ByVal FileName As String) As Boolean
        Try
            Attachments.Add(FileName)
            MyEmail.Attachments.Add(New System.Net.Mail.Attachment(FileName))
            Return True
        Catch ex As Exception
            myLog.NewError("Function: AddAttachment" & vbCrLf _
                            & "Parameter FileName = " & FileName & vbCrLf _
                            & ex.Message & vbCrLf _
                            & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the first entry on its own, then prefixes each later entry with sep. For example
    ''' ["a","b","c"] gives "a, b, c", and an empty list gives "".
    ''' </summary>
    Public Function getRecipientsString(ByVal recipienttype As MessageType_Enum, Optional ByVal sep As String = ", ") As String
        Dim i As Integer
        Dim s As String = ""
        Select Case recipienttype
            Case MessageType_Enum.RECIPIENT_TYPE_To
                If To_Recipients.Count > 0 Then
                    s = To_Recipients(0)
                End If
                For i = 1 To To_Recipients.Count - 1
                    s = s & sep & To_Recipients(i)
                Next
            Case MessageType_Enum.RECIPIENT_TYPE_Cc
                If Cc_Recipients.Count > 0 Then
                    s = Cc_Recipients(0)
                End If
                For i = 1 To Cc_Recipients.Count - 1
                    s = s & sep & Cc_Recipients(i)
                Next
            Case MessageType_Enum.RECIPIENT_TYPE_Bcc
                If Bcc_Recipients.Count > 0 Then
                    s = Bcc_Recipients(0)
                End If
                For i = 1 To Bcc_Recipients.Count - 1
                    s = s & sep & Bcc_Recipients(i)
                Next
        End Select

        Return s
    End Function

    Public Enum MessageType_Enum
        RECIPIENT_TYPE_To = 0
        RECIPIENT_TYPE_Cc = 1
        RECIPIENT_TYPE_Bcc = 2
    End Enum

    ''' <summary>
    ''' Opens the html, body and font elements; only the HTML variants of GetSignature, appended
    ''' after the body text, close body and html.
    ''' </summary>
    Private Function GetHTMLBodyHeader() As String
        Dim s As String = ""
        s = "<!doctype html>" & vbCrLf _
            & "<html>" & vbCrLf _
            & "    <head>" & vbCrLf _
            & "        <meta content=text/html charset=UTF-8 http-equiv=Content-Type> </meta>" & vbCrLf _
            & "    </head>" & vbCrLf _
            & "    <body>" & vbCrLf _
            & "        <font face=""Calibri"" size=""3"">" & vbCrLf

        Return s
    End Function

    ''' <summary>
    ''' Each CRLF-separated row becomes an indented line ending in &lt;br&gt;, and non-empty rows
    ''' get a space before the tag. Text is inserted as-is, so characters like &lt; or &amp; act as
    ''' markup. Example: "Hi" CRLF gives rows "Hi" and "", which become "Hi &lt;br&gt;",
    ''' "&lt;br&gt;", and then the extra closing "&lt;br&gt;".
    ''' </summary>
    Private Function TextToHTML(ByVal TextBody As String) As String
        Dim rows() As String
        Dim s As String = ""
        rows = Split(TextBody, vbCrLf, , )

        ' The function name serves as the accumulator and is what the function returns.
        TextToHTML = ""
        For i As Integer = 0 To UBound(rows)
            TextToHTML += "        " & rows(i) & IIf(rows(i) = "", "", " ") & "<br>" & vbCrLf
        Next i
        TextToHTML += "        <br>" & vbCrLf
    End Function

    ''' <summary>
    ''' Picks the text by exact match on user, so a profile address that differs in any character
    ''' falls to the Case Else block. Plain-text variants start with two blank lines to separate
    ''' them from the body.
    ''' </summary>
    Private Function GetSignature() As String
        Dim s As String = ""
        If Not isHTML Then
            Select Case user
                Case "climate.staff@agency.example"
                    s = vbCrLf & vbCrLf _
                        & "Jane Example" & vbCrLf _
                        & "GarriTec" & vbCrLf _
                        & "Divsion CLIMAT" & vbCrLf & vbCrLf _
                        & "EXAMPLE GOVERNMENT" & vbCrLf _
                        & "Example Ministry" & vbCrLf _
                        & "Example Agency" & vbCrLf & vbCrLf _
                        & "1, Example Street . 00000 Example City" & vbCrLf _
                        & "Tél. (+000) 555-0151" & vbCrLf _
                        & "Fax. (+000) 555-0199" & vbCrLf _
                        & "Email: climate.staff@agency.example" & vbCrLf _
                        & "http://www.weather.example/" & vbCrLf _
                        & "http://www.agency.example/"
                Case "service.head@agency.example"
                    s = vbCrLf & vbCrLf _
                        & "John Example" & vbCrLf _
                        & "GarriTec" & vbCrLf _
                        & "Chef de service" & vbCrLf & vbCrLf _
                        & "EXAMPLE GOVERNMENT" & vbCrLf _
                        & "Example Ministry" & vbCrLf _
                        & "Example Agency" & vbCrLf & vbCrLf _
                        & "1, Example Street . 00000 Example City" & vbCrLf _
                        & "Tél. (+000) 555-0101" & vbCrLf _
                        & "Fax. (+000) 555-0199" & vbCrLf _
                        & "Email: service.head@agency.example" & vbCrLf _
                        & "http://www.weather.example/" & vbCrLf _
                        & "http://www.agency.example/"
                Case Else
                    s = vbCrLf & vbCrLf _
                        & "GarriTec" & vbCrLf _
                        & "Prévisions" & vbCrLf & vbCrLf _
                        & "EXAMPLE GOVERNMENT" & vbCrLf _
                        & "Example Ministry" & vbCrLf _
                        & "Example Agency" & vbCrLf & vbCrLf _
                        & "1, Example Street . 00000 Example City" & vbCrLf _
                        & "Tél. (+000) 555-0111" & vbCrLf _
                        & "Fax. (+000) 555-0190" & vbCrLf _
                        & "Email: duty.forecaster@agency.example" & vbCrLf _
                        & "http://www.weather.example/" & vbCrLf _
                        & "http://www.agency.example/"
            End Select
        Else
            ' The HTML variants also close the body and html elements that GetHTMLBodyHeader
            ' opened, so they must be the last part of the HTML body.
            Select Case user
                Case "climate.staff@agency.example"
                    s = "        <font color=""#C00000""<b>Jane Example</b> </font> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>GarriTec</left> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>Divison CLIMAT</left> <br> <br>" & vbCrLf _
                        & "        <left>EXAMPLE GOVERNMENT</left> </font> <br>" & vbCrLf _
                        & "        <font color=""#C00000""<left>Example Ministry</left> </font> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>Example Agency <br> <br>" & vbCrLf _
                        & "        1, Example Street . 00000 Example City <br>" & vbCrLf _
                        & "        Tél. (+000) 555-0151 <br> Fax. (+000) 555-0199 <br>" & vbCrLf _
                        & "        Email: </font> </left> <a href=""mailto:climate.staff@agency.example"">climate.staff@agency.example</a> <br>" & vbCrLf _
                        & "        <a href=""http://www.weather.example/"">www.weather.example</a> <br>" & vbCrLf _
                        & "        <a href=""http://www.agency.example/"">www.agency.example</a> <br>" & vbCrLf _
                        & "    </body>" & vbCrLf _
                        & "</html>" & vbCrLf
                Case "service.head@agency.example"
                    s = "        <font color=""#C00000""<b>John Example</b> </font> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>GarriTec</left> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>Chef de service</left> <br> <br>" & vbCrLf _
                        & "        <left>EXAMPLE GOVERNMENT</left> </font> <br>" & vbCrLf _
                        & "        <font color=""#C00000""<left>Example Ministry</left> </font> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>Example Agency <br> <br>" & vbCrLf _
                        & "        1, Example Street . 00000 Example City <br>" & vbCrLf _
                        & "        Tél. (+000) 555-0101 <br> Fax. (+000) 555-0199 <br>" & vbCrLf _
                        & "        Email: </font> </left> <a href=""mailto:service.head@agency.example"">service.head@agency.example</a> <br>" & vbCrLf _
                        & "        <a href=""http://www.weather.example/"">www.weather.example</a> <br>" & vbCrLf _
                        & "        <a href=""http://www.agency.example/"">www.agency.example</a> <br>" & vbCrLf _
                        & "    </body>" & vbCrLf _
                        & "</html>" & vbCrLf
                Case Else
                    s = "        <font color=""#C00000""<b>GarriTec</b> </font> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>Prévisions</left> <br> <br>" & vbCrLf _
                        & "        <left>EXAMPLE GOVERNMENT</left> </font> <br>" & vbCrLf _
                        & "        <font color=""#C00000""<left>Example Ministry</left> </font> <br>" & vbCrLf _
                        & "        <font color=""#808080""<left>Example Agency <br> <br>" & vbCrLf _
                        & "        1, Example Street . 00000 Example City <br>" & vbCrLf _
                        & "        Tél. (+000) 555-0111 <br> Fax. (+000) 555-0190 <br>" & vbCrLf _
                        & "        Email: </font> </left> <a href=""mailto:Forecast@agency.example"">Forecast@agency.example</a> <br>" & vbCrLf _
                        & "        <a href=""http://www.weather.example/"">www.weather.example</a> <br>" & vbCrLf _
                        & "        <a href=""http://www.agency.example/"">www.agency.example</a> <br>" & vbCrLf _
                        & "    </body>" & vbCrLf _
                        & "</html>" & vbCrLf
            End Select
        End If
        Return s
    End Function

    ''' <summary>
    ''' Reads the shape that exportXML writes: an email element holding To, Cc and Bcc with "adress"
    ''' children, Subject, Body, and Attachments with "file" children. Values are appended to the
    ''' existing lists rather than replacing them. Attachments and Subject are not pushed into
    ''' MyEmail. Any other node name leaves everything unchanged, and the result is always True.
    ''' </summary>
    Public Function importXML(ByVal node As System.Xml.XmlNode) As Boolean
        If node.Name = "email" Then
            For Each child As System.Xml.XmlNode In node.ChildNodes
                Select Case child.Name
                    Case "To"
                        For Each address As System.Xml.XmlNode In child.ChildNodes
                            If address.Name = "adress" Then
                                Me.To_Recipients.Add(address.InnerText)
                            End If
                        Next
                    Case "Cc"
                        For Each address As System.Xml.XmlNode In child.ChildNodes
                            If address.Name = "adress" Then
                                Me.Cc_Recipients.Add(address.InnerText)
                            End If
                        Next
                    Case "Bcc"
                        For Each address As System.Xml.XmlNode In child.ChildNodes
                            If address.Name = "adress" Then
                                Me.Bcc_Recipients.Add(address.InnerText)
                            End If
                        Next
                    Case "Subject"
                        Me.Subject = child.InnerText
                    Case "Body"
                        Me.EmailBody = child.InnerText
                    Case "Attachments"
                        For Each attachment As System.Xml.XmlNode In child.ChildNodes
                            If attachment.Name = "file" Then
                                Me.Attachments.Add(attachment.InnerText)
                            End If
                        Next
                End Select
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes only the email element. Starting and ending the document and closing the writer are
    ''' the caller's job. The element and child names must stay identical to those importXML
    ''' matches, or a round trip loses data.
    ''' </summary>
    Public Function exportXML(ByVal writer As System.Xml.XmlWriter) As Boolean
        writer.WriteStartElement("email")
        writer.WriteStartElement("To")
        For i = 0 To Me.To_Recipients.Count - 1
            writer.WriteStartElement("adress")
            writer.WriteString(Me.To_Recipients(i))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()  'To
        writer.WriteStartElement("Cc")
        For i = 0 To Me.Cc_Recipients.Count - 1
            writer.WriteStartElement("adress")
            writer.WriteString(Me.Cc_Recipients(i))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()  'Cc
        writer.WriteStartElement("Bcc")
        For i = 0 To Me.Bcc_Recipients.Count - 1
            writer.WriteStartElement("adress")
            writer.WriteString(Me.Bcc_Recipients(i))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()  'Bcc
        writer.WriteStartElement("Subject")
        writer.WriteString(Me.Subject)
        writer.WriteEndElement()  'Subject
        writer.WriteStartElement("Body")
        writer.WriteString(Me.EmailBody)
        writer.WriteEndElement()
        writer.WriteStartElement("Attachments")
        For i = 0 To Me.Attachments.Count - 1
            writer.WriteStartElement("file")
            writer.WriteString(Me.Attachments(i))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement() 'attachments
        writer.WriteEndElement()  'email
        Return True
    End Function

    ''' <summary>
    ''' fileName is ByRef: if the file exists, ".txt" is replaced by "_2.txt", for example
    ''' "mail.txt" becomes "mail_2.txt", and the caller sees the new name. The subject and
    ''' attachments are read from MyEmail, while recipients and body come from the class's own
    ''' fields.
    ''' </summary>
    Public Function exportEmail(ByVal outputFolder As String, ByRef fileName As String) As Boolean
        Try
            System.IO.Directory.CreateDirectory(outputFolder)
            If System.IO.File.Exists(outputFolder & "\" & fileName) Then
                fileName = Replace(fileName, ".txt", "_2.txt", Compare:=vbBinaryCompare)
            End If
            ' The section markers let a reader split the file back into fields. Recipient and
            ' attachment sections list one entry per line.
            Using sw As New StreamWriter(outputFolder & "\" & fileName)
            With Me.MyEmail
                sw.WriteLine("<..To..>")
                For i = 0 To Me.To_Recipients.Count - 1
                    sw.WriteLine(Me.To_Recipients(i))
                Next
                sw.WriteLine("<..CC..>")
                For i = 0 To Me.Cc_Recipients.Count - 1
                    sw.WriteLine(Me.Cc_Recipients(i))
                Next
                sw.WriteLine("<..BCC..>")
                For i = 0 To Me.Bcc_Recipients.Count - 1
                    sw.WriteLine(Me.Bcc_Recipients(i))
                Next
                sw.WriteLine("<..Subject..>")
                sw.WriteLine(.Subject)
                sw.WriteLine("<..Body..>")
                sw.WriteLine(Me.EmailBody)
                sw.WriteLine("<..Attachments..> ")
                For i = 0 To .Attachments.Count - 1
                    sw.WriteLine(.Attachments(i))
                Next
            End With
            sw.Close()
            sw.Dispose()
            End Using

            Return True
        Catch ex As Exception
            myLog.NewError("Function: exportEmail" & vbCrLf _
                            & "Parameter oututFolder = " & outputFolder & vbCrLf _
                            & "Parameter fileName = " & fileName & vbCrLf _
                            & ex.Message & vbCrLf _
                            & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs in fixed stages: validate settings, configure the SmtpClient, set reply-to, build the
    ''' body, copy To and Cc, then send. The send is a single message, or a loop of Bcc batches.
    ''' Every failure is logged through myLog and reported as False.
    ''' </summary>
    Public Function SendEmail(Optional ByVal useCredentials As Boolean = True) As Boolean
        Dim pnt As Integer = 0
        Try
            If host = "" Then
                myLog.NewError("Email Error: Host not set")
                Return False
            End If
            If port = -1 Then
                myLog.NewError("Email Error: Port not set")
                Return False
            End If
            If user = "" Then
                myLog.NewError("Email Error: User not set")
                Return False
            End If
            If password = "" Then
                myLog.NewError("Email Error: Password not set")
                Return False
            End If
            If To_Recipients.Count = 0 Then
                myLog.NewError("Email Error: No recipients")
                Return False
            End If
            ' If From was never set it is Nothing, so this line throws and the outer Catch returns
            ' False.
            If MyEmail.From.Address = "" Then
                myLog.NewError("Email Error: No sender given")
                Return False
            End If

            myLog.NewEvent("Point 1")

            ' The client is configured again on every call from the current field values, so
            ' changing host or port between sends takes effect.
            With MySmtpServer
                .Host = Me.host
                .Port = Me.port
                If useCredentials Then .Credentials = New System.Net.NetworkCredential(Me.user, Me.password)
                .UseDefaultCredentials = False
                .EnableSsl = False
            End With
            myLog.NewEvent("Point 2")
            ' Removing before adding keeps the handler from being attached more than once when
            ' SendEmail is called repeatedly. SendCompleted is raised by SendAsync, not by the
            ' synchronous Send used below.
            RemoveHandler MySmtpServer.SendCompleted, AddressOf SendCompleted_Callback
            AddHandler MySmtpServer.SendCompleted, AddressOf SendCompleted_Callback
            myLog.NewEvent("Point 3")
            MyEmail.BodyEncoding = System.Text.Encoding.UTF8
            MyEmail.IsBodyHtml = Me.isHTML
            myLog.NewEvent("Point 4")
            ' ReplyToList.Add adds one more entry on each call to SendEmail on the same MyEmail.
            If replyToOverride <> "" Then
                MyEmail.ReplyToList.Add(replyToOverride)
            Else
                MyEmail.ReplyToList.Add(user)
            End If
            myLog.NewEvent("Point 5")
            ' HTML order matters: the header opens the document, TextToHTML fills it and the
            ' signature closes it. Plain text is the raw body followed by the signature.
            If isHTML Then
                MyEmail.Body = GetHTMLBodyHeader()
                MyEmail.Body += TextToHTML(EmailBody)
                MyEmail.Body += GetSignature()
            Else
                MyEmail.Body = EmailBody
                MyEmail.Body += GetSignature()
            End If
            myLog.NewEvent("Point 6")
            ' MailAddressCollection.Add parses each string. A malformed To or Cc address throws to
            ' the outer Catch, so nothing is sent.
            For i = 0 To To_Recipients.Count - 1
                MyEmail.To.Add(To_Recipients(i))
            Next
            myLog.NewEvent("Point 7")
            For i = 0 To Cc_Recipients.Count - 1
                MyEmail.CC.Add(Cc_Recipients(i))
            Next
            myLog.NewEvent("Point 8")

            ' Without Bcc recipients the message goes out once. The log file is written just
            ' before the send, so it records the message even if sending then fails; that failure
            ' returns False without a log entry.
            If Bcc_Recipients.Count = 0 Then
                Call CreateLogFile()
                myLog.NewEvent("Point 9")
                If IsNothing(MyEmail) Then
                    myLog.NewEvent("Point 9.1")
                    Return False
                Else
                    myLog.NewEvent("Point 9.2")
                    Try
                        MySmtpServer.Send(MyEmail)
                    Catch ex As Exception
                        Return False
                    End Try

                    myLog.NewEvent("Point 10")

                End If
            Else
                myLog.NewEvent("Point 11")

                ' A Bcc address that fails to parse is logged and skipped. Whenever the Bcc
                ' collection reaches Max_Recipients, that batch is logged, sent and cleared, and
                ' the same To and Cc go with every batch.
                For i = 0 To Bcc_Recipients.Count - 1
                    Try
                        MyEmail.Bcc.Add(Bcc_Recipients(i))
                    Catch ex As Exception
                        myLog.NewError("Error adding Email address: " & Bcc_Recipients(i) & ". Adress has been ignored")
                    End Try
                    If MyEmail.Bcc.Count = Max_Recipients Then
                        CreateLogFile()
                        MySmtpServer.Send(MyEmail)
                        MyEmail.Bcc.Clear()
                    End If
                Next i

                myLog.NewEvent("Point 12")
                ' Sends the final partial batch. Afterwards MyEmail is disposed and set to
                ' Nothing, so this instance needs loadstuff again before it can build another
                ' message.
                If MyEmail.Bcc.Count > 0 Then
                    myLog.NewEvent("Point 12.1")
                    Try
                        MySmtpServer.Send(MyEmail)
                    Catch ex As Exception
                        myLog.NewEvent("Point 12.1: Exception while sending...")
                        Return False
                    End Try
                    myLog.NewEvent("Point 12.2")
                    MyEmail.Dispose()
                    myLog.NewEvent("Point 12.3")
                    If Not IsNothing(MyEmail) Then MyEmail = Nothing
                End If
                myLog.NewEvent("Point 13")

            End If
            myLog.NewEvent("Point 14")

            ' Reached only when no exception escaped and no early Return ran.
            Me.sentSucessfully = True
            Return True
        Catch ex As Exception
            myLog.NewError("Function: SendEmail (Exception)" & vbCrLf _
                            & ex.Message & vbCrLf _
                            & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, "") & vbCrLf _
                            & ex.StackTrace & ", pnt=" & pnt)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks success when the SmtpClient raises SendCompleted.
    ''' </summary>
    Private Sub SendCompleted_Callback(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Me.sentSucessfully = True
    End Sub

    ''' <summary>
    ''' Skips logging entirely when no log folder is configured.
    ''' </summary>
    Private Sub CreateLogFile()
        If logfolder <> "" Then CreateEmailLogFiles(logfolder)
    End Sub

    ''' <summary>
    ''' Writes a text snapshot of MyEmail as it is about to be sent: From, To, CC, the current Bcc
    ''' batch, Subject and the final Body. When called from the Bcc loop it therefore records only
    ''' that batch's Bcc addresses.
    ''' </summary>
    Private Function CreateEmailLogFiles(ByVal OutputFolder As String) As Boolean
        Dim s As String
        Try
            ' The name is built from day.month.year, then hour, minute and second, then
            ' hundredths. The "hh" pattern gives a 12-hour clock, so morning and afternoon times
            ' can produce the same name.
            s = "Email_sent_" & Format(DateTime.Now, "dd.MM.yyyy_hh_mm_ss__ff") & ".txt"
            System.IO.Directory.CreateDirectory(OutputFolder)
            ' On a name clash ".txt" becomes "_2.txt", which is checked only once.
            If System.IO.File.Exists(OutputFolder & "\" & s) Then
                s = Replace(s, ".txt", "_2.txt", Compare:=vbBinaryCompare)
            End If
            Dim sw As New StreamWriter(OutputFolder & "\" & s)
            With MyEmail
                sw.WriteLine("From: " & Me.MyEmail.From.Address & vbCrLf)
                sw.Write("To: ")
                For i = 0 To Me.MyEmail.To.Count - 1
                    sw.Write(Me.MyEmail.To(i).Address)
                    If i < Me.MyEmail.To.Count - 1 Then sw.Write("; ")
                Next
                sw.WriteLine(vbCrLf)
                sw.Write("CC: ")
                For i = 0 To Me.MyEmail.CC.Count - 1
                    sw.Write(Me.MyEmail.CC(i).Address)
                    If i < Me.MyEmail.CC.Count - 1 Then sw.Write("; ")
                Next
                sw.WriteLine(vbCrLf)
                sw.Write("BCC: ")
                For i = 0 To Me.MyEmail.Bcc.Count - 1
                    sw.Write(Me.MyEmail.Bcc(i).Address)
                    If i < Me.MyEmail.Bcc.Count - 1 Then sw.Write("; ")
                Next
                sw.WriteLine(vbCrLf)
                sw.WriteLine("Subject: " & MyEmail.Subject & vbCrLf)
                sw.WriteLine("Body: " & MyEmail.Body & vbCrLf)
            End With
            sw.Close()
            Return True
        Catch ex As Exception
            myLog.NewError("Function: CreateEmailLogFiles" & vbCrLf _
                            & "Parameter OutputFolder = " & OutputFolder & vbCrLf _
                            & ex.Message & vbCrLf _
                            & ex.StackTrace)
            Return False
        End Try
    End Function
End Class
