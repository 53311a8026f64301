' Form-side handlers for a schedule's attachment list, its recipient data grid, and importing
' contacts from Outlook address books or from Excel and text files. The address-book import walks
' the Contacts list, the global address list, the personal address book and finally the current
' user. Each entry is normalized through ScanForNames, ProperCase and CheckForQuote, and a row is
' appended to m_DataTable only when no row already has the same Email; the grid is then rebound
' through BindingSource1. Choosing a data file stores its path and enables cmdImportData. The
' Excel helpers convert a workbook's first sheet to CSV and locate its last used row and column,
' while CleanEmailAddress and StripQuotes normalize raw address text. The attachment and
' file-choice handlers show a help message and return while lblEditing is empty, and schedule
' edits call SetDirty.
Imports System.ComponentModel
Imports System.IO
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports C1.Win
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1SuperTooltip
Imports RecurringEmailPro
Imports RecurringEmailPro.RecurringEmailProShared
Imports RecurringEmailPro.RecurringEmailProShared.GlobalShared
Imports ElnetoShared
Imports ElnetoShared.CYSUtil

Partial Friend Class frmEditOneSchedule

    Inherits System.Windows.Forms.Form

    'Delete checked Attachments
    Private Sub cmdDeleteFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFiles.Click
        Dim iCntr As Integer

        ' An empty lblEditing stops the deletion: the user sees help string 76 from m_langStrings
        ' and the list box is left as it is.
        If lblEditing.Text = "" Then
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 76),
                   MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
            Return
        End If

        'Loop through all selected items...
        If lbAttachments.SelectedItems.Count = 0 Then Exit Sub
        ' Selected items are copied to a separate list first, because removing items from
        ' lbAttachments while enumerating its SelectedItems would change the collection being
        ' enumerated and throw.
        Dim colAttaches As New List(Of Object)
        For Each chkItem As Object In lbAttachments.SelectedItems
            'add to a collection
            colAttaches.Add(chkItem)
        Next

        For Each objChkItem As Object In colAttaches
            'Delete from the listbox
            lbAttachments.Items.Remove(objChkItem)
        Next

        ' m_sreFileList is replaced, not edited, so it ends up holding exactly the remaining list
        ' box entries in display order; if every item was deleted it becomes an empty collection.
        m_sreFileList = New System.Collections.ObjectModel.Collection(Of String)
        'Re-add remaining items in file listbox
        For iCntr = 0 To lbAttachments.Items.Count - 1
            m_sreFileList.Add(lbAttachments.Items.Item(iCntr).ToString())
        Next
        ' SetDirty runs only after a real removal, since an empty selection has already exited
        ' above.
        SetDirty()

    End Sub

    ''' <summary>
    ''' Applies a shared look to a DataGridView: custom header and selection colors, alternating row
    ''' shading, vertical cell borders and fixed header sizes. Any failure is reported in a message
    ''' box rather than thrown to the caller.
    ''' </summary>
    Private Sub DataGridViewSettings(ByVal dataGridView As DataGridView)
        Try
            dataGridView.EnableHeadersVisualStyles = False
            dataGridView.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            dataGridView.ColumnHeadersDefaultCellStyle.BackColor = ColorTranslator.FromHtml("#F3C770")
            dataGridView.DefaultCellStyle.SelectionBackColor = ColorTranslator.FromHtml("#28375D")
            dataGridView.DefaultCellStyle.SelectionForeColor = Color.White
            dataGridView.AlternatingRowsDefaultCellStyle.BackColor = ColorTranslator.FromHtml("#EAF1FA")
            dataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            'Try to prevent the form from flickering
            Try
                ' DoubleBuffered is not public on DataGridView, so it is set through reflection;
                ' if that fails, the empty Catch lets the remaining styling continue with default
                ' painting.
                dataGridView.[GetType]().InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty, Nothing, dataGridView,
                                         New Object() {True})
            Catch ex As Exception
            End Try

            dataGridView.BorderStyle = BorderStyle.None
            dataGridView.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
            dataGridView.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
            dataGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' With EditProgrammatically, cells enter edit mode only when code calls BeginEdit,
            ' even though ReadOnly is set to False below.
            dataGridView.EditMode = DataGridViewEditMode.EditProgrammatically
            dataGridView.EnableHeadersVisualStyles = False
            dataGridView.ReadOnly = False
            dataGridView.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            dataGridView.ShowCellToolTips = True
            dataGridView.AllowUserToResizeColumns = True
            ' This replaces the DisplayedCells mode set earlier, so the columns end up filling the
            ' grid width.
            dataGridView.AutoSizeColumnsMode =
                DataGridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            YSUtil_MsgBox("Error occurred.  Reason: " & ex.Message, MsgBoxResult.Ok, "RecurringEmailPro.DataGridViewSettings")
        End Try
    End Sub

    ''' <summary>
    ''' Imports people from the Outlook profile into m_DataTable using an RDO session built on
    ''' Outlook's MAPI namespace. Every source follows the same steps: skip entries that have
    ''' Members, fill missing name parts through ScanForNames, and add a row only when no existing
    ''' row has the same Email.
    ''' </summary>
    Private Sub BindingNavigatorImportEmailContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Commits any cell edit in progress so it is already in m_DataTable before the
            ' duplicate checks run.
            DataGridData.EndEdit()

            Dim ooNamespace As Microsoft.Office.Interop.Outlook.NameSpace
            Dim ssRDOSession As Redemption.RDOSession
            ooNamespace = m_olApp.GetNamespace("MAPI")
            ssRDOSession = CreateObject("SSOutlook.SSRDOSession")
            ' The RDO session takes Outlook's MAPIOBJECT, so it works on the same MAPI session
            ' Outlook already has open.
            ssRDOSession.MAPIOBJECT = ooNamespace.MAPIOBJECT

            ooNamespace = Nothing
            olApp = Nothing
            'now that we have a redemption session...
            Dim strAddr As String
            Dim strName As String
            Dim drMatches() As DataRow
            Dim ssAddressList As Redemption.RDOAddressList
            Dim ssAddressEntry As Redemption.RDOAddressEntry

            ssAddressList = ssRDOSession.AddressBook.AddressLists.Item("Contacts")
            Dim iNumContactsItems As Integer = ssAddressList.AddressEntries.Count
            ' Address entry collections are indexed from 1, so each loop runs from 1 through Count
            ' inclusive.
            Dim iCntr As Integer = 1
            Do While iCntr <= iNumContactsItems
                ssAddressEntry = ssAddressList.AddressEntries.Item(iCntr)
                Dim Names As New GlobalShared.NamesStut
                If Not ssAddressEntry Is Nothing And ssAddressEntry.Members Is Nothing Then
                    Try
                        ' In the Contacts list, an exception while reading SMTPAddress falls back
                        ' to the entry's Name as the address.
                        strAddr = ssAddressEntry.SMTPAddress
                    Catch ex As Exception
                        strAddr = ssAddressEntry.Name
                    End Try
                    Names.FirstName = ssAddressEntry.FirstName
                    Names.LastName = ssAddressEntry.LastName
                    Names.Email = strAddr
                    ScanForNames(Names)
                    ' strName always contains at least the separating space; CheckForQuote
                    ' followed by Trim reduces it to empty when both name parts are blank.
                    strName = Names.FirstName & " " & Names.LastName
                    strAddr = Names.Email

                    drMatches = m_DataTable.Select("Email ='" & Replace(strAddr, "'", "''") & "'")
                    If drMatches.Length = 0 Then
                        'No match, so add this record to the database.  Otherwise, it's probably a duplicate, so don't import
                        Dim dr As DataRow = m_DataTable.NewRow()
                        dr("Name") = CheckForQuote(strName).Trim
                        dr("Email") = strAddr.Trim
                        dr("JobTitle") = ssAddressEntry.JobTitle
                        dr("CompanyName") = ssAddressEntry.CompanyName
                        ' This Or combines two integer lengths bitwise and is true when either is
                        ' non-zero: a name length of 0 and an email length of 9 gives 9, so the
                        ' row is kept.
                        If dr("Name").ToString.Length Or dr("Email").ToString.Length Then
                            'If the name or email has a value then write the record
                            m_DataTable.Rows.Add(dr)
                        End If
                    End If
                    drMatches = Nothing
                End If
                iCntr += 1
            Loop
            'GAL section
            iNumContactsItems = ssRDOSession.AddressBook.GAL.AddressEntries.Count
            iCntr = 1
            Do While iCntr <= iNumContactsItems
                ssAddressEntry = ssRDOSession.AddressBook.GAL.AddressEntries.Item(iCntr)
                Dim Names As New GlobalShared.NamesStut
                If Not ssAddressEntry Is Nothing And ssAddressEntry.Members Is Nothing Then
                    strAddr = ssAddressEntry.SMTPAddress
                    ' Unlike the Contacts loop, GAL entries fall back to Name when SMTPAddress
                    ' returns Nothing, rather than on an exception.
                    If strAddr Is Nothing Then strAddr = ssAddressEntry.Name
                    Names.FirstName = ssAddressEntry.FirstName
                    Names.LastName = ssAddressEntry.LastName
                    Names.Email = strAddr
                    ScanForNames(Names)
                    strName = Names.FirstName & " " & Names.LastName
                    ' When both SMTPAddress and Name are Nothing, the entry is skipped entirely.
                    If strAddr IsNot Nothing Then
                        'Next two lines used to avoid duplication with Outlook
                        drMatches = m_DataTable.Select("Email ='" & Replace(strAddr, "'", "''") & "'")
                        If drMatches.Length = 0 Then
                            'No match, so add this record to the database.  Otherwise, it's probably a duplicate, so don't import
                            Dim dr As DataRow = m_DataTable.NewRow()
                            dr("Name") = CheckForQuote(strName).Trim
                            dr("Email") = strAddr.Trim
                            dr("JobTitle") = ssAddressEntry.JobTitle
                            dr("CompanyName") = ssAddressEntry.CompanyName
                            If dr("Name").ToString.Length Or dr("Email").ToString.Length Then
                                'If the name or email has a value then write the record
                                m_DataTable.Rows.Add(dr)
                            End If
                        End If
                        drMatches = Nothing
                    End If
                End If
                iCntr += 1
            Loop
            'PAB section
            iNumContactsItems = ssRDOSession.AddressBook.PAB.AddressEntries.Count
            ' The personal address book goes through the same steps as the GAL loop above.
            iCntr = 1
            Do While iCntr <= iNumContactsItems
                ssAddressEntry = ssRDOSession.AddressBook.PAB.AddressEntries.Item(iCntr)
                Dim Names As New GlobalShared.NamesStut
                If Not ssAddressEntry Is Nothing And ssAddressEntry.Members Is Nothing Then
                    strAddr = ssAddressEntry.SMTPAddress
                    If strAddr Is Nothing Then strAddr = ssAddressEntry.Name
                    Names.FirstName = ssAddressEntry.FirstName
                    Names.LastName = ssAddressEntry.LastName
                    Names.Email = strAddr
                    ScanForNames(Names)
                    strName = Names.FirstName & " " & Names.LastName
                    If strAddr IsNot Nothing Then
                        'Next two lines used to avoid duplication with Outlook
                        drMatches = m_DataTable.Select("Email ='" & Replace(strAddr, "'", "''") & "'")
                        If drMatches.Length = 0 Then
                            'No match, so add this record to the database.  Otherwise, it's probably a duplicate, so don't import
                            Dim dr As DataRow = m_DataTable.NewRow()
                            dr("Name") = CheckForQuote(strName).Trim
                            dr("Email") = strAddr.Trim
                            dr("JobTitle") = ssAddressEntry.JobTitle
                            dr("CompanyName") = ssAddressEntry.CompanyName
                            If dr("Name").ToString.Length Or dr("Email").ToString.Length Then
                                'If the name or email has a value then write the record
                                m_DataTable.Rows.Add(dr)
                            End If
                        End If
                        drMatches = Nothing
                    End If
                End If
                iCntr += 1
            Loop

            'Here we want to see if the Current User is represented in the list
            '-------------------------------------------------
            Dim oCurrentUser As Redemption.SafeCurrentUser
            ' The current profile user is checked last, so the user's own address is added when no
            ' address book supplied it.
            oCurrentUser = CreateObject("SSOutlook.SSSafeCurrentUser")
            strAddr = oCurrentUser.SMTPAddress
            strName = oCurrentUser.Name
            drMatches = m_DataTable.Select("Email ='" & Replace(strAddr, "'", "''") & "'")
            If drMatches.Length = 0 Then
                'No match, so add this record to the database.  Otherwise, it's probably a duplicate, so don't import
                Dim dr As DataRow = m_DataTable.NewRow()
                dr("Name") = CheckForQuote(strName).Trim
                dr("Email") = strAddr.Trim
                ' CObj makes these property reads late-bound, so JobTitle and CompanyName are
                ' resolved on the object at run time.
                dr("JobTitle") = CObj(oCurrentUser).JobTitle
                dr("CompanyName") = CObj(oCurrentUser).CompanyName
                If dr("Name").ToString.Length Or dr("Email").ToString.Length Then
                    'If the name or email has a value then write the record
                    m_DataTable.Rows.Add(dr)
                End If
            End If

            '--------------------------------------------------
            DataGridData.DataSource = Nothing
            ' Both data sources are cleared and then reassigned, so the grid rebinds and shows the
            ' rows added above.
            BindingSource1.DataSource = Nothing
            BindingSource1.DataSource = m_DataTable
            DataGridData.DataSource = BindingSource1

        Catch ex As Exception
            YSUtil_MsgBox("Error occurred.  Reason: " & ex.Message, MsgBoxResult.Ok, "RecurringEmailPro.cmdImport_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Fills Names in place through ByRef. Returns True once names are set, and False when Email is
    ''' Nothing or an exception occurs; the import handlers ignore the result. Only a missing
    ''' FirstName or LastName triggers parsing of the Email text.
    ''' </summary>
    Public Function ScanForNames(ByRef Names As GlobalShared.NamesStut) As Boolean
        'Goal here is given whatever name data is entered (presumably at least one is filled in
        '  fill in the other.  If something is off populate something that looks remotely valid.
        Try
            ' When only LastName exists, it is moved into FirstName and the email is never
            ' examined: LastName SMITH gives FirstName Smith and an empty LastName.
            If Names.FirstName Is Nothing Then
                Names.FirstName = ""
                If Not Names.LastName Is Nothing Then
                    Names.FirstName = Names.LastName
                    Names.LastName = ""
                    Names.FirstName = ProperCase(Names.FirstName)
                    Names.LastName = ProperCase(Names.LastName)
                    Return True
                End If
            End If
            If Names.LastName Is Nothing Then Names.LastName = ""

            ' With no Email, it returns False before the proper-casing at the end, so the names
            ' keep their original case.
            If Names.Email Is Nothing Then
                Names.Email = ""
                Return False
            End If

            ' Parsing runs when either part is empty and may overwrite a part that was already
            ' set.
            If (Names.FirstName.Length = 0 Or Names.LastName.Length = 0) Then
                'These tests don't handle the two part last names or middle names
                If Names.Email.Contains(",") Then
                    ' A comma means Last,First text: smith,john gives LastName Smith and FirstName
                    ' John, and any third part is ignored.
                    Dim strTemp() As String = Names.Email.Split(",".ToCharArray)
                    If strTemp.Length > 0 Then If Not strTemp(0) Is Nothing Then Names.LastName = strTemp(0)
                    If strTemp.Length > 1 Then
                        If Not strTemp(1) Is Nothing Then
                            Names.FirstName = strTemp(1)
                            'We sometimes see this case with cryptic entries in the address book (may have been changed before migration)
                            If Names.FirstName.Contains("@") Then Names.FirstName = Names.FirstName.Substring(0, Names.FirstName.IndexOf("@"))
                        End If
                    End If
                    Names.FirstName = ProperCase(Names.FirstName)
                    Names.LastName = ProperCase(Names.LastName)
                    Return True
                End If
                'Assume from here on that we have a period in the email address and no comma if there's a period
                Dim strEmail As String = Names.Email
                If strEmail.Contains("@") Then
                    Dim strTemp() As String = Names.Email.Split("@".ToCharArray)
                    If Not strTemp(0) Is Nothing Then
                        strEmail = strTemp(0)
                    End If
                    If strEmail.Contains(".") Then
                        strTemp = Names.Email.Split(".".ToCharArray)
                        If strTemp.Length > 0 Then If Not strTemp(0) Is Nothing Then Names.FirstName = strTemp(0)
                        If strTemp.Length > 1 Then
                            If Not strTemp(1) Is Nothing Then
                                Names.LastName = strTemp(1)
                                'We sometimes see this case with cryptic entries in the address book (may have been changed before migration)
                                If Names.LastName.Contains("@") Then Names.LastName = Names.LastName.Substring(0, Names.LastName.IndexOf("@"))
                            End If
                        End If
                    Else
                        If Not strTemp(0) Is Nothing Then
                            Names.FirstName = strTemp(0)
                        End If
                    End If
                Else
                    ' Text with neither a comma nor an @ becomes FirstName as a whole.
                    Names.FirstName = strEmail
                End If

            End If
            ' This is reached both after parsing and when both names were already present, so
            ' existing names are re-cased as well.
            Names.FirstName = ProperCase(Names.FirstName)
            Names.LastName = ProperCase(Names.LastName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes one leading single quote and, only when that was present, one trailing quote: a name
    ''' wrapped in single quotes loses both, while O'Neil, or a name with only a trailing quote, is
    ''' returned unchanged. A Nothing argument ends in the error message and is returned as Nothing.
    ''' </summary>
    Private Function CheckForQuote(ByVal Name As String) As String
        'Remove single quote characters that would interfere with our database write
        Try
            If Name.IndexOf("'") = 0 Then
                Name = Name.Substring(1, Name.Length - 1)
                If Name.LastIndexOf("'") = Name.Length - 1 Then
                    Name = Name.Substring(0, Name.Length - 1)
                End If
            End If
        Catch ex As Exception
            YSUtil_MsgBox("Error occurred.  Reason: " & ex.Message, MsgBoxResult.Ok, "RecurringEmailPro.CheckForQuote")
        End Try
        Return Name
    End Function
    Public Function ProperCase(ByVal sInput As String) As String
        ' Lower-casing first matters because TextInfo.ToTitleCase leaves all-uppercase words
        ' untouched, so SMITH becomes Smith only after ToLower. Casing follows the current thread
        ' culture, and a Nothing input throws.
        Return Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(sInput.ToLower())
    End Function

    Private Sub cmdChooseCSVFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChooseCSVFile.Click

        ' Any runtime error jumps to the label at the end, so the handler exits without a message.
        On Error GoTo iResponseErr

        Dim strMRU As String
        Dim dlgResult As DialogResult

        If lblEditing.Text = "" Then
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 76), MsgBoxStyle.OkOnly,
                   "Schedule Recurring Email Pro")
            Return
        End If

        OpenFileDialog1.Multiselect = False
        ' The app data folder is only the fallback start folder; a saved MRUPath setting replaces
        ' it when it is non-empty.
        OpenFileDialog1.InitialDirectory = YSUtil_GetAppDataFolder(False)
        strMRU = GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "MRUPath", "")

        If strMRU <> "" Then
            OpenFileDialog1.InitialDirectory = strMRU
        End If

        'Force user to put email addresses into a field labeled "Email"
        'We would then accept that anything before an "@" sign
        '  is a (possibly muddy) first name (retrieved in case it's needed)
        '   and first text before a period is the last name

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = ""
        OpenFileDialog1.Title = "Import Data File"
        OpenFileDialog1.Filter = "Import Files|*.xls;*.xlsx;*.csv;*.txt"
        OpenFileDialog1.CheckFileExists = True
        dlgResult = OpenFileDialog1.ShowDialog()
        ' Only an OK result sets the path and enables cmdImportData; SetDirty below runs even when
        ' the dialog is cancelled.
        If dlgResult = Windows.Forms.DialogResult.OK Then
            txtDataFileLoadFilePath.Text = OpenFileDialog1.FileName
            cmdImportData.Enabled = True
        End If
        SetDirty()

iResponseErr:
    End Sub


    ''' <summary>
    ''' Saves the first worksheet of an Excel workbook as a CSV file beside it, with .csv appended
    ''' to the full name, so list.xlsx becomes list.xlsx.csv. The name is returned whether or not
    ''' the conversion succeeded.
    ''' </summary>
    Private Function ConvertExcelToCSV(ByVal FilePath As String) As String
        Dim CsvFilename As String = FilePath & ".csv"
        Dim excelApp As Microsoft.Office.Interop.Excel.Application
        Dim excelWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim excelWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        ' iLastLine records how far the method got and is included in the error message.
        Dim iLastLine As Integer
        Try

            excelApp = New Microsoft.Office.Interop.Excel.Application
            ' Alerts, the start-up dialog, taskbar windows and screen updates are turned off so
            ' the hidden Excel instance runs without user interaction.
            excelApp.DisplayAlerts = False
            excelApp.ShowStartupDialog = False
            excelApp.ShowWindowsInTaskbar = False
            excelApp.ScreenUpdating = False
            'Open the excel workbook
            iLastLine = 8
            ' The workbook is opened read-only and kept out of the recent-files list, and it is
            ' later closed with SaveChanges False, so the source file is left unchanged.
            excelWorkBook = excelApp.Workbooks.Open(FilePath, ReadOnly:=True, AddToMru:=False)
            If excelWorkBook IsNot Nothing Then
                iLastLine = 10
                excelWorkSheet = excelWorkBook.Worksheets(1)

                ' Only Worksheets(1) is exported; any other sheets are not part of the CSV.
                excelWorkSheet.SaveAs(CsvFilename, Microsoft.Office.Interop.Excel.XlFileFormat.xlCSVWindows)
                excelWorkSheet = Nothing
                iLastLine = 26
                excelWorkBook.Close(SaveChanges:=False)
            End If
            iLastLine = 28
            ' Quit is called before the workbook and application references are released through
            ' YSUtil_DestroyComObject.
            excelApp.Quit()

            YSUtil_DestroyComObject(excelWorkBook)
            YSUtil_DestroyComObject(excelApp)
            excelWorkBook = Nothing
            excelApp = Nothing

        Catch ex As Exception
            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & iLastLine & ";  Reason: " & ex.Message, MsgBoxStyle.OkOnly, "RecurringEmailPro.ConvertExcelToCSV")
            ' The error path repeats the cleanup; excelApp may never have been assigned if
            ' creating it failed, hence the Nothing check.
            If excelApp IsNot Nothing Then excelApp.Quit()
            YSUtil_DestroyComObject(excelWorkBook)
            YSUtil_DestroyComObject(excelApp)
        End Try
        Return CsvFilename
    End Function


    ''' <summary>
    ''' Counts data rows by walking down the email column from row 1. On Error Resume Next turns any
    ''' COM failure into an Err.Number check inside the loop.
    ''' </summary>
    Private Function GetLastRow(ByVal myExcelWorkSheet As Microsoft.Office.Interop.Excel.Worksheet,
                                ByVal columnEmailAddressIndex As Integer) As Integer
        Err.Clear()
        On Error Resume Next
        Dim iCurrentRow As Integer
        iCurrentRow = 1

        ' The used-range row count is the upper bound for the scan.
        Dim iRowCount As Integer = myExcelWorkSheet.UsedRange.Rows.Count()

        WriteToLog("GetLastRow", "Excel says last row is " & iRowCount)
        Dim bContinue As Boolean = True

        Dim objRange As Microsoft.Office.Interop.Excel.Range
        Dim strLineOfText As String

        While bContinue
            WriteToLog("GetLastRow", "Examining row " & iCurrentRow)
            objRange = myExcelWorkSheet.Cells(iCurrentRow, columnEmailAddressIndex)
            ' Left with the full length returns the whole cell text.
            strLineOfText = Microsoft.VisualBasic.Left(objRange.Text, Len(objRange.Text))
            If Err.Number = 0 Then
                ' A Nothing text steps back one row and stops the scan.
                If strLineOfText Is Nothing Then
                    iCurrentRow -= 1
                    WriteToLog("GetLastRow", "Exiting row " & iCurrentRow)
                    bContinue = False
                    Exit While
                Else
                    WriteToLog("GetLastRow", "Examining row value: '" & strLineOfText & "'")
                    ' A single blank cell is tolerated, but two in a row stop at the row before
                    ' the first blank: with data in rows 1 to 5 and rows 6 and 7 empty, the check
                    ' at row 6 returns 5.
                    If strLineOfText = "" Then
                        'Assume two successive blank lines = end of input
                        objRange = myExcelWorkSheet.Cells(iCurrentRow + 1, columnEmailAddressIndex)
                        strLineOfText = Microsoft.VisualBasic.Left(objRange.Text, Len(objRange.Text))
                        If strLineOfText Is Nothing OrElse strLineOfText = "" Then
                            iCurrentRow -= 1
                            bContinue = False
                            Exit While
                        End If
                    End If
                End If
                iCurrentRow += 1
                ' The bound is checked after incrementing, so the row equal to iRowCount is never
                ' read: with iRowCount 10, reading row 9 moves the counter to 10, and 10 is
                ' returned.
                If iCurrentRow >= iRowCount Then
                    'No need to go further
                    bContinue = False
                    Exit While
                End If
            Else
                ' A COM error on a cell read is treated as the end of data, returning the previous
                ' row.
                iCurrentRow -= 1
                WriteToLog("GetLastRow", "Exiting last row " & iCurrentRow)
                bContinue = False
                Exit While
            End If
            ' Err is cleared on each pass so every iteration tests only its own cell read.
            Err.Clear()
        End While

        WriteToLog("GetLastRow", "Total rows: " & iCurrentRow)
        Return iCurrentRow
    End Function

    ''' <summary>
    ''' Finds the header width in row 1, starting at the used range's column count, with COM errors
    ''' caught through Err.Number.
    ''' </summary>
    Private Function GetLastColumn(ByVal myExcelWorkSheet As Microsoft.Office.Interop.Excel.Worksheet) As Integer
        Err.Clear()
        On Error Resume Next
        Dim iColumn As Integer = myExcelWorkSheet.UsedRange.Columns.Count()

        Dim bContinue As Boolean = True
        Dim objRange As Microsoft.Office.Interop.Excel.Range
        Dim strLineOfText As String
        'Beginning at column iColumn (where we think the last column is)
        '  read from the last column forward until we get a valid column entry
        'Return that column index to our caller
        '  the name array length
        While bContinue
            objRange = myExcelWorkSheet.Cells(1, iColumn)
            strLineOfText = objRange.Text
            If Err.Number = 0 Then
                If strLineOfText Is Nothing Then
                    'This column is empty so let's hope we can do better
                    iColumn -= 1
                    bContinue = False
                    Exit While
                Else
                    If strLineOfText = "" Then
                        'This column is empty so let's hope we can do better
                        iColumn -= 1
                        bContinue = False
                        Exit While
                    End If
                End If
            Else
                'Something went wrong - leave this loop and don't try to find more rows
                iColumn -= 1
                bContinue = False
                Exit While
            End If
            ' A filled header moves the scan one column right: with headers in columns 1 to 5 and
            ' a start at 4, columns 4 and 5 pass, column 6 is empty, and 5 is returned.
            iColumn += 1
            objRange = Nothing
        End While
        Err.Clear()
        Return iColumn
    End Function

    ''' <summary>
    ''' Normalizes a raw address by trimming it, stripping one pair of wrapping single quotes,
    ''' removing CR, LF, tab and every space, and then dropping one trailing character whose Asc
    ''' value is 128 or more. After an error it shows a message and returns Nothing.
    ''' </summary>
    Private Function CleanEmailAddress(ByVal emailAddress As String) As String
        On Error GoTo iResponseErr
        Dim strEmailTo As String

        strEmailTo = emailAddress.Trim
        strEmailTo = StripQuotes(strEmailTo)
        strEmailTo = strEmailTo.Replace(vbCr, "")
        strEmailTo = strEmailTo.Replace(vbLf, "")
        strEmailTo = strEmailTo.Replace(vbTab, "")
        strEmailTo = strEmailTo.Replace(" ", "")
        ' An empty result yields 0, which avoids calling Asc on an empty string, where it would
        ' throw; only the final character is checked, and only once.
        Dim iAscChar As Integer = If(strEmailTo = "", 0, Asc(Strings.Right(strEmailTo, 1)))
        If iAscChar >= 128 Then 'get rid of copyright/trademark symbols
            strEmailTo = Strings.Left(strEmailTo, Len(strEmailTo) - 1)
        End If
        Return strEmailTo
iResponseErr:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmailPro.CleanEmailAddress")
    End Function

    Private Function StripQuotes(ByVal emailTo As String) As String
        Dim strLeft As String = Strings.Left(emailTo, 1)
        Dim strRight As String = Strings.Right(emailTo, 1)
        If strLeft = "'" And strRight = "'" Then
            Return (Mid(emailTo, 2, Len(emailTo) - 2))
        Else
            Return emailTo
        End If
    End Function

End Class
