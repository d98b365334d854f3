' Stand-in for Add-in Express's add-in module base (AddinExpress.MSO.ADXAddinModule): the module
' that Office creates by its ProgId and connects, and the registry entries that make Office load it.

Namespace AddinExpress.MSO

    ''' <summary>The Office applications an add-in module can be loaded by.</summary>
    <Flags()> _
    Public Enum ADXOfficeHostApp
        ohaExcel = 1
    End Enum

    Public Class ADXAddinModule
        Inherits Component

        Private Shared _currentInstance As ADXAddinModule
        Private _hostApplication As Object

        Public Property AddinName As String
        Public Property SupportedApps As ADXOfficeHostApp

        Public Sub New()
            _currentInstance = Me
        End Sub

        ''' <summary>The module created last.</summary>
        Public Shared ReadOnly Property CurrentInstance() As ADXAddinModule
            Get
                Return _currentInstance
            End Get
        End Property

        ''' <summary>The host's Application object, handed in by OnConnection.</summary>
        Public ReadOnly Property HostApplication() As Object
            Get
                Return _hostApplication
            End Get
        End Property

        ''' <summary>What the host calls when it loads the add-in (IDTExtensibility2.OnConnection).</summary>
        Public Sub OnConnection(ByVal Application As Object)
            _hostApplication = Application
        End Sub

        Public Overridable Function GetContainer() As IContainer
            Return Nothing
        End Function

        Public Overridable Sub UninstallControls()
        End Sub

        ''' <summary>
        ''' Writes HKCU\Software\Microsoft\Office\&lt;application&gt;\Addins\&lt;ProgId&gt; for each
        ''' application in the module's SupportedApps: the key that makes the application load it.
        ''' </summary>
        Public Shared Sub ADXRegister(ByVal t As Type)
            Using addinModule As ADXAddinModule = CType(Activator.CreateInstance(t), ADXAddinModule)
                For Each path As String In AddinKeys(t, addinModule.SupportedApps)
                    Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(path)
                        key.SetValue("FriendlyName", addinModule.AddinName)
                        key.SetValue("LoadBehavior", 3, RegistryValueKind.DWord)
                    End Using
                Next
            End Using
        End Sub

        Public Shared Sub ADXUnregister(ByVal t As Type)
            Using addinModule As ADXAddinModule = CType(Activator.CreateInstance(t), ADXAddinModule)
                For Each path As String In AddinKeys(t, addinModule.SupportedApps)
                    Registry.CurrentUser.DeleteSubKeyTree(path, False)
                Next
            End Using
        End Sub

        Private Shared Iterator Function AddinKeys(ByVal t As Type, ByVal apps As ADXOfficeHostApp) As IEnumerable(Of String)
            For Each app As ADXOfficeHostApp In [Enum].GetValues(GetType(ADXOfficeHostApp))
                If apps.HasFlag(app) Then
                    ' ohaExcel stands for Excel
                    Yield "Software\Microsoft\Office\" & app.ToString().Substring(3) & "\Addins\" & Marshal.GenerateProgIdForType(t)
                End If
            Next
        End Function
    End Class

End Namespace
