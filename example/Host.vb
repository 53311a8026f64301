' Plays the host program that loads the property page: it creates the page by its ProgId, hands
' itself over with SetHost (engine, OnStatusChange, SetHotHelp) and drives the page through
' IModulePropAPI: Apply while the page is dirty, and Enabled from a check box.
Imports ElnetoInterfaceEngine

Public Class HostWindow
    Inherits Form

    ''' <summary>The engine the page reads: its olApp is the Outlook stand-in.</summary>
    Private Class HostEngine
        Implements IEngineAPI

        Public ReadOnly Property olApp As Microsoft.Office.Interop.Outlook.Application = New Microsoft.Office.Interop.Outlook.Application Implements IEngineAPI.olApp
    End Class

    Public ReadOnly Property engine As IEngineAPI = New HostEngine

    Private ReadOnly m_page As Object
    Private WithEvents cmdApply As New Button With {.Text = "&Apply", .Enabled = False, .Location = New Point(400, 408)}
    Private WithEvents chkEnabled As New CheckBox With {.Text = "Page enabled", .Checked = True, .AutoSize = True, .Location = New Point(10, 411)}
    Private ReadOnly lblStatus As New Label With {.BorderStyle = BorderStyle.Fixed3D, .Bounds = New Rectangle(0, 440, 480, 22)}

    Public Sub New()
        Text = "Recurring Email - property page host"
        ClientSize = New Size(480, 462)
        m_page = CreateObject("UC1_NET.UC1")
        Controls.Add(CType(m_page, Control))
        Controls.AddRange({cmdApply, chkEnabled, lblStatus})
    End Sub

    ''' <summary>The page is handed its host once it is on screen, with its language strings loaded.</summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        m_page.SetHost(Me)
    End Sub

    Public Sub OnStatusChange()
        cmdApply.Enabled = CType(m_page, IModulePropAPI).Dirty
    End Sub

    Public Sub SetHotHelp(hotHelp As String, errorState As String)
        lblStatus.Text = hotHelp & If(errorState = "", "", "  " & errorState)
    End Sub

    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        CType(m_page, IModulePropAPI).Apply()
        OnStatusChange()
    End Sub

    Private Sub chkEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnabled.CheckedChanged
        CType(m_page, IModulePropAPI).Enabled = chkEnabled.Checked
    End Sub

    Public Shared Sub Main()
        Application.Run(New HostWindow)
    End Sub
End Class
