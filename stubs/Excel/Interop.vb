' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel), as NEFinder calls it: an
' application with one workbook, its sheets, and cells that hold values, a font colour and the
' Locked flag that a protected sheet enforces.

Namespace Microsoft.Office.Interop.Excel

    Public Class _Application
        Public Property DisplayAlerts As Boolean = True
        Public Property StatusBar As Object = False
        Public Property ScreenUpdating As Boolean = True
        ''' <summary>Excel starts with one workbook of one sheet.</summary>
        Public ReadOnly Property ActiveWorkbook As New Workbook()
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As Sheets
        Public Property ActiveSheet As Worksheet

        Public Sub New()
            Worksheets = New Sheets(Me)
            Worksheets.Add()
        End Sub

        ''' <summary>Excel opens the address in a browser; the stand-in writes the address it opens.</summary>
        Public Sub FollowHyperlink(ByVal Address As String, Optional ByVal SubAddress As Object = Nothing, Optional ByVal NewWindow As Object = Nothing, Optional ByVal AddHistory As Object = Nothing)
            Console.WriteLine("Opening " & Address)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _workbook As Workbook
        Private _added As Integer
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(ByVal workbook As Workbook)
            _workbook = workbook
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A sheet by its 1-based index or by its name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Dim found As Worksheet = Nothing
                If TypeOf Index Is String Then
                    found = List.Find(Function(sheet) sheet.Name = CStr(Index))
                ElseIf CInt(Index) >= 1 AndAlso CInt(Index) <= List.Count Then
                    found = List(CInt(Index) - 1)
                End If
                If found Is Nothing Then Throw New COMException("Invalid index. (subscript out of range)", &H8002000B)
                Return found
            End Get
        End Property

        ''' <summary>Adds a new sheet, which becomes the active one.</summary>
        Public Function Add() As Worksheet
            _added += 1
            Dim sheet As New Worksheet(_workbook, "Sheet" & _added)
            ' The new sheet is appended at the end here, while Excel's Add without arguments
            ' inserts it before the active sheet.
            List.Add(sheet)
            _workbook.ActiveSheet = sheet
            Return sheet
        End Function
    End Class

    Public Class Worksheet
        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxColumns As Integer = 16384
        Private ReadOnly _workbook As Workbook
        ''' <summary>Filled cells by (row, column).</summary>
        Friend ReadOnly CellsByPosition As New Dictionary(Of (Integer, Integer), Cell)
        ''' <summary>Each Locked assignment in order; a cell that none covers is locked.</summary>
        Friend ReadOnly LockedAssignments As New List(Of (Range As Range, Locked As Boolean))
        Friend IsProtected As Boolean

        Public Property Name As String

        Friend Sub New(ByVal workbook As Workbook, ByVal name As String)
            _workbook = workbook
            Me.Name = name
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            End Get
        End Property

        ''' <summary>An address such as "B2", or the block between two cells.</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim first As Range = If(TypeOf Cell1 Is String, Address(CStr(Cell1)), CType(Cell1, Range))
                Dim last As Range = If(Cell2 Is Nothing, first, CType(Cell2, Range))
                Return New Range(Me, first.Row, first.Column, last.Row, last.Column)
            End Get
        End Property

        ''' <summary>
        ''' This stub reads only a single cell address made of letters followed by digits, while
        ''' Excel also accepts absolute references such as "$B$2" and ranges such as "A1:B2".
        ''' </summary>
        Private Function Address(ByVal text As String) As Range
            Dim column As Integer = 0
            Dim i As Integer = 0
            While Char.IsLetter(text(i))
                column = column * 26 + Asc(Char.ToUpperInvariant(text(i))) - Asc("A"c) + 1
                i += 1
            End While
            Dim row As Integer = CInt(text.Substring(i))
            Return New Range(Me, row, column, row, column)
        End Function

        ''' <summary>
        ''' This stub deletes without a prompt whatever DisplayAlerts says, and it also deletes a
        ''' workbook's only sheet; Excel asks first while DisplayAlerts is True and refuses to
        ''' delete the last sheet.
        ''' </summary>
        Public Sub Delete()
            _workbook.Worksheets.List.Remove(Me)
            If _workbook.ActiveSheet Is Me Then _workbook.ActiveSheet = _workbook.Worksheets.List.LastOrDefault()
        End Sub

        Public Function [Select]() As Boolean
            _workbook.ActiveSheet = Me
            Return True
        End Function

        ''' <summary>
        ''' The password is ignored, and only the Locked check in Range.Value enforces protection in
        ''' this stub.
        ''' </summary>
        Public Sub Protect(Optional ByVal Password As Object = Nothing)
            IsProtected = True
        End Sub

        Friend Function IsLocked(ByVal row As Integer, ByVal column As Integer) As Boolean
            For i As Integer = LockedAssignments.Count - 1 To 0 Step -1
                If LockedAssignments(i).Range.Contains(row, column) Then Return LockedAssignments(i).Locked
            Next
            Return True
        End Function
    End Class

    Friend Class Cell
        Public Value As Object
        Public FontColor As Object
    End Class

    ''' <summary>A block of cells, from (Row, Column) to (LastRow, LastColumn).</summary>
    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Row, Column, LastRow, LastColumn As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer, ByVal lastRow As Integer, ByVal lastColumn As Integer)
            Me.Sheet = sheet
            Me.Row = row
            Me.Column = column
            Me.LastRow = lastRow
            Me.LastColumn = lastColumn
        End Sub

        ''' <summary>The cell at (RowIndex, ColumnIndex), counted from this block's first cell.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Range
            Get
                Dim r As Integer = Row + CInt(RowIndex) - 1
                Dim c As Integer = Column + CInt(ColumnIndex) - 1
                Return New Range(Sheet, r, c, r, c)
            End Get
        End Property

        Friend Function Contains(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= Row AndAlso r <= LastRow AndAlso c >= Column AndAlso c <= LastColumn
        End Function

        ''' <summary>Every cell of the block, made where it is still empty.</summary>
        Friend Iterator Function EachCell() As IEnumerable(Of Cell)
            For r As Integer = Row To LastRow
                For c As Integer = Column To LastColumn
                    Dim found As Cell = Nothing
                    If Not Sheet.CellsByPosition.TryGetValue((r, c), found) Then
                        found = New Cell()
                        Sheet.CellsByPosition((r, c)) = found
                    End If
                    Yield found
                Next
            Next
        End Function

        ''' <summary>The first cell's value; setting it fills the block.</summary>
        Public Property Value As Object
            Get
                Dim found As Cell = Nothing
                If Sheet.CellsByPosition.TryGetValue((Row, Column), found) Then Return found.Value
                Return Nothing
            End Get
            Set(ByVal newValue As Object)
                If Sheet.IsProtected Then
                    For r As Integer = Row To LastRow
                        For c As Integer = Column To LastColumn
                            If Sheet.IsLocked(r, c) Then
                                Throw New COMException("The cell or chart you're trying to change is protected and therefore read-only.", &H800A03EC)
                            End If
                        Next
                    Next
                End If
                For Each target As Cell In EachCell()
                    target.Value = newValue
                Next
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return Sheet.IsLocked(Row, Column)
            End Get
            Set(ByVal newValue As Boolean)
                Sheet.LockedAssignments.Add((Me, newValue))
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(ByVal range As Range)
            _range = range
        End Sub

        Public Property Color As Object
            Get
                Dim found As Cell = Nothing
                If _range.Sheet.CellsByPosition.TryGetValue((_range.Row, _range.Column), found) Then Return found.FontColor
                Return Nothing
            End Get
            Set(ByVal newValue As Object)
                ' This stub sets the colour on locked cells of a protected sheet too, while Excel
                ' refuses to format them.
                For Each target As Cell In _range.EachCell()
                    target.FontColor = newValue
                Next
            End Set
        End Property
    End Class

End Namespace
