' Connects the customization to a VSA script site. The host first passes in the site, the title
' and the window handle through the setters. Startup then creates the customization and binds its
' HostObject to the site's event source, so the handler receives check events. Shutdown releases a
' COM site, unbinds the object and drops it. After PushVBHostIntoLibrary registers the class as
' the VB runtime host, it also supplies the parent window and title for runtime dialogs.
Imports Microsoft.Vsa

Imports System

Imports System.Windows.Forms

Public Class _Startup
    Implements Microsoft.VisualBasic.CompilerServices.IVbHost, System.Windows.Forms.IWin32Window
    Public m_pSite As IVsaSite
    Public m_strTitle As String

    Public m_Handle As IntPtr
    Public m_VBHost As Microsoft.VisualBasic.CompilerServices.HostServices

    Public m_OpportunityCustomization As OpportunityCustomization

    Public Sub SetSite(ByVal o As IVsaSite)

        m_pSite = o

    End Sub

    Public Sub SetTitle(ByVal str As String)

        m_strTitle = str

    End Sub

    Public Sub SetHandle(ByVal int As Integer)

        m_Handle = New IntPtr(int)

    End Sub

    Public Sub PushVBHostIntoLibrary()
        Microsoft.VisualBasic.CompilerServices.HostServices.VBHost = Me
    End Sub

    Public Function GetParentWindow() As System.Windows.Forms.IWin32Window Implements Microsoft.VisualBasic.CompilerServices.IVbHost.GetParentWindow

        ' A zero handle means none was set, so no parent window is reported.
        If Not m_Handle.Equals(IntPtr.Zero) Then
            Return Me
        End If

        Return Nothing

    End Function

    Public Function GetWindowTitle() As String Implements Microsoft.VisualBasic.CompilerServices.IVbHost.GetWindowTitle

        Return m_strTitle

    End Function

    Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle

        Get
            Return m_Handle
        End Get

    End Property

    Public Sub StartupHelper()
        '! Code in this function is called during Startup, and can be removed if not needed

        m_OpportunityCustomization = New OpportunityCustomization

    End Sub

    Public Sub ShutdownHelper()
        '! Code in this function is called during Shutdown, and can be removed if not needed

        If Not m_OpportunityCustomization Is Nothing Then m_OpportunityCustomization = Nothing

    End Sub

    Public Sub [Startup]()

        StartupHelper()

        Dim ev As Object

        ' The names match the class and its WithEvents field. Assigning the result to HostObject
        ' hooks the Handles clause to the host's events.
        ev = m_pSite.GetEventSourceInstance("OpportunityCustomization", "HostObject")
        If Not (ev Is Nothing) Then
            If Not m_OpportunityCustomization Is Nothing Then m_OpportunityCustomization.HostObject = CType(ev, Sales_Opportunity.Opportunity)
            ev = Nothing
        End If

    End Sub

    Public Sub [Shutdown]()
        If Not (m_pSite Is Nothing) Then
            If System.Runtime.InteropServices.Marshal.IsComObject(m_pSite) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_pSite)
            End If
        End If

        ' Setting HostObject to Nothing detaches the event handler before ShutdownHelper drops the
        ' instance.
        If Not m_OpportunityCustomization Is Nothing Then m_OpportunityCustomization.HostObject = Nothing

        ShutdownHelper()

        Return

    End Sub

End Class
