' An Excel add-in built on Add-in Express that adds a ribbon tab for building and solving
' strategic games on a worksheet named "Jogo". "Criar jogo" reads the player and alternative
' counts from two ribbon edit boxes and lists every strategy profile from row 5, column B. It
' leaves an editable payoff block beside the profiles and hides the counts in cells A1 and A2.
' "Solucionar jogo" reads the counts, profiles, payoffs and headers back from that layout and
' rebuilds the sheet. It then searches for pure-strategy Nash equilibria and writes each one with
' its payoffs and summary measures. Both handlers switch off alerts and screen updating first and
' switch them back on at the end.
Imports System.Runtime.InteropServices
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel

<ProgId("NEFinder.AddinModule"), Guid("301C0D0F-40E8-460A-AAB8-D9D3C6322E99")> _
Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule
    ''' <summary>
    ''' Set at the start of each click handler and written into the header text in cell B2.
    ''' </summary>
    Public Versao As String

    ''' <summary>
    ''' Owns the ribbon components created in InitializeComponent and is disposed with the module.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Creates the container on first request, so Add-in Express and InitializeComponent share one
    ''' instance.
    ''' </summary>
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If components Is Nothing Then
            components = New System.ComponentModel.Container
        End If
        GetContainer = components
    End Function

    ''' <summary>
    ''' Called by COM registration and unregistration of the assembly, so Office can find and load
    ''' the add-in through Add-in Express.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        ADXRegister(t)
    End Sub
    <ComUnregisterFunction()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        ADXUnregister(t)
    End Sub

    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()
    End Sub
    ''' <summary>
    ''' Casts the base class's running instance to this type so callers reach the members declared
    ''' here.
    ''' </summary>
    Public Shared Shadows ReadOnly Property CurrentInstance() As AddinModule
        Get
            CurrentInstance = CType(AddinExpress.MSO.ADXAddinModule.CurrentInstance, AddinModule)
        End Get
    End Property
    ''' <summary>
    ''' Every handler below makes its Excel calls through this cast of the host application.
    ''' </summary>
    Public ReadOnly Property ExcelApp() As Excel._Application
        Get
            Return CType(HostApplication, Excel._Application)
        End Get
    End Property

    ''' <summary>
    ''' Builds the "Jogo" sheet: a grid of all Qalt1 ^ Qjog strategy profiles with one column per
    ''' player, followed by unlocked payoff columns for the user to fill in.
    ''' </summary>
    Private Sub CriarJogo_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles CriarJogo.OnClick
        Versao = "1.0.1"                                                        ' Nova versão
        ' Also suppresses Excel's confirmation prompt when an existing "Jogo" sheet is deleted
        ' below.
        ExcelApp.DisplayAlerts = False                                          ' Turns off anoying alert messages
        ExcelApp.StatusBar = "Por favor, aguarde..."                            ' Displays info on status bar
        ExcelApp.ScreenUpdating = False                                         ' Screen Updating is Off 

        Dim a, b, c As Integer                                                  ' a,b,c, variaveis auxiliares 
        Dim Qalt As Long                                                        ' Qalt numero de linhas
        Dim Qjog, Qalt1 As Integer                                              ' Qjog numero de jogadores, Qalt1 numero de alternativas
        Dim Sheets As Excel.Sheets = ExcelApp.ActiveWorkbook.Worksheets         ' Define classe de planilha
        Dim JogoEstrategico As Excel.Worksheet                                  ' Define classe de planilha Jogo
        Dim Matriz As Object(,)                                                 ' Matriz auxiliar para gerar lista de jogos

        ' Text that isn't a whole number makes these conversions throw. The edit boxes accept at
        ' most two characters.
        Qjog = CType(Jogadores.Text, Integer)                                   ' conversão de Jogadores da Combobox para Int
        Qalt1 = CType(Alternativas.Text, Integer)                               ' Alternativas para Int

        ' Qalt1 ^ Qjog is a Double rounded to Long, so 3 alternatives and 4 players give 81
        ' rows. Min caps it one above the row limit, so a Double beyond the Long range
        ' reaches the row check below instead of throwing OverflowException.
        Qalt = CType(Min(Qalt1 ^ Qjog, 1048577), Long)                          ' Qalt <- numero de alternativas^numero de jogadores


        ' 1048576 is the number of rows in an Excel worksheet.
        If (Qalt > 1048576) Then                                                ' Se Qalt > que numero max de linhas do excel, entao vai dar a msgbox 
            MsgBox("Devido ao número máximo de linhas do Excel, o NEFinder não pode criar o jogo. Diminua o número de jogadores ou alternativas.")
        Else
            ' Exit For is needed because deleting a sheet shifts the indexes, while the loop bound
            ' Sheets.Count was fixed when the loop started.
            For a = 1 To Sheets.Count
                If Sheets(a).Name = "Jogo" Then
                    Sheets(a).Delete()
                    Exit For
                End If
            Next

            JogoEstrategico = ExcelApp.ActiveWorkbook.Worksheets.Add()          ' Adiciona a plamilha de jogo, JogoEstrategico
            JogoEstrategico.Name = "Jogo"                                       ' Nomeia a planilha como Jogo

            ' One row per profile and one column per player.
            ReDim Matriz(Qalt - 1, Qjog - 1)                                    ' Deixa a matriz com os tamanhos desejados
            Dim aux As Integer = 0                                              ' Coloca aux <- 0
            Dim contador As Long = 0                                            ' Contador ta zerado
            ' Column b repeats each alternative Qalt1 ^ b times before moving to the next, and
            ' wraps back to 1 after Qalt1. With 2 alternatives and 2 players, column 0 becomes
            ' 1,2,1,2 and column 1 becomes 1,1,2,2. So the first player's choice varies fastest.
            For b = 0 To Qjog - 1                                               ' For de b = 0 ate Numero de jogadores - 1
                c = 1                                                           ' Coloca c = 1
                For a = 0 To Qalt - 1                                           ' Gera coluna por coluna
                    If c <= Qalt1 Then                                          ' C menor que numero de alternativas 
                        Matriz(a, b) = c                                        ' coloca c na matriz
                        If contador = 0 Then                                    ' for para aumentar o numero de replicações de c
                            c = c + 1                                           ' c < -c + 1
                            ' After each new value, contador counts how many more rows keep it.
                            ' For column 0, Qalt1 ^ 0 - 1 = 0 means every row advances c.
                            contador = CType(Qalt1 ^ aux - 1, Long)             ' Loop de replicação, contador < - (Qalt1^aux)-1
                        Else                                                    ' Loop de replicações
                            contador = contador - 1                             ' contador < - contador -1
                        End If
                    Else
                        ' Wrapping restarts at alternative 1 without resetting contador, so the
                        ' current run length carries on across the wrap.
                        c = 1                                                   ' c <- 1
                        Matriz(a, b) = c                                        ' matriz(): C
                        If contador = 0 Then                                    ' Loop de replicações
                            c = c + 1                                           ' C < - C+1
                        Else
                            contador = contador - 1                             ' contador < - contador - 1
                        End If
                    End If
                Next
                aux = aux + 1                                                   ' aux < - aux + 1
                ' Sets the run length for the next column. For example, aux = 2 with 3
                ' alternatives gives 8, so each value fills 9 rows.
                contador = CType(Qalt1 ^ aux - 1, Long)                         ' cont < - Qalt1 ^ Aux -1
            Next

            aux = 0                                                             ' aux <- 0
            contador = 0                                                        ' cont <- 0 
            ' Repeats the same counter walk, but both branches write Matriz(a, b). The sheet
            ' therefore receives the grid exactly as built, at row 5 + a, column 2 + b.
            For b = 0 To Qjog - 1                                               ' for gera coluna por coluna 
                c = 1                                                           ' c <- 1
                For a = 0 To Qalt - 1                                           ' Gera replicações das alternativas
                    If c <= Qalt1 Then                                          ' C menor que numero de alternativas 
                        JogoEstrategico.Cells(5 + a, 2 + b).Value = Matriz(a, b)   ' Imprime na planilha
                        If contador = 0 Then                                    ' for para aumentar o numero de replicações de c
                            c = c + 1                                           ' c < -c + 1
                            contador = CType(Qalt1 ^ aux - 1, Long)             ' loop de replicação, contador < - (Qalt1^aux)-1
                        Else                                                    ' Loop de replicações
                            contador = contador - 1                             ' contador < - contador -1
                        End If
                    Else
                        c = 1                                                   ' c <- 1
                        JogoEstrategico.Cells(5 + a, 2 + b).Value = Matriz(a, b)   ' joga alternativa na planilha
                        If contador = 0 Then                                    ' Loop de replicações
                            c = c + 1                                           ' C < - C+1
                        Else
                            contador = contador - 1                             ' contador < - contador - 1
                        End If
                    End If
                Next
                aux = aux + 1                                                   ' aux < - aux + 1
                contador = CType(Qalt1 ^ aux - 1, Long)                         ' cont < - Qalt1 ^ Aux -1
            Next

            ' Unlocks header row 4 through the last profile row, in the Qjog payoff columns right
            ' after the profile columns. With 2 players, the profiles sit in columns B and C, and
            ' columns D to E stay editable after protection.
            JogoEstrategico.Range(JogoEstrategico.Cells(4, Qjog + 2), JogoEstrategico.Cells(4 + Qalt, (Qjog * 2) + 1)).Locked = False ' Desbloqueia as jogas

            JogoEstrategico.Range("B2").Value = "NEFinder, versão acadêmica " & Versao & " (criado em " & Now & ")"  ' Cabeçalho
            ' The solver reads these two cells to recover the game's size, so they must stay in A1
            ' and A2.
            JogoEstrategico.Range("A1").Value = Qjog                         ' Coloca numero de players em A1
            JogoEstrategico.Range("A2").Value = Qalt1                        ' Coloca numero de alternativas em A2
            ' White text keeps the stored counts out of sight on the default white background.
            JogoEstrategico.Range("A1").Font.Color = RGB(255, 255, 255)      ' Colore das células A1 e A2 de branco
            JogoEstrategico.Range("A2").Font.Color = RGB(255, 255, 255)

            For b = 1 To Qjog                                                ' for de b < -1 ate Qjog
                ' Labels each payoff column. The solver copies these headers as player names.
                JogoEstrategico.Cells(4, b + Qjog + 1).Value = "Jogador " & b   ' coloca Jogador no cabecalho
            Next

            ' Protection locks every cell except the payoff block unlocked above. The solver
            ' applies the same password when it reprotects the rebuilt sheet.
            JogoEstrategico.Protect("8sdsjkfs89dsjh__9sd8**jsdf")            ' protege a planilha

            ExcelApp.ActiveWorkbook.Worksheets("Jogo").Select()              ' seleciona a planilha jogo

        End If
        ' Restores the application settings changed at the start, on both the error-message path
        ' and the build path.
        ExcelApp.DisplayAlerts = True                                        ' turns on display alerts
        ExcelApp.StatusBar = False                                           ' turns off status bar info
        ExcelApp.ScreenUpdating = True                                       ' Turns on Screen Updating
    End Sub

    ''' <summary>
    ''' Reads the game from "Jogo", recreates the sheet, searches for pure-strategy Nash equilibria
    ''' and writes them with payoff statistics and the elapsed time.
    ''' </summary>
    Private Sub SolucionarJogo_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles SolucionarJogo.OnClick
        Versao = "1.0.1"                                                                                    ' nova versão
        ExcelApp.DisplayAlerts = False                                                                      ' Turns off anoying alert messages
        ExcelApp.StatusBar = "Por favor, aguarde..."                                                        ' Displays info on status bar
        ExcelApp.ScreenUpdating = False                                                                     ' Screen Updating is Off  

        ' Integer locals start at 0. Because of this, b stays 0 when no "Jogo" sheet exists, and
        ' Rodada starts as the first output row offset.
        Dim a, b, c, d, e, f, g, h, i, j, k, l, m, n, Qalt1, Qjog, BateJog, Rodada As Integer               ' a,b,c,d,e,f, variaveis auxiliares
        Dim Qalt As Long                                                                                    ' Qalt é o número de perfis de jogadas
        Dim Matriz(,), MatrizInfoPayoff(,), Cabecalho(), PayoffColunaJogador() As Object                   ' Matriz tem os pagamentos, MatrizInfoPayoff as estratégias e Cabeçalho os nomes dos jogadores
        Dim perfiljog(), PayoffsEmpatados(), MelhorAlternativa() As Object                                  ' perfiljog é o perfil de estratégias em teste
        Dim AlternativasEmpatadas() As String
        Dim SomaPagamentos, SomaQuadrados, Entropia As Double
        Dim startTime As Object
        Dim UltimoPayoff As Boolean
        Dim JogoEstrategico As Excel.Worksheet                                                              ' Define classe de planilha Jogo


        ' Descobre qual planilha e a do Jogo
        For a = 1 To ExcelApp.ActiveWorkbook.Worksheets.Count
            If ExcelApp.ActiveWorkbook.Worksheets(a).Name = "Jogo" Then                                     ' descobre qual planilha e a especificada
                b = a
            End If
        Next
        ' OrElse evaluates the Select only after a sheet named "Jogo" was found.
        If b = 0 OrElse Not (ExcelApp.ActiveWorkbook.Worksheets("Jogo").Select) Then                    ' se não tem uma planilha Jogo
            MsgBox("Planilha de jogo não encontrada.")
        Else
            JogoEstrategico = ExcelApp.ActiveWorkbook.Worksheets("Jogo")
            'find parameters
            Qjog = CType(JogoEstrategico.Range("A1").Value, Int32)                                          ' Passando numero de jogadores para int32
            Qalt1 = CType(JogoEstrategico.Range("A2").Value, Int32)                                         ' Passando numero de alternativas para int32
            Qalt = CType(Qalt1 ^ Qjog, Long)                                                                ' Qalt <- numero de alternativas^numero de jogadores
            ' Copy of matrix to vba array
            ReDim Matriz(Qalt - 1, Qjog - 1)                                                                ' Determinando matriz
            ReDim MatrizInfoPayoff(Qalt - 1, Qjog - 1)
            ReDim Cabecalho(Qjog - 1)
            ' Profile alternatives come from the columns starting at B, one per player.
            For a = 0 To Qalt - 1                                                                           ' Passando matriz de estratégias para o VBA
                For b = 0 To Qjog - 1
                    MatrizInfoPayoff(a, b) = CDbl(JogoEstrategico.Cells(5 + a, 2 + b).Value)
                Next
            Next

            For a = 0 To Qalt - 1                                                                           ' Passando matriz de payoff para o VBA
                For b = 0 To Qjog - 1
                    ' Payoffs are read from the block that starts at column Qjog + 2. CDbl turns a
                    ' blank cell into 0, and text that isn't a number throws.
                    Matriz(a, b) = CDbl(JogoEstrategico.Cells(5 + a, Qjog + 2 + b).Value)
                Next
            Next

            For a = 0 To Qjog - 1                                                                           ' Passando cabeçalho para o VBA 
                ' Player names come from row 4 above the payoff columns.
                Cabecalho(a) = JogoEstrategico.Cells(4, Qjog + 2 + a).Value
            Next

            ' Lets the single-pass block below run. Inside it, k is reused as the player loop
            ' counter.
            k = 1
            startTime = Now                                                                                 ' Start da hora para medir o tempo de processamento
            ' Rebuilding from the copied arrays clears any equilibrium output left by an earlier
            ' solve. The new sheet has no protection until the end of this handler.
            JogoEstrategico.Delete()                                                                        ' Deleta a antiga planilha 

            JogoEstrategico = ExcelApp.ActiveWorkbook.Worksheets.Add()                                     ' Cria nova planilha
            JogoEstrategico.Name = "Jogo"                                                                   ' Nomeia como Jogo
            'coloca matriz nova
            For a = 0 To Qalt - 1                                                                           ' Replica a matriz para a nova tabela Jogo
                For b = 0 To Qjog - 1
                    JogoEstrategico.Cells(5 + a, 2 + b).Value = MatrizInfoPayoff(a, b)
                Next
            Next

            For a = 0 To Qalt - 1
                For b = 0 To Qjog - 1
                    JogoEstrategico.Cells(5 + a, Qjog + 2 + b).Value = Matriz(a, b)
                Next
            Next

            For a = 0 To Qjog - 1
                JogoEstrategico.Cells(4, Qjog + 2 + a).Value = Cabecalho(a)
            Next
            ' Cores na matriz
            JogoEstrategico.Range("A1").Value = Qjog
            ' Writes the counts back and hides them again, so the rebuilt sheet can be solved a
            ' second time.
            JogoEstrategico.Range("A2").Value = Qalt1
            JogoEstrategico.Range("A1").Font.Color = RGB(255, 255, 255)
            JogoEstrategico.Range("A2").Font.Color = RGB(255, 255, 255)

            If k = 1 Then '''' If que roda uma única vez '''

                ' MelhorAlternativa holds each player's best-response alternative, perfiljog holds
                ' the fixed alternatives of the other players, and PayoffsEmpatados holds the
                ' payoffs of the last player's tied alternatives.
                ReDim MelhorAlternativa(Qjog)
                ReDim perfiljog(Qjog)
                ReDim PayoffsEmpatados(Qalt1)
                ' The last player ties on at most Qalt1 - 1 alternatives, so Qalt1 + 1 slots
                ' always leave an empty one after the last tie.
                ' A String element starts as Nothing, and VB's = treats Nothing as equal to
                ' "", so an unset slot already counts as empty in the "" checks below.
                ReDim AlternativasEmpatadas(Qalt1)

                ' Numbers the equilibria from 1. Rodada is the matching 0-based row offset, and
                ' the two always advance together.
                BateJog = 1

                ' Achando Nash
                n = 0
                ' For each player d, PayoffColunaJogador(d) holds the best payoff found for
                ' the current profile and MelhorAlternativa(d) the alternative that earns
                ' it.
                ReDim PayoffColunaJogador(Qjog - 1)
                ' j and c count matching conditions per row. g is -1 on the first player pass of a
                ' profile and 0 after it. h reads saved ties while n writes them.
                j = 0
                g = -1
                h = 0


                ' True while ties of the last player are being collected. False while a saved tie
                ' is being replayed as that player's choice.
                UltimoPayoff = True

                'Condição de Parada'
                For l = 0 To Qjog - 2
                    ' The search starts from the profile in which every player except the last
                    ' plays alternative 1.
                    perfiljog(l) = 1
                Next

                ' m selects which player's fixed alternative is being stepped, and f is that
                ' alternative. Both are reassigned inside the loops to restart or stop the search.
                For m = 0 To Qjog - 2

                    For f = 1 To Qalt1
                        g = -1
                        For k = 1 To Qjog

                            ' Players are visited from the last column down to the first.
                            d = Qjog - k


                            'Passo 1 checando se há AlternativasEmpatadas salvas, caso haja felicidades'
                            If (d = Qjog - 1) And Not (AlternativasEmpatadas(h) = "") Then
                                ' Replays the next saved tie as the last player's best. The player
                                ' index then drops by one, so the scan below moves straight to the
                                ' next player.
                                PayoffColunaJogador(d) = PayoffsEmpatados(h)
                                MelhorAlternativa(d) = AlternativasEmpatadas(h)
                                UltimoPayoff = False
                                h = h + 1
                                d = d - 1
                            End If

                            ' Passo 2             calcula o numero de refeitas do loop
                            For e = 0 To Qalt - 1


                                'Checar alternativas repetidas para o ultimo jogador'
                                If (Matriz(e, d) = PayoffColunaJogador(d)) Then
                                    ' On an equal payoff for an earlier player, the row is adopted
                                    ' only if its other columns match the fixed profile, the
                                    ' compared payoffs are at least the current bests, and the
                                    ' last column equals the last player's best alternative.
                                    If (d <> Qjog - 1) Then


                                        For i = 1 To Qjog - 1
                                            If (MatrizInfoPayoff(e, Qjog - i - 1) = perfiljog(Qjog - i - 1)) And (Matriz(e, i) >= PayoffColunaJogador(i)) And (MatrizInfoPayoff(e, Qjog - 1) = MelhorAlternativa(Qjog - 1)) Then
                                                j = j + 1
                                            End If
                                        Next
                                        If j = Qjog - 1 Then
                                            PayoffColunaJogador(d) = Matriz(e, d)
                                            MelhorAlternativa(d) = MatrizInfoPayoff(e, d)
                                        End If

                                        j = 0
                                    Else
                                        ' For the last player, each row with an equal payoff that
                                        ' matches the fixed profile is saved as a tie at slot n.
                                        ' The ties are replayed later, one per extra pass of f.
                                        If (UltimoPayoff) Then

                                            For i = 1 To Qjog - 1
                                                If (MatrizInfoPayoff(e, Qjog - i - 1) = perfiljog(Qjog - i - 1)) And (Matriz(e, i) >= PayoffColunaJogador(i)) Then
                                                    j = j + 1
                                                End If
                                            Next

                                            If j = Qjog - 1 Then
                                                If (UltimoPayoff) Then

                                                    ' Stored as a string so an empty slot can mark the
                                                    ' end of the list.
                                                    AlternativasEmpatadas(n) = CStr(MatrizInfoPayoff(e, Qjog - 1))
                                                    PayoffsEmpatados(n) = Matriz(e, d)

                                                    n = n + 1
                                                End If
                                            End If

                                            j = 0
                                        End If

                                    End If
                                End If


                                'Achando Nash
                                If (Matriz(e, d) > PayoffColunaJogador(d)) Then
                                    ' Counts the row's columns, other than d, that match
                                    ' perfiljog. On the first pass (g = -1) the count starts at
                                    ' the last column, and on later passes at column Qjog - 2. A
                                    ' mismatch sets c to 0 and pushes i to the end.
                                    For i = (2 + g) To Qjog
                                        If (i <= Qjog) Then
                                            If (Qjog - i <> d) Then
                                                If (MatrizInfoPayoff(e, Qjog - i) = perfiljog(Qjog - i)) Then
                                                    c = c + 1
                                                Else
                                                    If (Qjog - i <> Qjog) Then
                                                        i = Qjog
                                                        c = 0
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next

                                    ' Passo 3
                                    If (g = 0) Then
                                        ' On later passes, the last column is matched against the
                                        ' last player's best instead. With 3 players and d = 1,
                                        ' column 0 matching perfiljog plus column 2 matching gives
                                        ' c = 2 = Qjog - 1.
                                        If (MatrizInfoPayoff(e, Qjog - 1) = MelhorAlternativa(Qjog - 1)) Then
                                            c = c + 1
                                        End If
                                    End If

                                    ' A strictly higher payoff whose row matches all other
                                    ' players' choices becomes player d's new best response.
                                    If (c = Qjog - 1) Then
                                        PayoffColunaJogador(d) = Matriz(e, d)
                                        MelhorAlternativa(d) = MatrizInfoPayoff(e, Qjog - k)
                                    End If


                                    If (d = Qjog - 1) Then
                                        'Checar alternativas repetidas qdo não for o ultimo payoff'
                                        If AlternativasEmpatadas(0) <> "" Then

                                            ' Checks the same profile and payoff conditions used
                                            ' when ties were saved.
                                            For i = 1 To Qjog - 1
                                                If (MatrizInfoPayoff(e, Qjog - i - 1) = perfiljog(Qjog - i - 1)) And (Matriz(e, i) >= PayoffColunaJogador(i)) Then
                                                    j = j + 1
                                                End If
                                            Next
                                            ' Resets qualquer alternativa que jah percorreu todo o jogo'
                                            If (j = Qjog - 1) Then
                                                ' A new strict best for the last player makes any
                                                ' saved ties stale, so the list is cleared and n goes
                                                ' back to slot 0.
                                                h = 0
                                                n = 0
                                                For l = 0 To Qalt1
                                                    AlternativasEmpatadas(l) = ""
                                                    PayoffsEmpatados(l) = ""
                                                Next
                                            End If

                                            j = 0
                                        End If
                                    End If

                                End If

                                ' The match count is per row, so it is cleared before the next
                                ' row.
                                c = 0
                            Next

                            ' Parte final do loop interno '
                            g = 0
                            c = 0
                            ' If a player's best response differs from its fixed alternative, the
                            ' profile cannot be an equilibrium. Setting k to Qjog ends the player
                            ' loop early.
                            If (k > 1) Then
                                If (d <> Qjog) Then
                                    If (MelhorAlternativa(d) <> perfiljog(d)) Then
                                        k = Qjog
                                    End If
                                End If
                            End If
                        Next
                        '''' Auxiliar que serve para imprimir as linhas de equilibrio na planilha. O "IF" abaixo verifica '''
                        '''' se todas as estrategias puras são equilibrios de Nash, caso sejam elas são impressas'''

                        If (d = 0) Then
                            For i = 0 To Qjog - 2
                                If (MelhorAlternativa(i) <> perfiljog(i)) Then
                                    ' Pushes i past the loop bound, so the print check below fails
                                    ' and the loop ends.
                                    i = Qjog + 1
                                End If
                                If (i = Qjog - 2) Then

                                    ' With 2 players, the label goes in column 7 (G), alternatives
                                    ' in H:I, the "Pagamentos" label in K, payoffs in L:M, and the
                                    ' mean, norm, entropy and sum in columns 15, 17, 18 and 20.
                                    JogoEstrategico.Cells(5 + BateJog - 1, Qjog * 2 + 3).Value = "Equilíbrio " & BateJog
                                    JogoEstrategico.Cells(5 + BateJog - 1, Qjog * 3 + 5).Value = "Pagamentos"

                                    For l = 0 To Qjog - 1
                                        JogoEstrategico.Cells(4, Qjog * 2 + 4 + l).Value = Cabecalho(l)
                                        JogoEstrategico.Cells(4, Qjog * 3 + 6 + l).Value = Cabecalho(l)
                                    Next

                                    JogoEstrategico.Cells(4, Qjog * 4 + 7).Value = "Média"
                                    JogoEstrategico.Cells(4, Qjog * 4 + 9).Value = "Norma"
                                    JogoEstrategico.Cells(4, Qjog * 4 + 10).Value = "Entropia"
                                    JogoEstrategico.Cells(4, Qjog * 4 + 12).Value = "Norma+Entropia"

                                    ' The square root of SomaQuadrados below is the Euclidean
                                    ' norm. Payoffs 3 and 1 give mean 2, norm √10 ≈ 3.162,
                                    ' entropy ≈ 0.811 and Norma+Entropia ≈ 3.973.
                                    For l = 0 To Qjog - 1
                                        ' These sums accumulate with +=, so they are cleared after
                                        ' each printed equilibrium.
                                        SomaPagamentos += PayoffColunaJogador(l)
                                        SomaQuadrados += PayoffColunaJogador(l) ^ 2
                                    Next
                                    For l = 0 To Qjog - 1
                                        ' Each term is p·ln p with p the player's share of the
                                        ' total payoff. A zero payoff gives 0 · Log(0), which is
                                        ' NaN and carries into the entropy and sum columns.
                                        Entropia += (PayoffColunaJogador(l) / SomaPagamentos) * Log(PayoffColunaJogador(l) / SomaPagamentos)
                                    Next
                                    For l = 0 To Qjog - 1
                                        JogoEstrategico.Cells(5 + Rodada, Qjog * 2 + 3 + l + 1).Value = MelhorAlternativa(l)
                                        JogoEstrategico.Cells(5 + Rodada, Qjog * 3 + 5 + l + 1).Value = PayoffColunaJogador(l)
                                    Next
                                    JogoEstrategico.Cells(5 + Rodada, Qjog * 4 + 7).Value = SomaPagamentos / Qjog
                                    JogoEstrategico.Cells(5 + Rodada, Qjog * 4 + 9).Value = SomaQuadrados ^ 0.5
                                    ' Dividing by ln(Qjog) scales the entropy so that equal
                                    ' positive payoffs give 1.
                                    JogoEstrategico.Cells(5 + Rodada, Qjog * 4 + 10).Value = -1 * Entropia / Log(Qjog)
                                    JogoEstrategico.Cells(5 + Rodada, Qjog * 4 + 12).Value = -1 * Entropia / Log(Qjog) + SomaQuadrados ^ 0.5

                                    SomaPagamentos = 0
                                    Entropia = 0
                                    SomaQuadrados = 0
                                    Rodada = Rodada + 1
                                    BateJog = BateJog + 1
                                End If
                            Next
                        End If
                        ' The next profile collects ties from slot 0 again.
                        n = 0
                        ' When no saved tie remains at h, tie replay ends. The list is cleared and
                        ' player m's fixed alternative moves to f + 1.
                        If (AlternativasEmpatadas(h) = "") Then
                            UltimoPayoff = True
                            h = 0
                            For l = 0 To Qalt1
                                AlternativasEmpatadas(l) = ""
                                PayoffsEmpatados(l) = ""
                            Next
                            If (f <> Qalt1) Then
                                perfiljog(m) = 1 + f
                            End If
                        Else
                            ' Runs the same f again so the next saved tie of the last player is
                            ' tried against the same profile.
                            f = f - 1
                        End If

                        ' Once player m has tried every alternative, the profile steps like an
                        ' odometer. The search stops when every fixed player is at Qalt1.
                        If (f = Qalt1) Then
                            If (Qjog > 2) Then
                                For e = 2 To Qjog
                                    If (perfiljog(Qjog - e) <> Qalt1) Then
                                        ' Marks a fixed player below Qalt1. The loop then ends
                                        ' past Qjog + 1, so the check below fails.
                                        e = Qjog + 2
                                    End If
                                Next
                                ' e reaches Qjog + 1 only when every checked player was at Qalt1.
                                If (e = Qjog + 1) Then
                                    m = Qjog
                                Else
                                    ' Odometer carry from index 1 upward: the first index below
                                    ' Qalt1 is incremented and the search stops there, while each
                                    ' index at Qalt1 resets to 1.
                                    For i = 1 To Qjog - 1
                                        If (perfiljog(i) <> Qalt1) Then
                                            perfiljog(i) = perfiljog(i) + 1
                                            i = Qjog - 1
                                        Else
                                            perfiljog(i) = 1
                                        End If
                                    Next

                                    ' Resetting player m and setting m to -1 makes Next m return
                                    ' to 0, so the alternatives are swept again under the carried
                                    ' profile.
                                    perfiljog(m) = 1
                                    m = -1
                                End If

                            Else
                                ' With two players there is only one fixed player, so finishing
                                ' its alternatives ends the search.
                                m = Qjog
                            End If
                        End If
                        For l = 0 To Qjog - 1
                            ' Best payoffs start from 0 for each profile. Best alternatives are
                            ' not reset here.
                            PayoffColunaJogador(l) = 0
                        Next
                    Next
                Next
            End If

            If Rodada > 0 Then
                ' Elapsed seconds are split with integer division and Mod. For example, 125
                ' seconds prints as 2 minutes and 5 seconds.
                JogoEstrategico.Cells(2, 2).Value = "NEFinder, versão acadêmica " & Versao & " (calculado em " & Now & " com tempo de execução de " & DateDiff("s", startTime, Now) \ 60 & " minutos e " & DateDiff("s", startTime, Now) Mod 60 & " segundos)"
            Else
                JogoEstrategico.Cells(2, 2).Value = "NEFinder, versão acadêmica " & Versao & " (calculado em " & Now & " com tempo de execução de " & DateDiff("s", startTime, Now) \ 60 & " minutos e " & DateDiff("s", startTime, Now) Mod 60 & " segundos)"
                ' Written where the first equilibrium label would otherwise go.
                JogoEstrategico.Cells(4, Qjog * 2 + 3).Value = "Não foram encontrados equilíbrios/soluções."
            End If

            ' Unlocks the same payoff block as the creation handler, so payoffs can be edited and
            ' the game solved again.
            JogoEstrategico.Range(JogoEstrategico.Cells(4, Qjog + 2), JogoEstrategico.Cells(4 + Qalt, (Qjog * 2) + 1)).Locked = False ' Unlocks these cells
            ' Protection is applied only after all output has been written.
            JogoEstrategico.Protect("8sdsjkfs89dsjh__9sd8**jsdf")    ' protege a planilha 

        End If
        ' Restores the application settings changed at the start, whether or not a "Jogo" sheet
        ' was found.
        ExcelApp.DisplayAlerts = True                               ' Turns on display alerts
        ExcelApp.StatusBar = False                                  ' Turns off status bar info
        ExcelApp.ScreenUpdating = True                              ' Screen Updating is On 
    End Sub

    Private Sub SobreNEFinder_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles SobreNEFinder.OnClick
        ' Opens the add-in's about page through Excel. The NewWindow and AddHistory arguments are
        ' both True.
        ExcelApp.ActiveWorkbook.FollowHyperlink("http://software.example/recursos/softwares/nefinder/", , True, True)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' Visual styles are enabled before InitializeComponent creates the ribbon controls.
        System.Windows.Forms.Application.EnableVisualStyles()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
        Me.NEFinder = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.Configuracao = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.ParteI = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonLabel1 = New AddinExpress.MSO.ADXRibbonLabel(Me.components)
        Me.AdxRibbonLabel2 = New AddinExpress.MSO.ADXRibbonLabel(Me.components)
        Me.ParteII = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.Jogadores = New AddinExpress.MSO.ADXRibbonEditBox(Me.components)
        Me.Alternativas = New AddinExpress.MSO.ADXRibbonEditBox(Me.components)
        Me.ParteIII = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonLabel3 = New AddinExpress.MSO.ADXRibbonLabel(Me.components)
        Me.ParteIV = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.CriarJogo = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.Solucao = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.ParteV = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.TipoEquilibrio = New AddinExpress.MSO.ADXRibbonDropDown(Me.components)
        Me.Puro = New AddinExpress.MSO.ADXRibbonItem(Me.components)
        Me.ParteVI = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonLabel4 = New AddinExpress.MSO.ADXRibbonLabel(Me.components)
        Me.ParteVII = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.SolucionarJogo = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.Sobre = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.SobreNEFinder = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        '
        'NEFinder
        '
        Me.NEFinder.Caption = "NEFinder"
        Me.NEFinder.Controls.Add(Me.Configuracao)
        Me.NEFinder.Controls.Add(Me.Solucao)
        Me.NEFinder.Controls.Add(Me.Sobre)
        Me.NEFinder.Id = "adxRibbonTab_23451bb28f264964a7a1ec2b5dcec893"
        Me.NEFinder.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'Configuracao
        '
        Me.Configuracao.Caption = "Configuração"
        Me.Configuracao.Controls.Add(Me.ParteI)
        Me.Configuracao.Controls.Add(Me.ParteII)
        Me.Configuracao.Controls.Add(Me.ParteIII)
        Me.Configuracao.Controls.Add(Me.ParteIV)
        Me.Configuracao.Id = "adxRibbonGroup_53ef35eb9f8743c7b2d8a26fe990607b"
        Me.Configuracao.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Configuracao.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'ParteI
        '
        Me.ParteI.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteI.Controls.Add(Me.AdxRibbonLabel1)
        Me.ParteI.Controls.Add(Me.AdxRibbonLabel2)
        Me.ParteI.Id = "adxRibbonBox_51e885f624834269b9fa1eb463a33452"
        Me.ParteI.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'AdxRibbonLabel1
        '
        Me.AdxRibbonLabel1.Caption = "Jogadores"
        Me.AdxRibbonLabel1.Id = "adxRibbonLabel_f8f34d3c118b4e14ac6467d8035c8b69"
        Me.AdxRibbonLabel1.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'AdxRibbonLabel2
        '
        Me.AdxRibbonLabel2.Caption = "Alternativas"
        Me.AdxRibbonLabel2.Id = "adxRibbonLabel_384c579bbcf9476ba102b8edc08c97bd"
        Me.AdxRibbonLabel2.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'ParteII
        '
        Me.ParteII.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteII.Controls.Add(Me.Jogadores)
        Me.ParteII.Controls.Add(Me.Alternativas)
        Me.ParteII.Id = "adxRibbonBox_f3ddaf4cf7154fc3b3eccd07a7d8cd20"
        Me.ParteII.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'Jogadores
        '
        Me.Jogadores.Caption = "Jogadores"
        Me.Jogadores.Id = "adxRibbonEditBox_a91136faeb5541968704db7735ac1226"
        Me.Jogadores.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Jogadores.MaxLength = 2
        Me.Jogadores.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        Me.Jogadores.ShowCaption = False
        Me.Jogadores.SizeString = "ww"
        '
        'Alternativas
        '
        Me.Alternativas.Caption = "Alternativas"
        Me.Alternativas.Id = "adxRibbonEditBox_9aa13d534efa4c0e8dc0c8448b4c0467"
        Me.Alternativas.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Alternativas.MaxLength = 2
        Me.Alternativas.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        Me.Alternativas.ShowCaption = False
        Me.Alternativas.SizeString = "ww"
        '
        'ParteIII
        '
        Me.ParteIII.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteIII.Controls.Add(Me.AdxRibbonLabel3)
        Me.ParteIII.Id = "adxRibbonBox_b3304c3fc5e348bdaf194b4eacb2bda0"
        Me.ParteIII.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'AdxRibbonLabel3
        '
        Me.AdxRibbonLabel3.Caption = "   "
        Me.AdxRibbonLabel3.Id = "adxRibbonLabel_9333e23e0c724f1a9e0a63079469f340"
        Me.AdxRibbonLabel3.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'ParteIV
        '
        Me.ParteIV.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteIV.Controls.Add(Me.CriarJogo)
        Me.ParteIV.Id = "adxRibbonBox_b3bc2dd9755d4d8b8d6ef6da6b92dc82"
        Me.ParteIV.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'CriarJogo
        '
        Me.CriarJogo.Caption = "Criar jogo"
        Me.CriarJogo.Glyph = resources.GetObject("CriarJogo.Glyph")
        Me.CriarJogo.Id = "adxRibbonButton_15c6621a186c46729ba750b1bde59b8b"
        Me.CriarJogo.ImageTransparentColor = System.Drawing.Color.White
        Me.CriarJogo.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        Me.CriarJogo.Size = AddinExpress.MSO.ADXRibbonXControlSize.Large
        '
        'Solucao
        '
        Me.Solucao.Caption = "Solução"
        Me.Solucao.Controls.Add(Me.ParteV)
        Me.Solucao.Controls.Add(Me.ParteVI)
        Me.Solucao.Controls.Add(Me.ParteVII)
        Me.Solucao.Id = "adxRibbonGroup_34b2f59bd0144e9d85125b746cbb5731"
        Me.Solucao.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Solucao.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'ParteV
        '
        Me.ParteV.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteV.Controls.Add(Me.TipoEquilibrio)
        Me.ParteV.Id = "adxRibbonBox_596e4bf33324488fbe5308f67bccdae9"
        Me.ParteV.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'TipoEquilibrio
        '
        Me.TipoEquilibrio.Caption = "Tipo de equilíbrio de Nash  "
        Me.TipoEquilibrio.Id = "adxRibbonDropDown_031020461acf4038a721f63792a22f76"
        Me.TipoEquilibrio.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TipoEquilibrio.Items.Add(Me.Puro)
        Me.TipoEquilibrio.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        Me.TipoEquilibrio.SelectedItemIndex = 0
        '
        'Puro
        '
        Me.Puro.Caption = "Estratégias puras"
        Me.Puro.Id = "adxRibbonItem_c35c1013e7d94cc497ba1d36263ce1ee"
        Me.Puro.ImageTransparentColor = System.Drawing.Color.Transparent
        '
        'ParteVI
        '
        Me.ParteVI.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteVI.Controls.Add(Me.AdxRibbonLabel4)
        Me.ParteVI.Id = "adxRibbonBox_f8e414bbd0294ff6b4e82dabcbf3e1a3"
        Me.ParteVI.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'AdxRibbonLabel4
        '
        Me.AdxRibbonLabel4.Caption = "  "
        Me.AdxRibbonLabel4.Id = "adxRibbonLabel_a62e8296d09f492a8c0459529730d25d"
        Me.AdxRibbonLabel4.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'ParteVII
        '
        Me.ParteVII.BoxStyle = AddinExpress.MSO.ADXRibbonXBoxStyle.Vertical
        Me.ParteVII.Controls.Add(Me.SolucionarJogo)
        Me.ParteVII.Id = "adxRibbonBox_6a9ac7c98bb446e89c3345c839352080"
        Me.ParteVII.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'SolucionarJogo
        '
        Me.SolucionarJogo.Caption = "Solucionar jogo"
        Me.SolucionarJogo.Glyph = resources.GetObject("SolucionarJogo.Glyph")
        Me.SolucionarJogo.Id = "adxRibbonButton_c0691dd7d4ac40dbb4960f40a9a31b66"
        Me.SolucionarJogo.ImageTransparentColor = System.Drawing.Color.White
        Me.SolucionarJogo.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        Me.SolucionarJogo.Size = AddinExpress.MSO.ADXRibbonXControlSize.Large
        '
        'Sobre
        '
        Me.Sobre.Caption = "Sobre"
        Me.Sobre.Controls.Add(Me.SobreNEFinder)
        Me.Sobre.Id = "adxRibbonGroup_8677e555443a4ce59c986f37fc681dd8"
        Me.Sobre.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Sobre.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        '
        'SobreNEFinder
        '
        Me.SobreNEFinder.Caption = "Sobre o NEFinder versão acadêmica"
        Me.SobreNEFinder.Glyph = resources.GetObject("SobreNEFinder.Glyph")
        Me.SobreNEFinder.Id = "adxRibbonButton_66fdd884a1e743cbbe26f915833ff5a2"
        Me.SobreNEFinder.ImageTransparentColor = System.Drawing.Color.White
        Me.SobreNEFinder.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
        Me.SobreNEFinder.Size = AddinExpress.MSO.ADXRibbonXControlSize.Large
        '
        'AddinModule
        '
        Me.AddinName = "NEFinder"
        Me.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel

    End Sub
    ''' <summary>
    ''' Ribbon controls built in InitializeComponent. WithEvents lets the Handles clauses bind
    ''' clicks on CriarJogo, SolucionarJogo and SobreNEFinder.
    ''' </summary>
    Private WithEvents NEFinder As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents Configuracao As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents ParteI As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonLabel1 As AddinExpress.MSO.ADXRibbonLabel
    Friend WithEvents AdxRibbonLabel2 As AddinExpress.MSO.ADXRibbonLabel
    Friend WithEvents ParteII As AddinExpress.MSO.ADXRibbonBox
    ''' <summary>
    ''' Their Text is read when the game is created. MaxLength limits each to two characters.
    ''' </summary>
    Friend WithEvents Jogadores As AddinExpress.MSO.ADXRibbonEditBox
    Friend WithEvents Alternativas As AddinExpress.MSO.ADXRibbonEditBox
    Friend WithEvents ParteIII As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonLabel3 As AddinExpress.MSO.ADXRibbonLabel
    Friend WithEvents ParteIV As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents CriarJogo As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents Solucao As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents ParteV As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents TipoEquilibrio As AddinExpress.MSO.ADXRibbonDropDown
    Friend WithEvents Puro As AddinExpress.MSO.ADXRibbonItem
    Friend WithEvents ParteVI As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonLabel4 As AddinExpress.MSO.ADXRibbonLabel
    Friend WithEvents ParteVII As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents SolucionarJogo As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents Sobre As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents SobreNEFinder As AddinExpress.MSO.ADXRibbonButton
End Class
