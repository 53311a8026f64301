Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.ElnetoShared

    ''' <summary>
    ''' Utilities shared by the modules: settings title, app data folder, language strings, message
    ''' boxes, theme and file helpers.
    ''' </summary>
    Public Module CYSUtil

        Private Const m_appTitle As String = "Elneto"

        ''' <summary>The light blue the screens are drawn in.</summary>
        Private ReadOnly m_themeColor As Color = Color.FromArgb(234, 241, 250)

        ''' <summary>The application name that GetSetting and SaveSetting keep settings under.</summary>
        Public Function YSUtil_GetAppTitle() As String
            Return m_appTitle
        End Function

        ''' <summary>The per-user app data folder (or the temp folder), ending in "\" and created when missing.</summary>
        Public Function YSUtil_GetAppDataFolder(Optional ByVal useTempFolder As Boolean = False) As String
            Dim folder As String
            If useTempFolder Then
                folder = Path.Combine(Path.GetTempPath(), m_appTitle)
            Else
                folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), m_appTitle)
            End If
            Directory.CreateDirectory(folder)
            Return YSUtil_FixPath(folder)
        End Function

        ''' <summary>
        ''' Loads the strings of one module from Langstrings.txt beside this assembly: a "[module]"
        ''' line, then "key=text" lines.
        ''' </summary>
        Public Sub YSUtil_LoadLanguageStrings(ByRef langStrings As Dictionary(Of String, String), ByVal moduleName As String)
            langStrings = New Dictionary(Of String, String)
            Dim fileName As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(CYSUtil).Assembly.CodeBase).LocalPath), "Langstrings.txt")
            Dim inModule As Boolean = False
            For Each line As String In File.ReadAllLines(fileName)
                If line.StartsWith("[") Then
                    inModule = (line.Trim() = "[" & moduleName & "]")
                ElseIf inModule AndAlso line.Contains("=") AndAlso Not line.StartsWith(";") Then
                    langStrings(line.Substring(0, line.IndexOf("="c)).Trim()) = line.Substring(line.IndexOf("="c) + 1)
                End If
            Next
        End Sub

        ''' <summary>The text under key, or "" for a missing key or strings not loaded yet.</summary>
        Public Function YSUtil_GetHelpForControl(ByVal texts As Dictionary(Of String, String), ByVal key As String) As String
            Dim text As String = Nothing
            If texts Is Nothing OrElse key Is Nothing OrElse Not texts.TryGetValue(key, text) Then Return ""
            Return text
        End Function

        ''' <summary>Shows the message and writes it to the log.</summary>
        Public Function YSUtil_MsgBox(ByVal message As String, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As String = "") As MsgBoxResult
            Call New CLog().SaveMessage("RecurringEmailPro", title, message, True)
            Return MsgBox(message, style, title)
        End Function

        ''' <summary>Gives the control and the containers below it the theme's background.</summary>
        Public Sub YSUtil_SetTheme(ByVal theControl As Object)
            Dim parent As Control = CType(theControl, Control)
            parent.BackColor = m_themeColor
            For Each child As Control In parent.Controls
                If TypeOf child Is ContainerControl OrElse TypeOf child Is TabPage OrElse TypeOf child Is GroupBox OrElse TypeOf child Is Panel OrElse TypeOf child Is SplitContainer OrElse TypeOf child Is TabControl Then
                    YSUtil_SetTheme(child)
                End If
            Next
        End Sub

        Public Sub YSUtil_CenterForm(ByVal theForm As Form)
            Dim area As Rectangle = Screen.FromControl(theForm).WorkingArea
            theForm.Location = New Point(area.Left + (area.Width - theForm.Width) \ 2, area.Top + (area.Height - theForm.Height) \ 2)
        End Sub

        ''' <summary>Makes every folder of the path.</summary>
        Public Sub YSUtil_MakeFullPath(ByVal folderPath As String)
            Directory.CreateDirectory(folderPath)
        End Sub

        ''' <summary>Deletes everything inside the folder; the folder itself is left, empty (callers pass True).</summary>
        Public Sub YSUtil_RecursiveDeleteFolder(ByVal folderPath As String, ByVal keepFolder As Boolean)
            For Each subFolder As String In Directory.GetDirectories(folderPath)
                Directory.Delete(subFolder, True)
            Next
            For Each fileName As String In Directory.GetFiles(folderPath)
                File.Delete(fileName)
            Next
        End Sub

        Public Sub YSUtil_DeleteFile(ByVal fileName As String)
            If File.Exists(fileName) Then File.Delete(fileName)
        End Sub

        ''' <summary>The name with the characters Windows refuses in a file name replaced by "_".</summary>
        Public Function YSUtil_MakeValidFileName(ByVal fileName As String) As String
            If fileName Is Nothing Then Return ""
            For Each invalid As Char In "\/:*?""<>|"
                fileName = fileName.Replace(invalid, "_"c)
            Next
            Return New String(fileName.Where(Function(c) Not Char.IsControl(c)).ToArray())
        End Function

        ''' <summary>The path with the characters Windows refuses in a path removed.</summary>
        Public Function YSUtil_MakeValidFilePath(ByVal filePath As String) As String
            Return New String(filePath.Where(Function(c) Not Char.IsControl(c) AndAlso Not """<>|".Contains(c)).ToArray())
        End Function

        ''' <summary>The path ending in "\".</summary>
        Public Function YSUtil_FixPath(ByVal folderPath As String) As String
            If folderPath.EndsWith("\") OrElse folderPath.EndsWith(Path.DirectorySeparatorChar) Then Return folderPath
            Return folderPath & "\"
        End Function

        ''' <summary>Asks for a folder, starting in startFolder; "" when cancelled.</summary>
        Public Function YSUtil_ChooseFolder_Display(ByVal hwnd As Integer, ByVal prompt As String, ByVal showNewFolderButton As Boolean, ByVal startFolder As String) As String
            Using dialog As New FolderBrowserDialog With {.Description = prompt, .ShowNewFolderButton = showNewFolderButton, .SelectedPath = startFolder}
                Dim owner As Control = Control.FromHandle(New IntPtr(hwnd))
                Dim result As DialogResult = If(owner Is Nothing, dialog.ShowDialog(), dialog.ShowDialog(owner))
                If result <> DialogResult.OK Then Return ""
                Return dialog.SelectedPath
            End Using
        End Function

        ''' <summary>Releases a COM object; other objects are left to the garbage collector.</summary>
        Public Sub YSUtil_DestroyComObject(ByVal comObject As Object)
            If comObject IsNot Nothing AndAlso Marshal.IsComObject(comObject) Then Marshal.ReleaseComObject(comObject)
        End Sub

    End Module

    ''' <summary>Writes dated lines to a module's log file in the app data folder.</summary>
    Public Class CLog
        Public Sub SaveMessage(ByVal moduleName As String, ByVal title As String, ByVal message As String, ByVal isError As Boolean)
            File.AppendAllText(YSUtil_GetAppDataFolder(False) & moduleName & ".log",
                               Now.ToString("yyyy-MM-dd HH:mm:ss") & If(isError, " ERROR ", " ") & title & ": " & message & vbCrLf)
        End Sub
    End Class

End Namespace
