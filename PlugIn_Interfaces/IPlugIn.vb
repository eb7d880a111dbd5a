Namespace PlugIn_Interfaces

    ''' <summary>Contract of a plug-in that App_Launcher loads from its DLL and starts.</summary>
    Public Interface IPlugIn
        ReadOnly Property Name As String
        Sub usaDll(obj As Object)
    End Interface

End Namespace
