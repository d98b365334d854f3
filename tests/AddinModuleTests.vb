''' <summary>
''' Each test drives a new Excel with a connected AddinModule through the host's own input:
''' typing into the ribbon, clicking its buttons and entering cells.
''' </summary>
Public Class AddinModuleTests
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test starts with its own
    ''' Excel of one sheet and its own add-in.
    ''' </summary>
    Private ReadOnly app As New _Application()
    Private ReadOnly addins As New List(Of ADXAddinModule) From {New AddinModule()}

    Public Sub New()
        ' Connects the add-in as LoadAddins would, but without touching the registry.
        addins(0).OnConnection(app)
    End Sub

    ''' <summary>
    ''' Unlike Main, this catches nothing, so an exception from any line fails the test.
    ''' </summary>
    Private Sub Enter(ParamArray lines As String())
        For Each line As String In lines
            Program.Perform(app, addins, line)
        Next
    End Sub

    ''' <summary>
    ''' Looks the sheet up by name on each read, so it throws a COMException while no game sheet
    ''' exists.
    ''' </summary>
    Private ReadOnly Property Jogo As Worksheet
        Get
            Return app.ActiveWorkbook.Worksheets("Jogo")
        End Get
    End Property

    ''' <summary>Enters the payoffs (player 1, ..., player N) of a game, one profile a row, and solves it.</summary>
    Private Sub CreateAndSolve(ByVal players As Integer, ByVal alternatives As Integer, ParamArray payoffs As Integer())
        Enter("Jogadores=" & players, "Alternativas=" & alternatives, "Criar jogo")
        For i As Integer = 0 To payoffs.Length - 1
            ' Payoff i goes to row 5 + i \ N and column N + 2 + i Mod N; with N = 2, i = 0 and 1
            ' land in R5C4 and R5C5, and i = 2 starts row 6.
            Enter("R" & (5 + i \ players) & "C" & (players + 2 + i Mod players) & "=" & payoffs(i))
        Next
        Enter("Solucionar jogo")
    End Sub

    ''' <summary>Each equilibrium's alternatives, as "a,b,...", from column 2N+4 of row 5 on.</summary>
    Private Function Equilibria(ByVal players As Integer) As List(Of String)
        Dim found As New List(Of String)
        Dim row As Integer = 5
        ' Column 2N+3 holds each equilibrium's label (column 7 when N = 2), so the loop stops at
        ' the first row without one.
        While Jogo.Cells(row, 2 * players + 3).Value IsNot Nothing
            found.Add(String.Join(",", Enumerable.Range(2 * players + 4, players).Select(Function(column) Jogo.Cells(row, column).Value)))
            row += 1
        End While
        Return found
    End Function

    ''' <summary>Runs the click, closing any message box it opens; says whether one opened.</summary>
    Private Function ShowsMessageBox(ByVal click As Action) As Boolean
        ' The WinForms timer ticks only while a message loop runs, such as the modal loop of a
        ' form the click opens, and the tick closes that form so the click can return.
        Dim shown As Boolean = False
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' The list is copied first because closing a form removes
                                       ' it from OpenForms during the loop.
                                       For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           shown = True
                                           form.Close()
                                       Next
                                   End Sub
            timer.Start()
            click()
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub CriarJogoListsEveryProfileOnAProtectedSheet()
        Enter("Jogadores=2", "Alternativas=2", "Criar jogo", "Alternativas=3", "Criar jogo")

        Assert.Equal(1, Enumerable.Range(1, app.ActiveWorkbook.Worksheets.Count).Count(Function(i) app.ActiveWorkbook.Worksheets(i).Name = "Jogo"))
        Assert.Same(Jogo, app.ActiveWorkbook.ActiveSheet)
        ' Player 1's alternative changes fastest: profile 4 is row 9, with 4 Mod 3 + 1 = 2 in
        ' column 2 and 4 \ 3 + 1 = 2 in column 3.
        For profile As Integer = 0 To 8
            Assert.Equal(CDbl(profile Mod 3 + 1), Jogo.Cells(5 + profile, 2).Value)
            Assert.Equal(CDbl(profile \ 3 + 1), Jogo.Cells(5 + profile, 3).Value)
        Next
        Assert.Null(Jogo.Cells(14, 2).Value)
        Assert.StartsWith("NEFinder, versão acadêmica 1.0.1 (criado em ", CStr(Jogo.Range("B2").Value))
        ' A1 and A2 keep the player and alternative counts, written in white so they don't show.
        Assert.Equal(2, Jogo.Range("A1").Value)
        Assert.Equal(3, Jogo.Range("A2").Value)
        Assert.Equal(RGB(255, 255, 255), Jogo.Range("A1").Font.Color)
        Assert.Equal("Jogador 1", Jogo.Cells(4, 4).Value)
        Assert.Equal("Jogador 2", Jogo.Cells(4, 5).Value)

        ' Player names in row 4 and payoffs are open to input; the profile columns, the rows after
        ' the last profile and the columns right of the payoffs stay locked.
        Enter("R4C4=Ana", "R13C5=7")
        Assert.Equal(7.0, Jogo.Cells(13, 5).Value)
        Assert.Throws(Of COMException)(Sub() Jogo.Cells(5, 2).Value = 3)
        Assert.Throws(Of COMException)(Sub() Jogo.Cells(14, 4).Value = 3)
        Assert.Throws(Of COMException)(Sub() Jogo.Cells(5, 6).Value = 3)
    End Sub

    <Fact>
    Public Sub CriarJogoRefusesMoreProfilesThanExcelHasRows()
        ' 21 players with 2 alternatives give 2^21 = 2,097,152 profiles, more than a sheet's
        ' 1,048,576 rows.
        Enter("Jogadores=2", "Alternativas=2", "Criar jogo", "Jogadores=21")
        Assert.True(ShowsMessageBox(Sub() Enter("Criar jogo")))
        ' The earlier 2-by-2 game is still there: row 8 is profile 3, and 3 \ 2 + 1 = 2 for player
        ' 2.
        Assert.Equal(2.0, Jogo.Cells(8, 3).Value)
        Assert.True(app.ScreenUpdating)

        ' 20^20 profiles is more than even a Long can hold, so this checks the refusal for a count
        ' far past every integer range.
        Enter("Jogadores=20", "Alternativas=20")
        Assert.True(ShowsMessageBox(Sub() Enter("Criar jogo")))
    End Sub

    <Fact>
    Public Sub SolucionarJogoListsTheEquilibriumWithItsMeasures()
        ' Rows 5 to 8 hold (1,1), (2,1), (1,2), (2,2) with payoffs (4,4), (6,1), (1,6), (2,2); at
        ' (2,2) either player switching alone drops from 2 to 1, and every other profile lets
        ' someone gain.
        CreateAndSolve(2, 2, 4, 4, 6, 1, 1, 6, 2, 2)

        Assert.Equal({"2,2"}, Equilibria(2))
        Assert.Equal("Equilíbrio 1", Jogo.Cells(5, 7).Value)
        Assert.Equal("Pagamentos", Jogo.Cells(5, 11).Value)
        Assert.Equal(2.0, Jogo.Cells(5, 12).Value)
        Assert.Equal(2.0, Jogo.Cells(5, 13).Value)
        Assert.Equal(2.0, Jogo.Cells(5, 15).Value)
        ' The norm of payoffs (2,2) is the square root of 2² + 2² = 8.
        Assert.Equal(Math.Sqrt(8), CDbl(Jogo.Cells(5, 17).Value), 10)
        Assert.Equal(1.0, CDbl(Jogo.Cells(5, 18).Value), 10)
        Assert.Equal(1 + Math.Sqrt(8), CDbl(Jogo.Cells(5, 20).Value), 10)
        Assert.Equal({"Jogador 1", "Jogador 2", "Jogador 1", "Jogador 2", "Média", "Norma", "Entropia", "Norma+Entropia"},
                     {8, 9, 12, 13, 15, 17, 18, 20}.Select(Function(column) Jogo.Cells(4, column).Value))
        Assert.Contains(" (calculado em ", CStr(Jogo.Cells(2, 2).Value))
        Assert.Contains(" com tempo de execução de 0 minutos e ", CStr(Jogo.Cells(2, 2).Value))
        Assert.Equal(6.0, Jogo.Cells(6, 4).Value)

        Enter("R6C4=5")
        Assert.Equal(5.0, Jogo.Cells(6, 4).Value)
        Assert.Throws(Of COMException)(Sub() Jogo.Cells(6, 2).Value = 3)
    End Sub

    <Fact>
    Public Sub SolucionarJogoSaysWhenThereIsNoPureEquilibrium()
        ' Every profile lets one player gain by switching, for example (1,1) pays player 2 only 1
        ' against 2 at (1,2).
        CreateAndSolve(2, 2, 2, 1, 1, 2, 1, 2, 2, 1)
        Assert.Equal("Não foram encontrados equilíbrios/soluções.", Jogo.Cells(4, 7).Value)
        Assert.Empty(Equilibria(2))
    End Sub

    <Fact>
    Public Sub SolucionarJogoSortsOutTheLastPlayersTies()
        ' In column 2 player 1 gets 8 from every alternative, and player 2 ties 7 and 7 at (3,1)
        ' and (3,2), so tied best replies still give (1,2) and (3,2).
        CreateAndSolve(2, 3, 8, 1, 7, 4, 2, 7, 8, 6, 8, 3, 8, 7, 2, 2, 7, 6, 2, 3)
        Assert.Equal({"1,2", "2,3", "3,2"}, Equilibria(2).OrderBy(Function(profile) profile))

        CreateAndSolve(2, 4, 1, 1, 2, 1, 1, 1, 1, 1, 1, 1, 2, 1, 1, 2, 1, 2, 2, 2, 1, 1, 1, 3, 1, 3, 2, 2, 1, 1, 1, 4, 1, 4)
        Assert.Equal({"1,3", "1,4", "2,1", "2,2"}, Equilibria(2).OrderBy(Function(profile) profile))
    End Sub

    <Fact>
    Public Sub SolucionarJogoSearchesEveryProfileOfALargerGame()
        ' With three players the profile index counts in base 2, player 1 fastest: (2,1,2) is
        ' index 5, row 10, payoffs (5,3,3), and single deviations give each player only 1, 1 and
        ' 2.
        CreateAndSolve(3, 2, 2, 3, 1, 4, 4, 2, 1, 1, 1, 4, 5, 3, 1, 2, 5, 5, 3, 3, 2, 1, 3, 2, 1, 3)
        Assert.Equal({"2,1,2", "2,2,1"}, Equilibria(3).OrderBy(Function(profile) profile))
    End Sub

    <Fact>
    Public Sub SolucionarJogoWithoutAGameShowsItsMessage()
        Assert.True(ShowsMessageBox(Sub() Enter("Solucionar jogo")))
        Assert.Equal(1, app.ActiveWorkbook.Worksheets.Count)
        Assert.True(app.ScreenUpdating)
    End Sub

    <Fact>
    Public Sub SobreOpensTheAboutPage()
        Dim output As New StringWriter()
        Dim console As TextWriter = System.Console.Out
        ' Console output is captured because the stubbed FollowHyperlink writes the address there;
        ' Finally puts the writer back even when the click throws.
        System.Console.SetOut(output)
        Try
            Enter("Sobre o NEFinder versão acadêmica")
        Finally
            System.Console.SetOut(console)
        End Try
        Assert.Contains("http://software.example/recursos/softwares/nefinder/", output.ToString())
    End Sub
End Class
