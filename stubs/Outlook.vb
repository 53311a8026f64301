' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't run here.
' It keeps its data in one folder, "<user app data>\Outlook stand-in": Send writes each message as
' a text file into its Sent folder, and contacts.csv holds the contacts the user edits
' (DisplayName, Email, FirstName, LastName, JobTitle, Company). Messages saved with SaveAs
' (.msg/.oft) use the same plain text format, not real MSG.
Imports Microsoft.VisualBasic.FileIO

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlSaveAsType
        olMSGUnicode = 9
    End Enum

    Public Module OutlookData
        ''' <summary>The stand-in's data folder, created with its Sent folder and contacts file.</summary>
        Public Function DataFolder() As String
            Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Outlook stand-in")
            Directory.CreateDirectory(Path.Combine(folder, "Sent"))
            Dim contacts As String = Path.Combine(folder, "contacts.csv")
            If Not File.Exists(contacts) Then File.WriteAllText(contacts, "DisplayName,Email,FirstName,LastName,JobTitle,Company" & vbCrLf)
            Return folder
        End Function

        ''' <summary>The rows of contacts.csv below its header: DisplayName, Email, FirstName, LastName, JobTitle, Company.</summary>
        Friend Function ReadContacts() As List(Of String())
            Dim rows As New List(Of String())
            Using parser As New TextFieldParser(Path.Combine(DataFolder(), "contacts.csv"))
                parser.SetDelimiters(",")
                parser.HasFieldsEnclosedInQuotes = True
                If Not parser.EndOfData Then parser.ReadFields()
                While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields()
                    ReDim Preserve fields(5)
                    rows.Add(fields.Select(Function(f) If(f, "")).ToArray())
                End While
            End Using
            Return rows
        End Function

        ''' <summary>True when every name is an email address or a contact's display name.</summary>
        Friend Function Resolve(names As IEnumerable(Of String)) As Boolean
            Dim contacts As List(Of String()) = ReadContacts()
            Return names.All(Function(n) n Like "?*@?*.?*" AndAlso Not n.Contains(" ") OrElse
                                 contacts.Any(Function(c) String.Equals(c(0), n, StringComparison.OrdinalIgnoreCase)))
        End Function
    End Module

    Public Class _Application
        Public Function GetNamespace(type As String) As [NameSpace]
            ' The type argument is ignored and any string gives a namespace, while Outlook's
            ' GetNamespace accepts only "MAPI".
            Return New [NameSpace]
        End Function
    End Class

    Public Class Application
        Inherits _Application

        Public Function CreateItem(itemType As OlItemType) As Object
            Return New MailItem
        End Function

        ''' <summary>A new message read from a file that SaveAs wrote.</summary>
        Public Function CreateItemFromTemplate(templatePath As String) As Object
            Return MailItem.Read(templatePath)
        End Function
    End Class

    Public Class [NameSpace]
        ''' <summary>The session object handed to the address book.</summary>
        Public ReadOnly Property MAPIOBJECT As Object
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Messages are already in the Sent folder when sent; this records the call.</summary>
        Public Sub SendAndReceive(showProgressDialog As Boolean)
            ' Only appends a time line to SendReceive.log, while Outlook's SendAndReceive starts a
            ' real send/receive of all accounts.
            File.AppendAllText(Path.Combine(DataFolder(), "SendReceive.log"), Now.ToString("s") & vbCrLf)
        End Sub
    End Class

    Public Class Inspector
        Public Property CurrentItem As Object
    End Class

    Public Class Account
        Public Property SmtpAddress As String
    End Class

    Public Class Attachments
        Friend ReadOnly Files As New List(Of String)

        Public Function Add(source As String) As Object
            If Not File.Exists(source) Then Throw New FileNotFoundException("Cannot find the file to attach.", source)
            Files.Add(Path.GetFullPath(source))
            ' Returns the path it was given instead of an Attachment object, as Outlook's
            ' Attachments.Add does, so the result has no attachment members.
            Return source
        End Function
    End Class

    ''' <summary>The recipients of a message are the addresses in its To, CC and BCC lines.</summary>
    Public Class Recipients
        Private ReadOnly m_item As MailItem

        Friend Sub New(item As MailItem)
            m_item = item
        End Sub

        Private Function Names() As String()
            Return (m_item.To & ";" & m_item.CC & ";" & m_item.BCC).Split(";"c).Select(Function(n) n.Trim()).Where(Function(n) n <> "").ToArray()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Names().Length
            End Get
        End Property

        ''' <summary>
        ''' Resolves against contacts.csv and the address shape only, while Outlook checks every
        ''' recipient against its address books and marks each as resolved or not.
        ''' </summary>
        Public Function ResolveAll() As Boolean
            Return Resolve(Names())
        End Function
    End Class

    Public Class MailItem
        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property [To] As String = ""
        Public Property CC As String = ""
        Public Property BCC As String = ""
        Public Property SendUsingAccount As Account
        Public ReadOnly Property Attachments As New Attachments
        Public ReadOnly Property Recipients As Recipients

        Public Sub New()
            Recipients = New Recipients(Me)
        End Sub

        Public Function GetInspector() As Inspector
            Return New Inspector With {.CurrentItem = Me}
        End Function

        Public Sub SaveAs(path As String, Optional type As Object = Nothing)
            File.WriteAllText(path, ToText())
        End Sub

        ''' <summary>Writes the message into the Sent folder.</summary>
        Public Sub Send()
            Dim name As String = Now.ToString("yyyyMMdd-HHmmss-fffffff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt"
            File.WriteAllText(Path.Combine(DataFolder(), "Sent", name), ToText())
        End Sub

        ''' <summary>
        ''' Does nothing here, so the message stays as it is, unlike Outlook, where Delete moves the
        ''' item to Deleted Items.
        ''' </summary>
        Public Sub Delete()
        End Sub

        ''' <summary>A window to edit the message; with modal True it returns when closed.</summary>
        Public Sub Display(Optional modal As Object = False)
            Dim window As New MailItemWindow(Me)
            If CBool(modal) Then
                window.ShowDialog()
            Else
                window.Show()
            End If
        End Sub

        Private Function ToText() As String
            Dim text As New Text.StringBuilder
            text.AppendLine("Account: " & If(SendUsingAccount Is Nothing, "", SendUsingAccount.SmtpAddress))
            text.AppendLine("To: " & [To])
            text.AppendLine("CC: " & CC)
            text.AppendLine("BCC: " & BCC)
            text.AppendLine("Subject: " & Subject)
            For Each attached As String In Attachments.Files
                text.AppendLine("Attachment: " & attached)
            Next
            text.AppendLine()
            text.Append(Body)
            Return text.ToString()
        End Function

        Friend Shared Function Read(filePath As String) As MailItem
            Dim item As New MailItem
            Dim lines As String() = File.ReadAllText(filePath).Split({vbCrLf, vbLf}, StringSplitOptions.None)
            Dim i As Integer = 0
            While i < lines.Length AndAlso lines(i) <> ""
                Dim colon As Integer = lines(i).IndexOf(": ")
                Dim value As String = If(colon < 0, "", lines(i).Substring(colon + 2))
                Select Case If(colon < 0, lines(i).TrimEnd(":"c), lines(i).Substring(0, colon))
                    Case "Account" : If value <> "" Then item.SendUsingAccount = New Account With {.SmtpAddress = value}
                    Case "To" : item.To = value
                    Case "CC" : item.CC = value
                    Case "BCC" : item.BCC = value
                    Case "Subject" : item.Subject = value
                    Case "Attachment" : item.Attachments.Files.Add(value)
                End Select
                i += 1
            End While
            item.Body = String.Join(vbCrLf, lines.Skip(i + 1))
            Return item
        End Function
    End Class

    ''' <summary>The message window: account, To, CC, subject and body.</summary>
    Friend Class MailItemWindow
        Inherits Form

        Private ReadOnly m_item As MailItem
        Friend ReadOnly txtAccount As New TextBox
        Friend ReadOnly txtTo As New TextBox
        Friend ReadOnly txtCC As New TextBox
        Friend ReadOnly txtSubject As New TextBox
        Friend ReadOnly txtBody As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}

        Public Sub New(item As MailItem)
            m_item = item
            Text = "Message"
            ClientSize = New Size(480, 330)
            Dim y As Integer = 10
            For Each field In {Tuple.Create("From:", txtAccount), Tuple.Create("To:", txtTo), Tuple.Create("CC:", txtCC), Tuple.Create("Subject:", txtSubject)}
                Controls.Add(New Label With {.Text = field.Item1, .Location = New Point(10, y + 3), .AutoSize = True})
                field.Item2.SetBounds(70, y, 400, 20)
                Controls.Add(field.Item2)
                y += 28
            Next
            txtBody.SetBounds(10, y, 460, 290 - y)
            Controls.Add(txtBody)
            Dim done As New Button With {.Text = "Close", .Location = New Point(395, 300)}
            AddHandler done.Click, Sub() Close()
            Controls.Add(done)
            txtAccount.Text = If(item.SendUsingAccount Is Nothing, "", item.SendUsingAccount.SmtpAddress)
            txtTo.Text = item.To
            txtCC.Text = item.CC
            txtSubject.Text = item.Subject
            txtBody.Text = item.Body
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            m_item.SendUsingAccount = If(txtAccount.Text.Trim() = "", Nothing, New Account With {.SmtpAddress = txtAccount.Text.Trim()})
            m_item.To = txtTo.Text
            m_item.CC = txtCC.Text
            m_item.Subject = txtSubject.Text
            m_item.Body = txtBody.Text
            MyBase.OnFormClosed(e)
        End Sub
    End Class

End Namespace
