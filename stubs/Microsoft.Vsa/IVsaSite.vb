' Stand-in for the script engine's runtime (Microsoft.Vsa): only what the customization calls.
Namespace Microsoft.Vsa

    Public Interface IVsaSite
        Function GetEventSourceInstance(ByVal itemName As String, ByVal eventSourceName As String) As Object
    End Interface

End Namespace
