' Holds the state and designer controls for a Windows form that edits one scheduled email, which
' here declares only fields and no logic. The private fields hold the form's working state: a
' changed-since-stored flag, an initializing flag, an Outlook application reference, the schedule
' being edited, and template, data and folder paths. The WithEvents control fields cover
' attachments, BCC, a send/receive count with delay, and a data grid with binding navigator, CSV
' file choice, import and export. Because the controls are WithEvents, any handler declared with
' Handles on them attaches when the field is assigned.
Option Explicit On

Imports System.Drawing

Imports System.Data.OleDb
Imports C1.Win.C1Input

Imports Microsoft.Office.Interop.Outlook

Imports System.Runtime.InteropServices.Marshal

Imports RecurringEmailPro.RecurringEmailProShared

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    ' ReSharper disable once UnusedMember.Local
    Private Declare Function GetActiveWindow Lib "user32" () As Integer

    ''' <summary>
    ''' A fixed key string, declared once so every use shares the same spelling.
    ''' </summary>
    Private Const m_showInstructions As String = "ShowInstructions"

    'has something been changed on the form vs what is stored in scheme_xxx files
    Private m_isDirty As Boolean

    ''' <summary>
    ''' A Boolean field starts as False, so the form counts as not initializing until code sets it.
    ''' </summary>
    Private m_initializing As Boolean

    ''' <summary>
    ''' A COM interop reference to the Outlook application object; Marshal is imported, so its
    ''' release methods can be called without qualification.
    ''' </summary>
    Private m_olApp As Microsoft.Office.Interop.Outlook.Application

    Private m_EditScheduledEmail As CScheduledEmail

    Private m_subject As String

    Private m_templateFilePath As String
    ''' <summary>
    ''' The data path and the date field below are stored side by side; an unassigned Date holds
    ''' Date.MinValue.
    ''' </summary>
    Private m_SendToIndividuallyDataPath As String
    Private m_SendToIndividuallyDataDateTime As Date
    ''' <summary>
    ''' Collection(Of String) keeps insertion order and accepts duplicate entries.
    ''' </summary>
    Private m_sreFileList As System.Collections.ObjectModel.Collection(Of String)

    'Language strings as per Langstrings.txt
    Private m_langStrings As Dictionary(Of String, String)

    Private m_sendUsingAccount As String
    Private m_saving As Boolean

    ''' <summary>
    ''' An unassigned MsgBoxResult holds 0, which matches none of the enum's named members.
    ''' </summary>
    Private m_result As MsgBoxResult

    Private m_formClosing As Boolean

    Private m_DataFilePath As String

    Private m_ScheduleFolder As String


#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field detaches Handles-based handlers from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDelay2 As C1.Win.C1SuperTooltip.C1SuperLabel
    ''' <summary>
    ''' Paired by name with the every-N-messages box below; both are C1TextBox input controls.
    ''' </summary>
    Friend WithEvents txtPerformSendReceiveEveryNMessagesdelay As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblDelay As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblSendReceiveWanted2 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtPerformSendReceiveEveryNMessages As C1.Win.C1Input.C1TextBox
    Friend WithEvents chkPerformSendReceiveWanted As System.Windows.Forms.CheckBox
    Friend WithEvents chkSendToIndividuallyRecipients As System.Windows.Forms.CheckBox
    Friend WithEvents txtBCCAddress As C1.Win.C1Input.C1TextBox
    Friend WithEvents chkBCCWanted As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDeleteFiles As C1.Win.C1Input.C1Button
    Friend WithEvents lbAttachments As System.Windows.Forms.ListBox
    Friend WithEvents C1DockingTabPage3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridData As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' BindingSource1 can sit between the grid and the BindingNavigator, which is how navigator
    ''' position and count would follow the grid's rows.
    ''' </summary>
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdImportContacts As C1.Win.C1Input.C1Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdChooseCSVFile As C1.Win.C1Input.C1Button
    Friend WithEvents txtDataFileLoadFilePath As C1.Win.C1Input.C1TextBox
    ''' <summary>
    ''' A toolbar button on the navigator, placed next to the save dialog field that follows.
    ''' </summary>
    Friend WithEvents BindingNavigatorExportDataToCSV As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkUseDataAddresses As System.Windows.Forms.CheckBox
    Friend WithEvents C1SuperLabel1 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdDataSaveFolder As C1.Win.C1Input.C1Button
    Friend WithEvents txtDataDirectory As C1.Win.C1Input.C1TextBox
    ''' <summary>
    ''' Last of the designer control fields in this partial class.
    ''' </summary>
    Friend WithEvents cmdImportData As C1.Win.C1Input.C1Button
#End Region

End Class
