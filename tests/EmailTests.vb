Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' clsSmtpEmail and the agents' addresses: J13 through the program's own code. The send test needs the SMTP
''' server of stubs/smtp/start.sh (smtp.agency.example:25, one file per mail in $SHIFTPLAN_MAILBOX/new,
''' default /tmp/shiftplan-mail).
''' </summary>
Public Class EmailTests

    Private Shared Function mailbox() As String
        Dim box As String = Environment.GetEnvironmentVariable("SHIFTPLAN_MAILBOX")
        ' An empty variable is treated like a missing one and gives the default folder.
        Return Path.Combine(If(String.IsNullOrEmpty(box), "/tmp/shiftplan-mail", box), "new")
    End Function

    Private Shared Function newMail(subject As String, attachment As String) As clsSmtpEmail
        ' A log is only created when none is set, so one made by an earlier test is kept.
        If IsNothing(MyLog) Then MyLog = New cls_LogAndError
        Dim m As New clsSmtpEmail(2)
        m.AddRecipient(clsSmtpEmail.MessageType_Enum.RECIPIENT_TYPE_To, "anna.albers@staff.example")
        m.SetSubject(subject)
        m.AddBody("Please find attached the shift plan.")
        Assert.True(m.AddAttachment(attachment))
        Return m
    End Function

    <Fact>
    Sub J13_SendEmailDeliversTheMailWithItsAttachment()
        Dim file1 As String = Path.Combine(Path.GetTempPath(), "Shiftplan_Dec.2026_ALB.pdf")
        File.WriteAllText(file1, "%PDF-1.4 test")
        ' A new Guid in the subject tells this run's mail apart from older files left in the
        ' mailbox folder.
        Dim subject As String = "Shift plan test " & Guid.NewGuid.ToString("N")

        Assert.True(newMail(subject, file1).SendEmail(True))

        Dim mail As String = Directory.GetFiles(mailbox()).Select(Function(f) File.ReadAllText(f)).
            FirstOrDefault(Function(t) t.Contains(subject))
        Assert.NotNull(mail)
        Assert.Contains("To: anna.albers@staff.example", mail)
        Assert.Contains("Shiftplan_Dec.2026_ALB.pdf", mail)
    End Sub

    <Fact>
    Sub SendEmailReturnsFalseWhenNoServerListens()
        ' Port 0 makes the system pick a free port; stopping the listener leaves that port with
        ' nothing listening, so the connection is refused.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim freePort As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim file1 As String = Path.Combine(Path.GetTempPath(), "Shiftplan_Dec.2026_BRU.xlsx")
        File.WriteAllText(file1, "x")
        Dim m As clsSmtpEmail = newMail("unsent", file1)
        ' User and password are passed back unchanged; only the port is replaced by the free one.
        m.setServer("smtp.agency.example", freePort, m.user, m.password)

        Assert.False(m.SendEmail(True))
    End Sub

    <Fact>
    Sub EmailAddressIsForeNameDotNameWithoutSpacesOrAccents()
        Dim a As New clsAgent With {.foreName = "Hélène", .name = "Van Dö"}
        ' Hélène gives helene and Van Dö gives vandoe: the space is dropped, é becomes e and ö
        ' becomes oe.
        Assert.Equal("helene.vandoe@staff.example", a.emailAddress)
    End Sub
End Class
