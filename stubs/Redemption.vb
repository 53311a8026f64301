' Stand-in for Redemption, the library the code reaches Outlook's address book with. Its address
' lists are the Outlook stand-in's contacts (contacts.csv in its data folder); CreateObject finds
' these classes by their ProgIds.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Outlook

Namespace Redemption

    Public Enum rdoMailRecipientType
        olTo = 1
    End Enum

    Public Enum rdoDefaultSelectNamesDisplayMode
        olDefaultMail = 1
    End Enum

    <ProgId("SSOutlook.SSRDOSession")>
    Public Class RDOSession
        ''' <summary>
        ''' Setting this only stores the object in this stub, whereas Redemption attaches the
        ''' session to the given Outlook MAPI session.
        ''' </summary>
        Public Property MAPIOBJECT As Object

        Public ReadOnly Property AddressBook As New RDOAddressBook

        Public Function GetSelectNamesDialog() As RDOSelectNamesDialog
            Return New RDOSelectNamesDialog
        End Function
    End Class

    Public Class RDOAddressBook
        Public ReadOnly Property AddressLists As New RDOAddressLists
        Public ReadOnly Property GAL As New RDOAddressList
        Public ReadOnly Property PAB As New RDOAddressList
    End Class

    Public Class RDOAddressLists
        ''' <summary>Every list name gives the contacts.</summary>
        Default Public ReadOnly Property Item(name As Object) As RDOAddressList
            Get
                ' Any name or index gives the contacts here, unlike Redemption, which returns the
                ' address list it names.
                Return New RDOAddressList
            End Get
        End Property
    End Class

    Public Class RDOAddressList
        Public ReadOnly Property AddressEntries As New RDOAddressEntries(
            ReadContacts().Select(Function(c) New RDOAddressEntry With {.Name = c(0), .SMTPAddress = c(1), .Address = c(1), .FirstName = c(2), .LastName = c(3), .JobTitle = c(4), .CompanyName = c(5)}))
    End Class

    ''' <summary>A 1-based list of entries.</summary>
    Public Class RDOAddressEntries
        Friend ReadOnly Entries As List(Of RDOAddressEntry)

        Friend Sub New(entries As IEnumerable(Of RDOAddressEntry))
            Me.Entries = entries.ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Entries.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As RDOAddressEntry
            Get
                Return Entries(CInt(index) - 1)
            End Get
        End Property
    End Class

    ''' <summary>A person; Members is Nothing, as no distribution lists are kept.</summary>
    Public Class RDOAddressEntry
        Public Property Name As String
        Public Property SMTPAddress As String
        Public Property Address As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property JobTitle As String
        Public Property CompanyName As String
        Public ReadOnly Property Members As RDOAddressEntries = Nothing
    End Class

    Public Class RDORecipient
        Private ReadOnly m_owner As RDORecipients

        Friend Sub New(owner As RDORecipients, entry As RDOAddressEntry)
            m_owner = owner
            AddressEntry = entry
        End Sub

        Public ReadOnly Property AddressEntry As RDOAddressEntry

        Public ReadOnly Property Name As String
            Get
                Return AddressEntry.Name
            End Get
        End Property

        Public Sub Delete()
            m_owner.List.Remove(Me)
        End Sub
    End Class

    ''' <summary>A 1-based list of recipients.</summary>
    Public Class RDORecipients
        Friend ReadOnly List As New List(Of RDORecipient)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As RDORecipient
            Get
                Return List(CInt(index) - 1)
            End Get
        End Property

        ''' <summary>Adds a recipient by name or address, taking the contact's details where one matches.</summary>
        Public Function Add(name As Object) As RDORecipient
            Dim text As String = CStr(name)
            Dim entry As RDOAddressEntry = New RDOAddressList().AddressEntries.Entries.FirstOrDefault(
                Function(e) String.Equals(e.Name, text, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(e.SMTPAddress, text, StringComparison.OrdinalIgnoreCase))
            Dim recipient As New RDORecipient(Me, If(entry, New RDOAddressEntry With {.Name = text, .SMTPAddress = text, .Address = text}))
            List.Add(recipient)
            Return recipient
        End Function

        Public Function ResolveAll() As Boolean
            Return Resolve(List.Select(Function(r) r.Name))
        End Function
    End Class

    ''' <summary>The select-names dialog: the contacts in a list to pick from.</summary>
    Public Class RDOSelectNamesDialog
        Public Property ActiveRecipientSelector As rdoMailRecipientType
        Public Property NumberOfRecipientSelectors As Integer
        Public Property AllowMultipleSelection As Boolean
        Public Property ForceResolution As Boolean
        Public ReadOnly Property Recipients As New RDORecipients

        ''' <summary>
        ''' The mode is ignored in this stub, unlike Redemption, where it sets how the dialog opens.
        ''' </summary>
        Public Sub SetDefaultDisplayMode(mode As rdoDefaultSelectNamesDisplayMode)
        End Sub

        ''' <summary>True on OK, with the picked contacts in Recipients.</summary>
        Public Function Display() As Boolean
            ' A plain list box takes the place of Outlook's Select Names window, and
            ' ForceResolution and NumberOfRecipientSelectors play no part in it.
            Dim entries As RDOAddressEntries = New RDOAddressList().AddressEntries
            Using window As New Form With {.Text = "Select Names", .ClientSize = New Size(360, 300)}
                Dim list As New ListBox With {.Bounds = New Rectangle(10, 10, 340, 245), .SelectionMode = If(AllowMultipleSelection, SelectionMode.MultiExtended, SelectionMode.One)}
                For i As Integer = 1 To entries.Count
                    list.Items.Add(entries(i).Name & " <" & entries(i).SMTPAddress & ">")
                Next
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(190, 265)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(275, 265)}
                window.Controls.AddRange({list, ok, cancel})
                window.AcceptButton = ok
                window.CancelButton = cancel
                If window.ShowDialog() <> DialogResult.OK Then Return False
                For Each index As Integer In list.SelectedIndices
                    Recipients.List.Add(New RDORecipient(Recipients, entries(index + 1)))
                Next
            End Using
            Return True
        End Function
    End Class

    ''' <summary>The stand-in's own user: the account name of whoever runs it.</summary>
    <ProgId("SSOutlook.SSSafeCurrentUser")>
    Public Class SafeCurrentUser
        ''' <summary>
        ''' Gives the Windows account name and a localhost address, unlike Redemption, which reports
        ''' the current user of the Outlook profile.
        ''' </summary>
        Public ReadOnly Property Name As String = Environment.UserName
        Public ReadOnly Property SMTPAddress As String = Environment.UserName & "@localhost"
        Public ReadOnly Property JobTitle As String = ""
        Public ReadOnly Property CompanyName As String = ""
    End Class

End Namespace
