' Stand-in for Excel as a program, with regasm's part before it: registers (or with /u unregisters)
' the given add-in assemblies, starts with one workbook, loads every add-in registered with
' LoadBehavior 3, shows its ribbon, and hands on what the user types to the ribbon and the cells.

Public Module Program

    Public Const AddinsKey As String = "Software\Microsoft\Office\Excel\Addins"

    ''' <summary>mono Excel.exe [/u] assembly...</summary>
    Public Sub Main(ByVal args As String())
        Dim unregister As Boolean = args.Length > 0 AndAlso args(0) = "/u"
        For Each path As String In args.Skip(If(unregister, 1, 0))
            Register(Assembly.LoadFrom(path), unregister)
        Next

        Dim app As New _Application()
        Dim addins As List(Of ADXAddinModule) = LoadAddins(app)
        For Each addin As ADXAddinModule In addins
            Console.Write(RibbonText(addin))
        Next

        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            Try
                Perform(app, addins, line)
            Catch ex As Exception
                Console.WriteLine(ex.GetBaseException().Message)
            End Try
            line = Console.ReadLine()
        End While
    End Sub

    ''' <summary>As regasm does: calls each type's ComRegisterFunction (ComUnregisterFunction) with that type.</summary>
    Public Sub Register(ByVal addinAssembly As Assembly, ByVal unregister As Boolean)
        ' Unlike regasm, this writes no COM registration of the classes themselves; it only calls
        ' the static methods that carry the attribute, passing the type that declares them.
        Dim attribute As Type = If(unregister, GetType(ComUnregisterFunctionAttribute), GetType(ComRegisterFunctionAttribute))
        For Each t As Type In addinAssembly.GetTypes()
            For Each method As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
                If method.IsDefined(attribute, False) Then method.Invoke(Nothing, {t})
            Next
        Next
    End Sub

    ''' <summary>Creates each add-in registered with LoadBehavior 3 by its ProgId and connects it.</summary>
    Public Function LoadAddins(ByVal app As _Application) As List(Of ADXAddinModule)
        Dim addins As New List(Of ADXAddinModule)
        ' Only the current user's hive is read here, while Excel also loads add-ins registered
        ' under HKEY_LOCAL_MACHINE.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(AddinsKey)
            If key Is Nothing Then Return addins
            For Each progId As String In key.GetSubKeyNames()
                Using addinKey As RegistryKey = key.OpenSubKey(progId)
                    If CInt(addinKey.GetValue("LoadBehavior", 0)) = 3 Then
                        Dim addin As ADXAddinModule = CType(CreateObject(progId), ADXAddinModule)
                        addin.OnConnection(app)
                        addins.Add(addin)
                    End If
                End Using
            Next
        End Using
        Return addins
    End Function

    Private Function Controls(ByVal addin As ADXAddinModule) As IEnumerable(Of Component)
        Return addin.GetContainer().Components.OfType(Of Component)()
    End Function

    ''' <summary>Each tab, its groups, and in them the controls' captions.</summary>
    Public Function RibbonText(ByVal addin As ADXAddinModule) As String
        Dim text As New System.Text.StringBuilder()
        For Each ribbonTab As ADXRibbonTab In Controls(addin).OfType(Of ADXRibbonTab)()
            text.AppendLine(ribbonTab.Caption)
            For Each group As ADXRibbonGroup In ribbonTab.Controls
                text.AppendLine("  " & group.Caption)
                AppendControls(text, group.Controls)
            Next
        Next
        Return text.ToString()
    End Function

    Private Sub AppendControls(ByVal text As System.Text.StringBuilder, ByVal children As List(Of ADXRibbonCustomControl))
        For Each child As ADXRibbonCustomControl In children
            If TypeOf child Is ADXRibbonBox Then
                AppendControls(text, CType(child, ADXRibbonBox).Controls)
            ElseIf TypeOf child Is ADXRibbonEditBox Then
                text.AppendLine("    " & child.Caption & " [" & CType(child, ADXRibbonEditBox).Text & "]")
            ElseIf TypeOf child Is ADXRibbonDropDown Then
                Dim dropDown As ADXRibbonDropDown = CType(child, ADXRibbonDropDown)
                text.AppendLine("    " & child.Caption & ": " & dropDown.Items(dropDown.SelectedItemIndex).Caption)
            ElseIf child.Caption.Trim() <> "" Then
                text.AppendLine("    " & child.Caption)
            End If
        Next
    End Sub

    ''' <summary>
    ''' R&lt;row&gt;C&lt;column&gt;=value enters a cell of the active sheet, Caption=text types into an
    ''' edit box, and Caption alone clicks a button and then shows the active sheet.
    ''' </summary>
    Public Sub Perform(ByVal app As _Application, ByVal addins As List(Of ADXAddinModule), ByVal line As String)
        Dim cell As Match = Regex.Match(line, "^R(\d+)C(\d+)=(.*)$")
        Dim all As List(Of Component) = addins.SelectMany(AddressOf Controls).ToList()
        If cell.Success Then
            Dim number As Double
            Dim entered As Object = If(Double.TryParse(cell.Groups(3).Value, number), CObj(number), cell.Groups(3).Value)
            app.ActiveWorkbook.ActiveSheet.Cells(CInt(cell.Groups(1).Value), CInt(cell.Groups(2).Value)).Value = entered
        ElseIf line.Contains("=") Then
            Dim caption As String = line.Substring(0, line.IndexOf("="c))
            Dim editBox As ADXRibbonEditBox = all.OfType(Of ADXRibbonEditBox)().FirstOrDefault(Function(box) box.Caption = caption)
            If editBox Is Nothing Then
                Console.WriteLine("No edit box " & caption)
                Return
            End If
            Dim typed As String = line.Substring(caption.Length + 1)
            editBox.Text = If(editBox.MaxLength > 0 AndAlso typed.Length > editBox.MaxLength, typed.Substring(0, editBox.MaxLength), typed)
        Else
            Dim button As ADXRibbonButton = all.OfType(Of ADXRibbonButton)().FirstOrDefault(Function(b) b.Caption = line)
            If button Is Nothing Then
                Console.WriteLine("No button " & line)
                Return
            End If
            button.PerformClick()
            Console.Write(SheetText(app.ActiveWorkbook.ActiveSheet))
        End If
    End Sub

    ''' <summary>The sheet's name, then its used cells, one row a line, tab-separated.</summary>
    Private Function SheetText(ByVal sheet As Worksheet) As String
        Dim text As New System.Text.StringBuilder(sheet.Name & vbLf)
        Dim used = sheet.CellsByPosition.Where(Function(entry) entry.Value.Value IsNot Nothing).Select(Function(entry) entry.Key).ToList()
        If used.Count = 0 Then Return text.ToString()
        Dim lastColumn As Integer = used.Max(Function(position) position.Item2)
        For row As Integer = used.Min(Function(position) position.Item1) To used.Max(Function(position) position.Item1)
            Dim values As New List(Of String)
            For column As Integer = 1 To lastColumn
                values.Add(CStr(sheet.Cells(row, column).Value))
            Next
            text.AppendLine(String.Join(vbTab, values).TrimEnd(ControlChars.Tab))
        Next
        Return text.ToString()
    End Function

End Module
