' Lets the schedule editor import, save and delete the contact rows shown in DataGridData. An
' import opens an address-book picker on Outlook's own MAPI session and removes duplicate
' recipients by email. It then replaces the schedule's CSV with the picked contacts, reloads that
' file into the shared m_DataTable, rebinds the grid and rewrites the matching XML. A save
' rewrites that XML from m_DataTable, then exports the grid again for each .csv, .txt, .xls or
' .xlsx file already in the folder. Every data file is named from m_ScheduleFolder: with
' "C:\Data\S1\" the CSV is "C:\Data\S1\S1.csv", and without the trailing separator it becomes
' "C:\Data\S1.csv".
Imports System.IO
Imports RecurringEmailPro.RecurringEmailProShared.GlobalShared
Imports RecurringEmailPro.RecurringEmailProShared
Imports ElnetoShared.CYSUtil
Imports ElnetoShared.CLangUtil
Imports C1.Win.C1SuperTooltip

Partial Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    Private Sub cmdImportContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportContacts.Click

        Dim cSession As Redemption.RDOSession
        Dim ooNamespace As Microsoft.Office.Interop.Outlook.NameSpace

        Dim i As Integer
        Dim oAddrX As Redemption.RDOAddressEntry
        Dim selectNamesDialog As Redemption.RDOSelectNamesDialog
        Dim oRes As Boolean
        Dim emailTable As DataTable
        Dim nCount As Integer
        Dim strEmail As String
        Dim strFullName As String
        Dim foundRows() As DataRow
        Dim strMsg As String
        Try

            ' The import is refused, with a help message looked up by key "76", while lblEditing
            ' is empty.
            If lblEditing.Text = "" Then
                strMsg = YSUtil_GetHelpForControl(m_langStrings, "76")
                MsgBox(strMsg, MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
                Exit Sub
            End If

            DataGridData.EndEdit()  ' must commit the last edited cell


            ooNamespace = CType(m_olApp, Microsoft.Office.Interop.Outlook._Application).GetNamespace("MAPI")


            ' The Redemption session takes over Outlook's MAPIOBJECT, so the picker uses the
            ' profile Outlook is already logged on to.
            cSession = CreateObject("SSOutlook.SSRDOSession")
            cSession.MAPIOBJECT = ooNamespace.MAPIOBJECT
            ooNamespace = Nothing

            selectNamesDialog = cSession.GetSelectNamesDialog

            selectNamesDialog.ActiveRecipientSelector = Redemption.rdoMailRecipientType.olTo
            selectNamesDialog.NumberOfRecipientSelectors = 2
            selectNamesDialog.AllowMultipleSelection = True
            selectNamesDialog.SetDefaultDisplayMode(Redemption.rdoDefaultSelectNamesDisplayMode.olDefaultMail)
            ' With ForceResolution off, unresolved entries can come back; any whose AddressEntry
            ' is Nothing is skipped in the loop below.
            selectNamesDialog.ForceResolution = False
            oRes = selectNamesDialog.Display
            ' Display returns False when the picker is cancelled, and then the grid and files stay
            ' as they were.
            If oRes Then
                ' create a new DataTable.
                emailTable = New DataTable("EmailsData")
                emailTable.Columns.Add("Name", System.Type.GetType("System.String"))
                emailTable.Columns.Add("Email", System.Type.GetType("System.String"))
                emailTable.Columns.Add("JobTitle", System.Type.GetType("System.String"))
                emailTable.Columns.Add("CompanyName", System.Type.GetType("System.String"))


                ' Redemption collections are 1-based, so the loop runs from 1 to Count inclusive.
                For i = 1 To selectNamesDialog.Recipients.Count
                    Dim oRec As Redemption.RDORecipient = selectNamesDialog.Recipients.Item(i)

                    oAddrX = oRec.AddressEntry
                    Dim Names As New GlobalShared.NamesStut
                    ' Entries whose Members collection is not Nothing are skipped, along with
                    ' entries that have no address entry at all.
                    If Not oAddrX Is Nothing AndAlso oAddrX.Members Is Nothing Then
                        Try
                            ' If reading the SMTP address throws, the display name is stored in
                            ' the Email column instead.
                            Names.Email = oAddrX.SMTPAddress
                        Catch ex As System.Exception
                            Names.Email = oAddrX.Name
                        End Try
                        Names.FirstName = oAddrX.FirstName
                        Names.LastName = oAddrX.LastName
                        ScanForNames(Names)

                        strFullName = Names.FirstName & " " & Names.LastName
                        strEmail = Names.Email
                        ''new row in the table
                        foundRows = emailTable.Select("Email ='" & strEmail.Replace("'", "''") & "'")

                        If foundRows.Length = 0 Then
                            Dim dr As DataRow = emailTable.NewRow
                            dr("Name") = CheckForQuote(strFullName).Trim()
                            dr("Email") = strEmail.Trim()
                            dr("JobTitle") = oAddrX.JobTitle
                            dr("CompanyName") = oAddrX.CompanyName
                            ' Or is bitwise here, so a row is added unless both lengths are 0. For
                            ' example, name length 0 and email length 5 give 0 Or 5 = 5, and the
                            ' row is added.
                            If (dr("Name").ToString().Length Or dr("Email").ToString().Length) <> 0 Then
                                emailTable.Rows.Add(dr)
                                nCount = nCount + 1
                            End If

                        End If
                        foundRows = Nothing

                    End If
                Next
                chkUseDataAddresses.Checked = True
                Dim dirName As String = Path.GetDirectoryName(m_ScheduleFolder)
                Dim dirNameNoSeparator As String = Path.GetFullPath(m_ScheduleFolder).TrimEnd(Path.DirectorySeparatorChar)
                Dim currentProjectFolder As String = Path.GetFileName(dirNameNoSeparator)
                ' StreamWriter overwrites the CSV, so the data file afterwards holds only the
                ' contacts picked in this import.
                Using strmwr As New StreamWriter(dirName & "\" & currentProjectFolder & ".csv")
                    frmEditOneSchedule.WriteDataTable(emailTable, strmwr, True)
                End Using
                ' The table is read back from the file rather than bound directly, so the grid
                ' gets the table as GetDataTableFromCSVFile builds it from this CSV.
                m_DataTable = GetDataTableFromCSVFile(dirName & "\" & currentProjectFolder & ".csv")
                ToolStripStatusLabel1.Text = "Import contacts complete added " & nCount.ToString & " records"
                ' Both data sources are cleared before rebinding so the grid drops the columns of
                ' the previous table.
                DataGridData.DataSource = Nothing
                BindingSource1.DataSource = Nothing
                BindingSource1.DataSource = RecurringEmailPro.RecurringEmailProShared.GlobalShared.m_DataTable
                DataGridData.DataSource = BindingSource1

                ' Both branches save the XML; the existing file is deleted first.
                If File.Exists(dirName & "\" & currentProjectFolder & ".xml") Then
                    File.Delete(dirName & "\" & currentProjectFolder & ".xml")
                    SaveXMLEmailData(dirName & "\" & currentProjectFolder & ".xml", m_DataTable)
                Else
                    SaveXMLEmailData(dirName & "\" & currentProjectFolder & ".xml", m_DataTable)
                End If
                ' The data timestamp is recorded and SetDirty is called after the files are
                ' rewritten.
                m_EditScheduledEmail.SendToIndividuallyDataDateTime = DateTime.Now
                SetDirty()
            End If
        Catch ex As System.Exception
            strMsg = "Error occurred.  Reason: " & ex.Message
            YSUtil_MsgBox(strMsg, MsgBoxResult.Ok, "RecurringEmailPro.ImportContacts")
        End Try
    End Sub
    ''' <summary>
    ''' Writes an optional header line and then one line per row, every value passed through
    ''' QuoteValue and joined by commas. The writer is flushed but not closed, so the caller keeps
    ''' ownership and must dispose it.
    ''' </summary>
    Public Shared Sub WriteDataTable(ByVal sourceTable As DataTable, ByVal writer As TextWriter, ByVal includeHeaders As Boolean)

        If includeHeaders Then
            Dim headerValues As IEnumerable(Of String) = sourceTable.Columns.OfType(Of DataColumn).Select(Function(column) QuoteValue(column.ColumnName))
            writer.WriteLine(String.Join(",", headerValues))

        End If
        Dim items As IEnumerable(Of String) = Nothing
        For Each row As DataRow In sourceTable.Rows
            ' Nothing becomes an empty string; a DBNull cell also turns into "" through ToString.
            items = row.ItemArray.Select(Function(obj) QuoteValue(If(obj?.ToString(), String.Empty)))
            writer.WriteLine(String.Join(",", items))

        Next

        writer.Flush()
    End Sub

    ''' <summary>
    ''' Wraps the value in double quotes and doubles any quote inside it, so He said "hi" becomes
    ''' "He said ""hi""".
    ''' </summary>
    Private Shared Function QuoteValue(ByVal value As String) As String
        Return String.Concat("""", value.Replace("""", """"""), """")
    End Function

    Private Sub BindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorSaveItem.Click
        Dim files() As String
        Dim strFile As String

        Try
            DataGridData.EndEdit()  ' must commit the last edited cell

            Dim dirName As String = Path.GetDirectoryName(m_ScheduleFolder)
            Dim dirNameNoSeparator As String = Path.GetFullPath(m_ScheduleFolder).TrimEnd(Path.DirectorySeparatorChar)
            Dim currentProjectFolder As String = Path.GetFileName(dirNameNoSeparator)
            ' The folder is created when missing, so the XML save below has a place to write.
            If My.Computer.FileSystem.DirectoryExists(dirName) = False Then
                YSUtil_MakeFullPath(dirName)
            End If
            If File.Exists(dirName & "\" & currentProjectFolder & ".xml") Then
                File.Delete(dirName & "\" & currentProjectFolder & ".xml")
                SaveXMLEmailData(dirName & "\" & currentProjectFolder & ".xml", m_DataTable)
            Else
                SaveXMLEmailData(dirName & "\" & currentProjectFolder & ".xml", m_DataTable)
            End If

            ' Which exports run depends on which files already exist in the folder. If none of
            ' these extensions is present, only the XML is written. Every matching file starts
            ' another export to the same folder-named target.
            files = Directory.GetFiles(dirName)
            For Each strFile In files
                Select Case Path.GetExtension(strFile).ToLower
                    Case ".csv"
                        SaveDataGridToCSV(dirName & "\" & currentProjectFolder & ".csv")
                    ' A .xlsx file found in the folder still causes an export to the .xls name.
                    Case ".xls", ".xlsx"
                        SaveDataGridToXLS(dirName & "\" & currentProjectFolder & ".xls")
                    Case ".txt"
                        SaveDataGridToCSV(dirName & "\" & currentProjectFolder & ".txt")
                End Select
            Next
            ToolStripStatusLabel1.Text = "File Data Saved"
        Catch ex As Exception
            Dim strMsg As String = "Error occurred.  Reason: " & ex.Message
            YSUtil_MsgBox(strMsg, MsgBoxResult.Ok, "RecurringEmailPro.BindingNavigatorSaveItem_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Writes the visible grid, every value quoted, with header texts as the first line. The new-row
    ''' placeholder is left out, and empty cells become "".
    ''' </summary>
    Private Sub SaveDataGridToCSV(ByVal FilePath As Object)
        ' First save all cells to an array (or a list!)
        Dim columnHeaders = (From header As DataGridViewColumn In DataGridData.Columns.Cast(Of DataGridViewColumn)() _
                             Select header.HeaderText).ToArray()

        ' define the list source
        Dim QueryResults = From row As DataGridViewRow In DataGridData.Rows.Cast(Of DataGridViewRow)() _
                           Where Not row.IsNewRow _
                           Select Array.ConvertAll((From cell As DataGridViewCell In row.Cells.Cast(Of DataGridViewCell)() _
                                                    Select cell).ToArray(), _
                                                   Function(c As DataGridViewCell) If(c.Value IsNot Nothing, c.Value.ToString(), ""))

        ' The old file is deleted first because FileMode.CreateNew throws if the file exists.
        If File.Exists(FilePath) Then
            File.Delete(FilePath)
        End If
        Dim outputDelimitedFile = New FileStream(FilePath, FileMode.CreateNew)

        ' Specify file, instance of StreamWriter and Encoding
        Using sw = New StreamWriter(outputDelimitedFile, System.Text.Encoding.UTF8)
            ' Write header contents by joining the array (column headers), 
            ' delimit by comma
            sw.WriteLine(String.Join(",", columnHeaders.Select(AddressOf QuoteValue)))
            For Each row As String() In QueryResults
                ' Join row using ,
                sw.WriteLine(String.Join(",", row.Select(AddressOf QuoteValue)))
            Next

        End Using
    End Sub
    ''' <summary>
    ''' Exports in two phases. The grid is written to a temporary CSV at FilePath plus ".csv" (for
    ''' example S1.xls.csv), and hidden Excel opens that file and saves it as a workbook at
    ''' FilePath. Messages from either phase carry lastNumber, the last step reached.
    ''' </summary>
    Private Sub SaveDataGridToXLS(ByVal FilePath As String)
        Dim lastNumber As Integer
        Dim excel As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet

        Dim strCSVPath As String = FilePath & ".csv"
        Dim bAddHeader As Boolean
        Try
            ' First save all cells to an array (or a list!)
            Dim columnHeaders = (From header As DataGridViewColumn In DataGridData.Columns.Cast(Of DataGridViewColumn)() _
                                 Select header.HeaderText).ToArray()
            ' A header line goes into the temporary CSV only when the first column's header text
            ' is exactly "A".
            If columnHeaders(0) = "A" Then
                bAddHeader = True
            End If
            ' define the list source
            Dim QueryResults = From row As DataGridViewRow In DataGridData.Rows.Cast(Of DataGridViewRow)() _
                               Where Not row.IsNewRow _
                               Select Array.ConvertAll((From cell As DataGridViewCell In row.Cells.Cast(Of DataGridViewCell)() _
                                                        Select cell).ToArray(), _
                                                       Function(c As DataGridViewCell) If(c.Value IsNot Nothing, c.Value.ToString(), ""))


            If File.Exists(strCSVPath) Then
                File.Delete(strCSVPath)
            End If
            ' CreateNew works here only because any old temporary file was deleted just above.
            Dim outputDelimitedFile = New FileStream(strCSVPath, FileMode.CreateNew)
            ' Specify file, instance of StreamWriter and Encoding
            Using sw = New StreamWriter(outputDelimitedFile, System.Text.Encoding.UTF8)

                ' Write header contents by joining the array (column headers), 
                ' delimit by comma
                If bAddHeader = True Then
                    sw.WriteLine(String.Join(",", columnHeaders.Select(AddressOf QuoteValue)))
                End If


                For Each row As String() In QueryResults
                    ' Join row using ,
                    sw.WriteLine(String.Join(",", row.Select(AddressOf QuoteValue)))
                Next
            End Using
        Catch ex As Exception
            Dim strMsg As String
            strMsg = "Error occurred.  LastLineNumber: " & lastNumber & ";  Reason: " & ex.Message
            YSUtil_MsgBox(strMsg, MsgBoxStyle.OkOnly, "RecurringEmailPro.SaveDataGridToXLS")
        End Try

        ' This second phase runs even when writing the temporary CSV failed.
        Try
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            excel = New Microsoft.Office.Interop.Excel.Application()
            ' Alerts, the startup dialog, taskbar windows and screen updating are all turned off,
            ' so Excel runs with no user interaction.
            excel.DisplayAlerts = False
            excel.ShowStartupDialog = False
            excel.ShowWindowsInTaskbar = False
            excel.ScreenUpdating = False

            lastNumber = 8
            ' The third argument opens the CSV read-only, and the thirteenth (AddToMru False)
            ' keeps it off Excel's recent-files list.
            workbook = excel.Workbooks.Open(strCSVPath, Type.Missing, True, Type.Missing, Type.Missing, _
                                                         Type.Missing, Type.Missing, Type.Missing, Type.Missing, _
                                                         Type.Missing, Type.Missing, Type.Missing, False, Type.Missing, Type.Missing)
            If Not workbook Is Nothing Then
                lastNumber = 10
                worksheet = workbook.Worksheets(1)
                ' The extension picks the format: ".xls" is saved as xlExcel5 and anything else as
                ' xlExcel8. BindingNavigatorSaveItem_Click always passes a .xls path, so it gets
                ' the first branch.
                Select Case Path.GetExtension(FilePath).ToLower
                    Case ".xls"
                        worksheet.SaveAs(FilePath, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel5)
                    Case Else
                        worksheet.SaveAs(FilePath, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel8)
                End Select
                worksheet = Nothing
                lastNumber = 26
                ' Closing with False discards changes to the CSV workbook itself; only the SaveAs
                ' copy is kept.
                workbook.Close(False)
            End If
            lastNumber = 28
            excel.Quit()
            ' Excel is quit before the COM references are released, so no Excel process is left
            ' running.
            YSUtil_DestroyComObject(workbook)
            YSUtil_DestroyComObject(excel)


            workbook = Nothing
            excel = Nothing
            ' The temporary CSV is deleted only here; the error path below leaves it on disk.
            If File.Exists(strCSVPath) Then
                File.Delete(strCSVPath)
            End If


        Catch ex As Exception
            Dim strMsg As String
            strMsg = "Error occurred.  LastLineNumber: " & lastNumber & ";  Reason: " & ex.Message

            YSUtil_MsgBox(strMsg, MsgBoxStyle.OkOnly, "RecurringEmailPro.SaveDataGridToXLS")
            ' On failure Excel is still quit and released, so a half-finished export leaves no
            ' Excel process behind.
            If excel IsNot Nothing Then excel.Quit()
            YSUtil_DestroyComObject(workbook)
            YSUtil_DestroyComObject(excel)
        End Try
    End Sub
    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' With several rows selected, the first selected row is removed until none are left. A row
        ' whose removal throws is deselected, so the count still falls and the loop ends.
        If DataGridData.SelectedRows.Count > 1 Then
            While DataGridData.SelectedRows.Count <> 0
                Try
                    BindingSource1.RemoveAt(DataGridData.SelectedRows.Item(0).Index)
                Catch ex As System.Exception
                    DataGridData.SelectedRows.Item(0).Selected = False
                End Try
            End While
        Else
            ' With one row or none selected, the BindingSource's current row is removed, and any
            ' exception from that is ignored.
            If DataGridData.Rows.Count > 0 Then
                Try
                    BindingSource1.RemoveCurrent()
                Catch ex As System.Exception
                End Try

            End If
        End If
    End Sub
End Class
