Imports System.Reflection
Imports ElnetoInterfaceEngine
Imports ElnetoShared
Imports Microsoft.Office.Interop

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The host's part, as the host program plays it: engine, status and hot help.</summary>
Public Class TestHost
    Private Class TestEngine
        Implements IEngineAPI

        Public ReadOnly Property olApp As Outlook.Application = New Outlook.Application Implements IEngineAPI.olApp
    End Class

    Public ReadOnly Property engine As IEngineAPI = New TestEngine
    Public StatusChanges As Integer
    Public ReadOnly HotHelps As New List(Of String)

    Public Sub OnStatusChange()
        StatusChanges += 1
    End Sub

    Public Sub SetHotHelp(hotHelp As String, errorState As String)
        HotHelps.Add(hotHelp)
    End Sub
End Class

''' <summary>Drives the screens as a user would, answering their modal windows.</summary>
Friend Module Ui

    Public ReadOnly Property AppData As String
        Get
            Return YSUtil_GetAppDataFolder(False)
        End Get
    End Property

    Public ReadOnly Property SentFolder As String
        Get
            Return Path.Combine(Outlook.OutlookData.DataFolder(), "Sent")
        End Get
    End Property

    ''' <summary>No schedules, settings, mail or open windows left from another test.</summary>
    Public Sub Reset()
        For Each openForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            openForm.Dispose()
        Next
        Directory.Delete(AppData, True)
        Directory.Delete(Outlook.OutlookData.DataFolder(), True)
        Try
            DeleteSetting(YSUtil_GetAppTitle())
        Catch ex As ArgumentException
        End Try
        RecurringEmailPro.RecurringEmailProShared.GlobalShared.m_DataTable = Nothing
    End Sub

    ''' <summary>Creates the page as the host does, shows it in a window and hands it the host.</summary>
    Public Function OpenPage(Optional host As TestHost = Nothing, Optional answers As Action(Of Form)() = Nothing) As UC1
        Dim page As UC1 = CreateObject("UC1_NET.UC1")
        Answering(Sub()
                      Dim window As New Form With {.ClientSize = New Size(480, 400)}
                      window.Controls.Add(page)
                      window.Show()
                      page.SetHost(If(host, New TestHost))
                  End Sub, If(answers, {}))
        Return page
    End Function

    ''' <summary>Clicks the control (a button on a hidden tab page too), answering the windows it opens.</summary>
    Public Function Click(control As Object, ParamArray answers As Action(Of Form)()) As List(Of String)
        Return Answering(Sub() Invoke(control, "OnClick", EventArgs.Empty), answers)
    End Function

    ''' <summary>Calls a private handler or method of a screen.</summary>
    Public Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Function

    ''' <summary>A private control of a screen.</summary>
    Public Function Part(target As Object, name As String) As Object
        Return target.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>The open schedule editor.</summary>
    Public Function Editor() As frmEditOneSchedule
        Return Application.OpenForms.OfType(Of frmEditOneSchedule)().Last()
    End Function

    ''' <summary>
    ''' Runs the action; each modal window it opens is given to the next answer in turn. Returns
    ''' the texts of the message boxes seen. A window with no answer left fails the test.
    ''' </summary>
    Public Function Answering(action As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim messages As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim seen As New HashSet(Of Form)
        Dim unexpected As String = Nothing
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f)).ToArray()
                        seen.Add(dialog)
                        Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        If text IsNot Nothing Then messages.Add(CStr(text.GetValue(dialog)))
                        If pending.Count = 0 Then
                            unexpected = If(unexpected, "unanswered window: " & dialog.Text & " " & String.Join(" | ", messages))
                            dialog.DialogResult = DialogResult.Cancel
                        Else
                            pending.Dequeue()(dialog)
                        End If
                    Next
                End Sub
            timer.Start()
            action()
            Application.DoEvents()
        End Using
        Assert.True(unexpected Is Nothing, unexpected)
        Assert.True(pending.Count = 0, "windows not shown: " & pending.Count & "; messages: " & String.Join(" | ", messages))
        Return messages
    End Function

    ''' <summary>Answers a message box or a dialog with this result.</summary>
    Public Function Press(result As DialogResult) As Action(Of Form)
        Return Sub(dialog) dialog.DialogResult = result
    End Function

    ''' <summary>Answers a file dialog with this file.</summary>
    Public Function PickFile(fileName As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>Answers a folder picker with this folder.</summary>
    Public Function PickFolder(folder As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim owner As FolderBrowserDialog = dialog.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
                   owner.SelectedPath = folder
                   dialog.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Fills the Outlook stand-in's message window and closes it.</summary>
    Public Function WriteMail(recipients As String, subject As String, Optional body As String = "Hello") As Action(Of Form)
        Return Sub(window)
                   For Each field In {Tuple.Create("txtTo", recipients), Tuple.Create("txtSubject", subject), Tuple.Create("txtBody", body)}
                       CType(window.GetType().GetField(field.Item1, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(window), TextBox).Text = field.Item2
                   Next
                   window.Close()
               End Sub
    End Function

    ''' <summary>The messages in the Outlook stand-in's Sent folder, oldest first.</summary>
    Public Function SentMail() As String()
        Return Directory.GetFiles(SentFolder).OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    ''' <summary>
    ''' Adds a schedule with the page's Add: a new template with this subject and recipient, the
    ''' pattern and options that setup sets (every day when none), then OK. Returns the messages shown.
    ''' </summary>
    Public Function AddSchedule(page As UC1, subject As String, Optional setup As Action(Of frmEditOneSchedule) = Nothing, Optional answers As Action(Of Form)() = Nothing) As List(Of String)
        Dim ed As frmEditOneSchedule = EditorWithTemplate(page, subject)
        If setup Is Nothing Then ed.chkRepeatDaily.Checked = True Else setup(ed)
        Return Click(ed.cmdOk, If(answers, {}))
    End Function

    ''' <summary>Opens the editor with Add and makes a template with this subject (instructions not shown).</summary>
    Public Function EditorWithTemplate(page As UC1, subject As String) As frmEditOneSchedule
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "ShowInstructions", "1")
        Click(page.cmdEmailAdd)
        Dim ed As frmEditOneSchedule = Editor()
        Click(ed.cmdCreateTemplate, WriteMail("ann@example.com", subject))
        Return ed
    End Function

    ''' <summary>Selects the grid's data row (1 is the first).</summary>
    Public Sub SelectRow(page As UC1, row As Integer)
        Dim grid As DataGridView = page.grdScheduledEmail
        grid.CurrentCell = grid.Rows(row - 1).Cells(1)
    End Sub

    ''' <summary>The stored schedules.</summary>
    Public Function Stored() As List(Of RecurringEmailPro.RecurringEmailProShared.CScheduledEmail)
        Dim schedules As New RecurringEmailPro.RecurringEmailProShared.CScheduledEmails
        Assert.True(schedules.Load())
        Return Enumerable.Range(0, schedules.Count()).Select(Function(i) schedules.Item(i)).ToList()
    End Function

    ''' <summary>The page's grid rows: ID, Name, Next Occurrence.</summary>
    Public Function GridRows(page As UC1) As List(Of String())
        Return Enumerable.Range(1, page.grdScheduledEmail.Rows.Count - 1).Select(
            Function(r) Enumerable.Range(0, 3).Select(Function(c) CStr(page.grdScheduledEmail.Item(r, c))).ToArray()).ToList()
    End Function

End Module
