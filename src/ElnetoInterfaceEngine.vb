Namespace Global.ElnetoInterfaceEngine

    ''' <summary>What the host program calls on a module's property page.</summary>
    Public Interface IModulePropAPI
        ''' <summary>True while the page holds changes that Apply has not saved.</summary>
        ReadOnly Property Dirty As Boolean
        WriteOnly Property Enabled As Boolean
        Sub Apply()
        ''' <summary>A message from the host; the page answers it.</summary>
        Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String
    End Interface

    ''' <summary>The host's engine, which the host hands to the page.</summary>
    Public Interface IEngineAPI
        ReadOnly Property olApp As Microsoft.Office.Interop.Outlook.Application
    End Interface

End Namespace
