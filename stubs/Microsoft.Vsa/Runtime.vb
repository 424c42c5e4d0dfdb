' Stand-in for the script engine's hosting runtime (Microsoft.Vsa.Hosting): it runs an already
' compiled customization DLL through its _Startup class; it compiles no script.
Namespace Microsoft.Vsa.Hosting

    Public Class Runtime
        ' The loaded customizations' _Startup classes by engine name and moniker, shared by all
        ' Runtime objects.
        Private Shared ReadOnly Cache As New Dictionary(Of String, Type)
        Private ReadOnly m_Key As String
        Private m_Startup As Object

        Public Sub New(ByVal engineName As String, ByVal moniker As String)
            m_Key = engineName & " " & moniker
        End Sub

        Public Sub Startup(ByVal site As IVsaSite, ByVal assemblyPath As String)
            Dim startupClass As Type = Nothing
            SyncLock Cache
                If Not Cache.TryGetValue(m_Key, startupClass) Then
                    Dim code = System.Reflection.Assembly.Load(IO.File.ReadAllBytes(assemblyPath))
                    startupClass = Array.Find(code.GetTypes(), Function(t) t.Name = "_Startup")
                    Cache(m_Key) = startupClass
                End If
            End SyncLock
            m_Startup = Activator.CreateInstance(startupClass)
            m_Startup.SetSite(site)
            m_Startup.Startup()
        End Sub

        Public Sub Shutdown()
            m_Startup.Shutdown()
            m_Startup = Nothing
        End Sub

        ' The next Startup reads the DLL file anew.
        Public Sub RevokeCache()
            SyncLock Cache
                Cache.Remove(m_Key)
            End SyncLock
        End Sub
    End Class

End Namespace
