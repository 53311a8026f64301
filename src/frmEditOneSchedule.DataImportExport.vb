' Gives the schedule editor its per-recipient data handling: it imports a CSV, TXT, XLS or XLSX
' file into the schedule folder, loads it into m_DataTable, shows it in the grid and saves it as
' an XML file named after that folder, and it exports the grid back to CSV. It also works out data
' folder paths from the subject label, makes unused file names and expands Redemption distribution
' lists into single recipients. Changes to the data path or to the imported data call SetDirty, so
' the form knows it has unsaved changes.
Imports System.ComponentModel
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Text
Imports RecurringEmailPro
Imports RecurringEmailPro.RecurringEmailProShared
Imports RecurringEmailPro.RecurringEmailProShared.GlobalShared
Imports ElnetoShared.CYSUtil
Imports Microsoft.VisualBasic.FileIO

Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Exports the grid as it stands: a header row of column captions, then one line per data
        ''' row, each value quoted and joined with commas.
        ''' </summary>
        Private Sub BindingNavigatorExportDataToCSV_Click(sender As Object, e As EventArgs) Handles BindingNavigatorExportDataToCSV.Click
            With SaveFileDialog1
                .Filter = "CSV File (*.CSV)|*.csv"
                ' The suggested name is the base name of the schedule's current data file with a
                ' .csv extension.
                .FileName = (System.IO.Path.GetFileNameWithoutExtension(ScheduledEmail.SendToIndividuallyDataPath) + ".csv")
                .Title = "Save CSV File "
                .InitialDirectory = YSUtil_GetAppDataFolder
                If .ShowDialog() = DialogResult.OK Then
                    Dim cols = DataGridData.Columns.Cast(Of DataGridViewColumn).Select(Function(header) header.HeaderText).ToArray()
                    ' The grid's blank new-entry row is skipped, and an empty cell (Nothing)
                    ' becomes an empty string. The query runs only while the rows are written
                    ' below.
                    Dim rows = DataGridData.Rows().Cast(Of DataGridViewRow)().Where(Function(row) Not row.IsNewRow).Select(Function(row) Array.ConvertAll(row.Cells.Cast(Of DataGridViewCell)().ToArray, Function(c) If(c.Value Is Nothing, "", c.Value.ToString)))
                    ' The file is deleted first because FileMode.CreateNew throws if the file
                    ' already exists.
                    If File.Exists(.FileName) Then
                        File.Delete(.FileName)
                    End If
                    Dim fs = New FileStream(.FileName, FileMode.CreateNew)
                    ' Disposing the writer also closes fs. Encoding.UTF8 writes a byte-order mark
                    ' before the header.
                    Using wr = New StreamWriter(fs, Encoding.UTF8)
                        wr.WriteLine(String.Join(",", cols.Select(AddressOf QuoteValue)))
                        For Each r In rows
                            wr.WriteLine(String.Join(",", r.Select(AddressOf QuoteValue)))
                        Next
                    End Using
                End If
            End With
        End Sub

		''' <summary>
		''' Replaces each distribution list among the recipients with its members and returns the
		''' same collection. Plain members are added by address. Nested lists are added by name, so
		''' a later pass expands them too. l records the last step reached for the error message.
		''' </summary>
		Private Function ExpandDL(ByVal myRecipients As Redemption.RDORecipients) As Redemption.RDORecipients
			Dim process As Boolean, myDL As Boolean
			Dim l As Integer, i As Integer
			process = True
			Try
				l = 2 '"Getting ready to check for DL"
				myDL = False
				' This first pass scans from the end for any entry with members. If reading an
				' entry throws, the collection is returned untouched.
				For i = myRecipients.Count To 1 Step -1
					Try
						If myRecipients.Item(i).AddressEntry Is Nothing Then
						Else
							If myRecipients.Item(i).AddressEntry.Members Is Nothing Then
							Else
								myDL = True
							End If
						End If
					Catch ex As Exception
						Return myRecipients
					End Try
				Next
				If myDL Then
					l = 4
					process = True
				End If

				' process is already True, so this loop runs at least once whether or not a list
				' was found.
				Do While (process = True)
					process = False
					l = 6
					' Each pass expands only the last list found, then leaves the For, because
					' Delete shifts the indexes. Example: [a, L1{x, L2}] becomes [a, x, L2] with
					' process True, and the next pass expands L2.
					For i = myRecipients.Count To 1 Step -1
						l = 10
						If myRecipients.Item(i).AddressEntry Is Nothing OrElse myRecipients.Item(i).AddressEntry.Members Is Nothing Then
						Else
							l = 11
							For j As Integer = 1 To myRecipients.Item(i).AddressEntry.Members.Count
								If myRecipients.Item(i).AddressEntry.Members.Item(j).Members IsNot Nothing Then
									l = 12
									myRecipients.Add(myRecipients.Item(i).AddressEntry.Members.Item(j).Name)
									WriteToLog("ExpandDL", "Found DL Group " & myRecipients.Item(i).AddressEntry.Members.Item(j).Name)
									process = True
								Else
									l = 14
									myRecipients.Add(myRecipients.Item(i).AddressEntry.Members.Item(j).Address)
									WriteToLog("ExpandDL", "Email Address " & myRecipients.Item(i).AddressEntry.Members.Item(j).Name)
								End If
							Next
							l = 16
							WriteToLog("ExpandDL", "Email Group Deleted " & myRecipients.Item(i).Name)
							myRecipients.Item(i).Delete()
							Exit For
						End If
					Next i
					l = 18
					' The names added for nested lists are resolved here, so the next pass can
					' read their members.
					myRecipients.ResolveAll()
				Loop
				Return myRecipients

			Catch ex As Exception
				YSUtil_MsgBox("Error occurred at line " & CStr(l) & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmailPro.ExpandDL")
				Return myRecipients
			End Try
		End Function

		Private Sub DataGridData_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridData.CellClick
			' A click on the row header (column -1) ends any edit. A click on a cell starts
			' editing at once, with its text selected.
			If e.ColumnIndex = -1 Then
				DataGridData.EndEdit()
				Exit Sub
			End If
			DataGridData.BeginEdit(True)
		End Sub

		Private Sub lblEditing_TextChanged(sender As Object, e As EventArgs) Handles lblEditing.TextChanged
			Dim validFilePath As String
			Dim validFileName As String
			Dim stHolder As String

			' The data directory is the app data folder, then "Schedule Recurring Email Pro\",
			' then the subject made into a valid file name. Setting it also marks the form dirty
			' through txtDataDirectory_TextChanged.
			validFileName = YSUtil_MakeValidFileName(lblEditing.Text)
			stHolder = YSUtil_GetAppDataFolder & "Schedule Recurring Email Pro\"
			validFilePath = YSUtil_MakeValidFilePath(stHolder)
			txtDataDirectory.Text = validFilePath & validFileName
		End Sub

		Private Sub cmdImportData_Click(sender As Object, e As EventArgs) Handles cmdImportData.Click
			If txtDataFileLoadFilePath.Text.Length = 0 Then
				YSUtil_MsgBox("Error occurred.  Reason: Import file not selected.", MsgBoxResult.Ok, "RecurringEmailPro.frmEditOnSchedule.Ok")
				Exit Sub
			End If
			Dim strScheduleTypeFoldername As String
			Dim slash As Char
			Dim fullPath As String
			Dim folderName As String

			' Reads the last character, so m_ScheduleFolder must not be empty.
			slash = m_ScheduleFolder(m_ScheduleFolder.Length - 1)
			If slash <> "\" Then
				m_ScheduleFolder = m_ScheduleFolder & "\"
			End If
			If My.Computer.FileSystem.DirectoryExists(m_ScheduleFolder) = False Then
				YSUtil_MakeFullPath(m_ScheduleFolder)
				'Directory does not exist.  Create it.
			End If
			' The trailing separator is trimmed so that GetFileName returns the folder's own name.
			' Example: "C:\Data\Weekly\" with "List.XLSX" gives m_DataFilePath
			' "C:\Data\Weekly\Weekly.xlsx".
			fullPath = Path.GetFullPath(m_ScheduleFolder).TrimEnd(Path.DirectorySeparatorChar)
			folderName = Path.GetFileName(fullPath)
			m_DataFilePath = m_ScheduleFolder & folderName & Path.GetExtension(txtDataFileLoadFilePath.Text.ToLower)
			'Delete existing data file, unless it is the file being imported again
			If String.Compare(Path.GetFullPath(txtDataFileLoadFilePath.Text), Path.GetFullPath(m_DataFilePath), True) <> 0 Then
				If File.Exists(m_DataFilePath) = True Then
					File.Delete(m_DataFilePath)
				End If
				My.Computer.FileSystem.CopyFile(txtDataFileLoadFilePath.Text, m_DataFilePath, True)
			End If
			chkUseDataAddresses.Checked = True
			' A file with any other extension leaves m_DataTable as it was, but the grid and XML
			' are still refreshed from it.
			If (Path.GetExtension(m_DataFilePath.ToLower) = ".csv") Or (Path.GetExtension(m_DataFilePath.ToLower) = ".txt") Then
				m_DataTable = GlobalShared.GetDataTableFromCSVFile(m_DataFilePath)
				ToolStripStatusLabel1.Text = "File CSV Data Loaded"
			ElseIf (Path.GetExtension(m_DataFilePath.ToLower) = ".xls") Or (Path.GetExtension(m_DataFilePath.ToLower) = ".xlsx") Then
				Dim strcsvFilePath As String
				' An Excel file is converted to a temporary CSV, loaded, and the temporary CSV is
				' then deleted.
				strcsvFilePath = ConvertExcelToCSV(m_DataFilePath)
				m_DataTable = GlobalShared.GetDataTableFromCSVFile(strcsvFilePath)
				YSUtil_DeleteFile(strcsvFilePath)
				ToolStripStatusLabel1.Text = "File XLS Data Loaded"
			End If
			m_EditScheduledEmail.SendToIndividuallyDataDateTime = DateTime.Now
			txtDataFileLoadFilePath.Text = m_DataFilePath
			' Both data sources are cleared before rebinding, so the grid rebuilds its columns for
			' the new table.
			DataGridData.DataSource = Nothing
			BindingSource1.DataSource = Nothing
			BindingSource1.DataSource = m_DataTable
			DataGridData.DataSource = BindingSource1

			strScheduleTypeFoldername = m_ScheduleFolder
			Dim strFileName = folderName & ".xml"
			' Both branches save the XML. An existing file is deleted first.
			If File.Exists(strScheduleTypeFoldername & strFileName) = True Then
				File.Delete(strScheduleTypeFoldername & strFileName)
				SaveXMLEmailData(strScheduleTypeFoldername & strFileName, m_DataTable)
			Else
				SaveXMLEmailData(strScheduleTypeFoldername & strFileName, m_DataTable)
			End If
			m_SendToIndividuallyDataPath = strScheduleTypeFoldername & strFileName
			SetDirty()
		End Sub

		''' <summary>
		''' Adds "-1", "-2" and so on to the base name until no file exists at that path. Example:
		''' if r.csv and r-1.csv exist, the result is r-2.csv. On error it shows a message and
		''' returns Nothing.
		''' </summary>
		Private Shared Function GetUniqueFileName(ByVal fullPathName As String) As String
			On Error GoTo LogError
			' tmpNum is a String; tmpNum + 1 converts it to a number and the result is stored back
			' as text.
			Dim tmpNum As String = 0
			Dim LastLineNumber As Integer = 2
			Dim dirPath = Path.GetDirectoryName(fullPathName)
			LastLineNumber = 4
			Dim fileName = Path.GetFileNameWithoutExtension(fullPathName)
			LastLineNumber = 6
			Dim fileExt = Path.GetExtension(fullPathName)
			LastLineNumber = 8
			Do While My.Computer.FileSystem.FileExists(fullPathName) = True
				LastLineNumber = 10
				tmpNum = tmpNum + 1
				fullPathName = dirPath & Path.DirectorySeparatorChar & fileName & "-" & tmpNum & fileExt
			Loop
			LastLineNumber = 12
			Return fullPathName
