<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Registration as regasm does it, and Excel's start-up that loads what is registered.</summary>
Public Class RegistrationTests
    ''' <summary>
    ''' The subkey name is the add-in's ProgId, the name registration writes and the name LoadAddins
    ''' passes to CreateObject.
    ''' </summary>
    Private Const AddinKey As String = Program.AddinsKey & "\NEFinder.AddinModule"

    <Fact>
    Public Sub RegisterWritesTheKeyThatMakesExcelLoadTheAddin()
        AddinModule.AddinRegister(GetType(AddinModule))
        ' The key lives in the current user's real registry, so Finally removes it for the tests
        ' that expect it gone.
        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(AddinKey)
                Assert.Equal("NEFinder", key.GetValue("FriendlyName"))
                Assert.Equal(3, key.GetValue("LoadBehavior"))
                Assert.Equal(RegistryValueKind.DWord, key.GetValueKind("LoadBehavior"))
            End Using
        Finally
            AddinModule.AddinUnregister(GetType(AddinModule))
        End Try
    End Sub

    <Fact>
    Public Sub UnregisterRemovesTheKey()
        AddinModule.AddinRegister(GetType(AddinModule))
        AddinModule.AddinUnregister(GetType(AddinModule))
        Assert.Null(Registry.CurrentUser.OpenSubKey(AddinKey))
        ' With the key deleted, starting Excel must no longer create the add-in.
        Assert.Empty(Program.LoadAddins(New _Application()).OfType(Of AddinModule)())
    End Sub

    <Fact>
    Public Sub ExcelLoadsTheRegisteredAddinAndShowsItsRibbon()
        Dim app As New _Application()
        AddinModule.AddinRegister(GetType(AddinModule))
        Try
            ' Single fails if registration wrote the add-in's key more than once or not at all.
            Dim addin As AddinModule = Program.LoadAddins(app).OfType(Of AddinModule)().Single()
            Assert.Same(app, addin.HostApplication)
            ' RibbonText ends each line with Environment.NewLine, turned into vbLf so the expected
            ' text holds on either platform.
            Assert.Equal(String.Join(vbLf, "NEFinder",
                                     "  Configuração", "    Jogadores", "    Alternativas", "    Jogadores []", "    Alternativas []", "    Criar jogo",
                                     "  Solução", "    Tipo de equilíbrio de Nash  : Estratégias puras", "    Solucionar jogo",
                                     "  Sobre", "    Sobre o NEFinder versão acadêmica", ""), Program.RibbonText(addin).Replace(vbCrLf, vbLf))
        Finally
            AddinModule.AddinUnregister(GetType(AddinModule))
        End Try
    End Sub
End Class
