Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Xml.Serialization
Imports ElnetoShared
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO

Namespace Global.RecurringEmailPro.RecurringEmailProShared

    ''' <summary>
    ''' All stored schedules, kept as XML at the FileSettingsLocation setting (by default
    ''' ScheduledEmailsPro.xml in the app data folder).
    ''' </summary>
    Public Class CScheduledEmails
        Private Shared ReadOnly m_serializer As New XmlSerializer(GetType(List(Of CScheduledEmail)), New XmlRootAttribute("ScheduledEmails"))
        Private m_list As New List(Of CScheduledEmail)

        Private Shared Function FileLocation() As String
            Return GetSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmailPro", "FileSettingsLocation", CYSUtil.YSUtil_GetAppDataFolder(False) & "ScheduledEmailsPro.xml")
        End Function

        ''' <summary>Reads every schedule; a missing file is an empty list.</summary>
        Public Function Load() As Boolean
            Try
                m_list = New List(Of CScheduledEmail)
                If File.Exists(FileLocation()) Then
                    Using reader As New StreamReader(FileLocation())
                        m_list = CType(m_serializer.Deserialize(reader), List(Of CScheduledEmail))
                    End Using
                End If
                Return True
            Catch ex As Exception
                GlobalShared.WriteToLog("CScheduledEmails.Load", ex.Message)
                Return False
            End Try
        End Function

        Public Function Save() As Boolean
            Try
                Using writer As New StreamWriter(FileLocation())
                    m_serializer.Serialize(writer, m_list)
                End Using
                Return True
            Catch ex As Exception
                GlobalShared.WriteToLog("CScheduledEmails.Save", ex.Message)
                Return False
            End Try
        End Function

        Public Function Count() As Integer
            Return m_list.Count
        End Function

        Public Function Item(ByVal index As Integer) As CScheduledEmail
            Return m_list(index)
        End Function

        ''' <summary>Adds the schedule with a new unique ID.</summary>
        Public Sub Add(ByVal scheduledEmail As CScheduledEmail)
            scheduledEmail.ID = If(m_list.Count = 0, 1, m_list.Max(Function(s) s.ID) + 1)
            m_list.Add(scheduledEmail)
        End Sub

        ''' <summary>False when no schedule has the ID.</summary>
        Public Function Remove(ByVal id As Integer) As Boolean
            Return m_list.RemoveAll(Function(s) s.ID = id) > 0
        End Function
    End Class

    ''' <summary>One recurring email: its template, pattern, attachments and options.</summary>
    Public Class CScheduledEmail
        Public Property ID As Integer
        Public Property Name As String
        Public Property Subject As String
        Public Property TemplateFilePath As String
        Public Property DataFilePath As String
        Public Property SendToIndividuallyDataPath As String
        Public Property SendToIndividuallyDataDateTime As Date
        Public Property SeriesInfo As String
        Public Property FirstSendDate As String
        Public Property SendTheseFilesWanted As Boolean
        Public Property SendTheseFiles As New Collection(Of String)
        Public Property SendThisFolder As String
        Public Property DisplayBeforeSending As Boolean
        Public Property OnlySendIfFileExists As Boolean
        Public Property DeleteFilesAfterSend As Boolean
        Public Property SendUsingAccount As String
        Public Property SendToIndividuallyRecipients As Boolean
        Public Property UseDataAddresses As Boolean
        Public Property PerformSendReceiveWanted As Boolean
        Public Property PerformSendReceiveEveryNMessages As Integer
        Public Property PerformSendReceiveEveryNMessagesDelay As Integer
        Public Property BCCWanted As Boolean
        Public Property BCCRecipient As String

        ''' <summary>
        ''' The next occurrence as date and time text; one that fell within the last checkInterval
        ''' minutes still counts. "" without a series, "Series Ended" when none is left.
        ''' </summary>
        Public Function GetNextOccurrenceDate(ByVal checkInterval As Integer) As String
            If String.IsNullOrEmpty(SeriesInfo) Then Return ""
            Dim nextDate As String = RecurrenceGenerator.RecurrenceHelper.GetNextDateIfNotExpired(Now.AddMinutes(-checkInterval), SeriesInfo)
            Return If(nextDate = "", "Series Ended", nextDate)
        End Function

        ''' <summary>Sends the template to its own recipients; True when sent.</summary>
        Public Function SendEmail(ByVal olApp As Outlook.Application) As Boolean
            Dim attachments As List(Of String) = AttachmentFiles()
            If attachments Is Nothing Then Return False
            Dim mail As Object = NewMail(olApp, attachments)
            If Not ConfirmSend(mail) Then Return False
            mail.Send()
            DeleteSentFiles(attachments)
            Return True
        End Function

        ''' <summary>
        ''' Sends one message per recipient: per row of the data XML beside the template when the
        ''' data addresses are used, else per recipient of the template. True when sent.
        ''' </summary>
        Public Function SendEmailToIndividuallyRecipients(ByVal olApp As Outlook.Application, ByVal templatePath As String) As Boolean
            Dim attachments As List(Of String) = AttachmentFiles()
            If attachments Is Nothing Then Return False
            Dim addresses As IEnumerable(Of String)
            If UseDataAddresses Then
                Dim data As DataTable = GlobalShared.LoadXMLNames(Path.ChangeExtension(templatePath, ".xml"))
                Dim emailColumn As DataColumn = If(data.Columns("Email"), data.Columns(0))
                addresses = data.Rows.Cast(Of DataRow).Select(Function(r) r(emailColumn).ToString().Trim())
            Else
                addresses = olApp.CreateItemFromTemplate(templatePath).To.Split(";"c)
            End If
            Dim sent As Integer = 0
            For Each address As String In addresses.Where(Function(a) a.Trim() <> "").ToList()
                Dim mail As Object = NewMail(olApp, attachments)
                mail.To = address.Trim()
                mail.CC = ""
                If Not ConfirmSend(mail) Then Continue For
                mail.Send()
                sent += 1
                If PerformSendReceiveWanted AndAlso PerformSendReceiveEveryNMessages > 0 AndAlso sent Mod PerformSendReceiveEveryNMessages = 0 Then
                    olApp.GetNamespace("MAPI").SendAndReceive(False)
                    Threading.Thread.Sleep(PerformSendReceiveEveryNMessagesDelay * 1000)
                End If
            Next
            If sent = 0 Then Return False
            DeleteSentFiles(attachments)
            Return True
        End Function

        ''' <summary>
        ''' The files to attach: the chosen files when wanted and every file of the folder when set.
        ''' Nothing when one is missing and only existing files may be sent; else missing ones are left out.
        ''' </summary>
        Private Function AttachmentFiles() As List(Of String)
            Dim files As New List(Of String)
            If SendTheseFilesWanted AndAlso SendTheseFiles IsNot Nothing Then files.AddRange(SendTheseFiles)
            If Not String.IsNullOrEmpty(SendThisFolder) Then
                If Directory.Exists(SendThisFolder) Then
                    files.AddRange(Directory.GetFiles(SendThisFolder))
                ElseIf OnlySendIfFileExists Then
                    GlobalShared.WriteToLog("SendEmail", "Not sent; missing folder " & SendThisFolder)
                    Return Nothing
                End If
            End If
            For Each missing As String In files.Where(Function(f) Not File.Exists(f)).ToList()
                If OnlySendIfFileExists Then
                    GlobalShared.WriteToLog("SendEmail", "Not sent; missing file " & missing)
                    Return Nothing
                End If
                files.Remove(missing)
            Next
            Return files
        End Function

        Private Function NewMail(ByVal olApp As Outlook.Application, ByVal attachments As List(Of String)) As Object
            Dim mail As Object = olApp.CreateItemFromTemplate(TemplateFilePath)
            For Each attachment As String In attachments
                mail.Attachments.Add(attachment)
            Next
            If BCCWanted Then mail.BCC = BCCRecipient
            Return mail
        End Function

        ''' <summary>With "display before sending", shows the message and asks; True to send.</summary>
        Private Function ConfirmSend(ByVal mail As Object) As Boolean
            If Not DisplayBeforeSending Then Return True
            mail.Display(True)
            Return MsgBox("Send this email to " & mail.To & " now?", MsgBoxStyle.YesNo, "Schedule Recurring Email Pro") = MsgBoxResult.Yes
        End Function

        Private Sub DeleteSentFiles(ByVal attachments As List(Of String))
            If Not DeleteFilesAfterSend Then Return
            For Each attachment As String In attachments
                CYSUtil.YSUtil_DeleteFile(attachment)
            Next
        End Sub
    End Class

    ''' <summary>State and helpers shared by the page and the editor.</summary>
    Public Module GlobalShared

        ''' <summary>The recipient data shown in the editor's grid.</summary>
        Public m_DataTable As DataTable
        Public m_insp As Outlook.Inspector

        Public Structure NamesStut
            Public FirstName As String
            Public LastName As String
            Public Email As String
        End Structure

        Public Sub WriteToLog(ByVal title As String, ByVal msg As String)
            Call New CLog().SaveMessage("RecurringEmailPro", title, msg, False)
        End Sub

        ''' <summary>A CSV with a header row; fields may be quoted, with "" for a quote inside.</summary>
        Public Function GetDataTableFromCSVFile(ByVal csvFilePath As String) As DataTable
            Dim table As New DataTable("EmailsData")
            Using parser As New TextFieldParser(csvFilePath)
                parser.SetDelimiters(",")
                parser.HasFieldsEnclosedInQuotes = True
                If parser.EndOfData Then Return table
                For Each header As String In parser.ReadFields()
                    Dim name As String = If(header.Trim() = "", "Column" & (table.Columns.Count + 1), header.Trim())
                    While table.Columns.Contains(name)
                        name &= "_"
                    End While
                    table.Columns.Add(name, GetType(String))
                Next
                While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields()
                    table.Rows.Add(fields.Take(table.Columns.Count).Cast(Of Object).ToArray())
                End While
            End Using
            Return table
        End Function

        ''' <summary>Writes the table and its columns as XML; LoadXMLNames reads it back.</summary>
        Public Sub SaveXMLEmailData(ByVal xmlFilePath As String, ByVal table As DataTable)
            If table.TableName = "" Then table.TableName = "EmailsData"
            table.WriteXml(xmlFilePath, XmlWriteMode.WriteSchema)
        End Sub

        Public Function LoadXMLNames(ByVal xmlFilePath As String) As DataTable
            Dim table As New DataTable
            table.ReadXml(xmlFilePath)
            Return table
        End Function

        ''' <summary>Saves the first sheet through Excel as a CSV beside the file ("data.xlsx.csv").</summary>
        Public Function ConvertExcelToCSV(ByVal excelFilePath As String) As String
            Dim csvFilePath As String = excelFilePath & ".csv"
            Dim excelApp As New Microsoft.Office.Interop.Excel.Application With {.DisplayAlerts = False, .ScreenUpdating = False}
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Open(excelFilePath, ReadOnly:=True, AddToMru:=False)
            workbook.Worksheets(1).SaveAs(csvFilePath, Microsoft.Office.Interop.Excel.XlFileFormat.xlCSVWindows)
            workbook.Close(SaveChanges:=False)
            excelApp.Quit()
            Return csvFilePath
        End Function

    End Module

    Public Module ConversionRoutines
        ''' <summary>The template path written in a body: the first line ending in .msg or .oft, else "".</summary>
        Public Function GetTemplateFilePath(ByVal body As String) As String
            For Each line As String In If(body, "").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If line.Trim().EndsWith(".msg", StringComparison.OrdinalIgnoreCase) OrElse line.Trim().EndsWith(".oft", StringComparison.OrdinalIgnoreCase) Then Return line.Trim()
            Next
            Return ""
        End Function
    End Module

End Namespace