LogError:
			YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(LastLineNumber) & ";  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "RecurringEmailPro.GetUniqueFileName")
		End Function

		Private Sub cmdDataSaveFolder_Click(sender As Object, e As EventArgs) Handles cmdDataSaveFolder.Click
			On Error GoTo LogError
			Dim stSaveFolder As String
			stSaveFolder = YSUtil_GetAppDataFolder()
			WriteToLog("cmdSaveFolder", "SaveMRUFolder: " + stSaveFolder)
			' The folder chooser opens at the app data folder, owned by this form's window handle.
			Dim stWorkFolder As String = YSUtil_ChooseFolder_Display(Me.Handle.ToInt32, "Choose the folder where data for scheduled email" & vbCrLf & "should be saved:", True, stSaveFolder)
			' An empty result, such as a cancelled dialog, keeps the current folder. The schedule's
			' own folder is made in the chosen one, named after the subject as lblEditing_TextChanged
			' names it; OK moves the files there.
			If stWorkFolder <> "" Then
				txtDataDirectory.Text = YSUtil_FixPath(stWorkFolder) & YSUtil_MakeValidFileName(lblEditing.Text)
			End If
			Exit Sub
LogError:
			YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "RecurringEmailPro.cmdDataSaveFolder_Click")
			Exit Sub
		End Sub

		Private Sub txtDataDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtDataDirectory.TextChanged
			' Every change marks the schedule dirty, including the ones made by
			' lblEditing_TextChanged and the folder chooser.
			SetDirty()
		End Sub
    Private Sub lblEditing_Click(sender As Object, e As EventArgs) Handles lblEditing.Click

    End Sub

    Private Sub lblEditing_Validated(sender As Object, e As EventArgs) Handles lblEditing.Validated

    End Sub

    ''' <summary>
    ''' Callback signatures: one receives the button result of a message box, the other takes no
    ''' arguments.
    ''' </summary>
    Public Delegate Sub AllDoneEventHandler(results As MsgBoxResult)
    Public Delegate Sub RefreshGridEventHandler()
End Class
