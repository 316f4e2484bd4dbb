' Stand-in for the outside print document and print preview library that SRNS uses to build and
' show its nutrition report (namespaces C1.C1Preview and C1.Win.C1Preview). This is a stand-in
' written from the SRNS callers (frmSheep.Report.vb SetUpReport, frmSheep.Layout.designer.vb); it
' has only the members they use.
'
' The document keeps what the code puts in it, in order: inline text, blocks (text or tables) and
' page breaks, plus the page header and footer. It shows them as plain text: the header, then the
' body with every table drawn as rows of cells in aligned columns, a marker line where a new page
' was started, and the footer. Fonts, colours, borders and sizes are kept but not drawn. The
' footer's page-number expression is shown as written. The preview control shows that text in a
' read-only, fixed-width text view and shows it again each time EndDoc completes the document.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text

Namespace C1.C1Preview

    Public Enum UnitTypeEnum
        Document 'the DefaultUnit of the document the value is used in
        Inch
        Cm
        Mm
        Point
    End Enum

    Public Enum AlignHorzEnum
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertEnum
        Top
        Center
        Bottom
    End Enum

    Public Enum TableSizingModeEnum
        Automatic
        Expand
    End Enum

    Public Enum MeasurementDeviceEnum
        Screen
        Printer
    End Enum

    ''' <summary>
    ''' A length with its unit. A number converts to a length in document units; a string such as
    ''' "1mm", "0.5pt", "2in" or "1.5cm" converts to that length (a bare number is in document
    ''' units).
    ''' </summary>
    Public Structure Unit
        Public ReadOnly Property Value As Double
        Public ReadOnly Property UnitType As UnitTypeEnum

        Public Sub New(ByVal value As Double, ByVal unitType As UnitTypeEnum)
            Me.Value = value
            Me.UnitType = unitType
        End Sub

        Public Shared Widening Operator CType(ByVal value As Double) As Unit
            Return New Unit(value, UnitTypeEnum.Document)
        End Operator

        Public Shared Narrowing Operator CType(ByVal text As String) As Unit
            Dim s As String = text.Trim().ToLowerInvariant()
            Dim i As Integer = s.Length
            Do While i > 0 AndAlso Char.IsLetter(s(i - 1))
                i -= 1
            Loop
            Dim ut As UnitTypeEnum
            Select Case s.Substring(i)
                Case "" : ut = UnitTypeEnum.Document
                Case "in" : ut = UnitTypeEnum.Inch
                Case "cm" : ut = UnitTypeEnum.Cm
                Case "mm" : ut = UnitTypeEnum.Mm
                Case "pt" : ut = UnitTypeEnum.Point
                Case Else : Throw New FormatException("Unknown unit in """ & text & """.")
            End Select
            Return New Unit(Double.Parse(s.Substring(0, i), CultureInfo.InvariantCulture), ut)
        End Operator
    End Structure

    ''' <summary>A line: its width and colour.</summary>
    Public Class LineDef
        Public ReadOnly Property Width As Unit
        Public ReadOnly Property Color As Color

        Public Sub New(ByVal color As Color)
            Me.New(New Unit(1, UnitTypeEnum.Point), color)
        End Sub

        Public Sub New(ByVal width As Unit, ByVal color As Color)
            Me.Width = width
            Me.Color = color
        End Sub
    End Class

    ''' <summary>The four lines round a box (borders or grid lines). All sets all four.</summary>
    Public Class Borders
        Public Property Left As LineDef
        Public Property Top As LineDef
        Public Property Right As LineDef
        Public Property Bottom As LineDef

        Public Property All As LineDef
            Get
                If Left Is Top AndAlso Left Is Right AndAlso Left Is Bottom Then Return Left
                Return Nothing
            End Get
            Set(ByVal value As LineDef)
                Left = value
                Top = value
                Right = value
                Bottom = value
            End Set
        End Property
    End Class

    ''' <summary>The four spaces round a box (padding).</summary>
    Public Class Offsets
        Public Property Left As Unit
        Public Property Top As Unit
        Public Property Right As Unit
        Public Property Bottom As Unit
    End Class

    Public Class Style
        Private _alignHorz As AlignHorzEnum
        Friend AlignHorzSet As Boolean 'True once TextAlignHorz is given, so it overrides the column's

        Public Property Font As Font
        Public Property BackColor As Color
        Public Property TextAlignVert As AlignVertEnum
        Public ReadOnly Property Borders As New Borders
        Public ReadOnly Property GridLines As New Borders
        Public ReadOnly Property Padding As New Offsets

        Public Property TextAlignHorz As AlignHorzEnum
            Get
                Return _alignHorz
            End Get
            Set(ByVal value As AlignHorzEnum)
                _alignHorz = value
                AlignHorzSet = True
            End Set
        End Property
    End Class

    ''' <summary>Something that can be put in the document, in a table cell or in a page header or footer.</summary>
    Public MustInherit Class RenderObject
        Public ReadOnly Property Style As New Style
        Public Property Height As Unit

        ''' <summary>The lines of plain text this object shows.</summary>
        Friend MustOverride Function TextLines() As List(Of String)

        Friend Shared Function SplitLines(ByVal text As String) As List(Of String)
            If text Is Nothing Then text = ""
            Return New List(Of String)(text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf)))
        End Function
    End Class

    Public Class RenderText
        Inherits RenderObject

        Public Property Text As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal doc As C1PrintDocument)
        End Sub

        Friend Overrides Function TextLines() As List(Of String)
            Return SplitLines(Text)
        End Function
    End Class

    ''' <summary>A row or a column of a table.</summary>
    Public Class TableVector
        Public ReadOnly Property Style As New Style
        Public Property Height As Unit
        Public Property Width As Unit
    End Class

    ''' <summary>The rows or the columns of a table. Using an index past the end adds rows/columns up to it.</summary>
    Public Class TableVectorCollection
        Friend ReadOnly Items As New List(Of TableVector)

        Default Public ReadOnly Property Item(ByVal index As Integer) As TableVector
            Get
                Grow(index + 1)
                Return Items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Clear()
            Items.Clear()
        End Sub

        Friend Sub Grow(ByVal count As Integer)
            Do While Items.Count < count
                Items.Add(New TableVector)
            Loop
        End Sub
    End Class

    Public Class TableCell
        Public ReadOnly Property Style As New Style
        Public Property RenderObject As RenderObject

        ''' <summary>The cell's text. Setting it puts the text in the cell's RenderText, making one if the cell holds none.</summary>
        Public Property Text As String
            Get
                If TypeOf RenderObject Is RenderText Then Return DirectCast(RenderObject, RenderText).Text
                Return ""
            End Get
            Set(ByVal value As String)
                If TypeOf RenderObject Is RenderText Then
                    DirectCast(RenderObject, RenderText).Text = value
                Else
                    RenderObject = New RenderText With {.Text = value}
                End If
            End Set
        End Property
    End Class

    ''' <summary>The cells of a table, by row and column. Using a cell past the end grows the table to hold it.</summary>
    Public Class TableCellCollection
        Private ReadOnly _table As RenderTable
        Private ReadOnly _cells As New Dictionary(Of Tuple(Of Integer, Integer), TableCell)

        Friend Sub New(ByVal table As RenderTable)
            _table = table
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
            Get
                _table.Rows.Grow(row + 1)
                _table.Cols.Grow(col + 1)
                Dim key As Tuple(Of Integer, Integer) = Tuple.Create(row, col)
                Dim cell As TableCell = Nothing
                If Not _cells.TryGetValue(key, cell) Then
                    cell = New TableCell
                    _cells.Add(key, cell)
                End If
                Return cell
            End Get
        End Property

        ''' <summary>The cell at row, col if one was used, else Nothing; the table does not grow.</summary>
        Friend Function Find(ByVal row As Integer, ByVal col As Integer) As TableCell
            Dim cell As TableCell = Nothing
            _cells.TryGetValue(Tuple.Create(row, col), cell)
            Return cell
        End Function
    End Class

    Public Class RenderTable
        Inherits RenderObject

        Public ReadOnly Property Rows As New TableVectorCollection
        Public ReadOnly Property Cols As New TableVectorCollection
        Public ReadOnly Property Cells As TableCellCollection
        Public ReadOnly Property CellStyle As New Style
        Public Property RowSizingMode As TableSizingModeEnum

        Public Sub New(ByVal doc As C1PrintDocument)
            Me.New(0, 0)
        End Sub

        Public Sub New(ByVal rowCount As Integer, ByVal colCount As Integer)
            Cells = New TableCellCollection(Me)
            Rows.Grow(rowCount)
            Cols.Grow(colCount)
        End Sub

        ''' <summary>
        ''' Draws the table with +, - and | lines: each row as tall as its tallest cell, each column
        ''' as wide as its widest line. A cell is aligned by its own TextAlignHorz if given, else by
        ''' its column's, else to the left.
        ''' </summary>
        Friend Overrides Function TextLines() As List(Of String)
            Dim result As New List(Of String)
            Dim nRows As Integer = Rows.Count
            Dim nCols As Integer = Cols.Count
            If nRows = 0 OrElse nCols = 0 Then Return result

            Dim lines(nRows - 1, nCols - 1) As List(Of String)
            Dim widths(nCols - 1) As Integer
            For r As Integer = 0 To nRows - 1
                For c As Integer = 0 To nCols - 1
                    Dim cell As TableCell = Cells.Find(r, c)
                    If cell Is Nothing OrElse cell.RenderObject Is Nothing Then
                        lines(r, c) = New List(Of String)({""})
                    Else
                        lines(r, c) = cell.RenderObject.TextLines()
                        If lines(r, c).Count = 0 Then lines(r, c).Add("")
                    End If
                    For Each s As String In lines(r, c)
                        widths(c) = Math.Max(widths(c), s.Length)
                    Next
                Next
            Next

            Dim rule As New StringBuilder("+")
            For c As Integer = 0 To nCols - 1
                rule.Append(New String("-"c, widths(c) + 2)).Append("+")
            Next
            result.Add(rule.ToString())

            For r As Integer = 0 To nRows - 1
                Dim height As Integer = 1
                For c As Integer = 0 To nCols - 1
                    height = Math.Max(height, lines(r, c).Count)
                Next
                For k As Integer = 0 To height - 1
                    Dim line As New StringBuilder("|")
                    For c As Integer = 0 To nCols - 1
                        Dim s As String = If(k < lines(r, c).Count, lines(r, c)(k), "")
                        line.Append(" ").Append(Align(s, widths(c), CellAlignment(r, c))).Append(" |")
                    Next
                    result.Add(line.ToString())
                Next
                result.Add(rule.ToString())
            Next
            Return result
        End Function

        Private Function CellAlignment(ByVal row As Integer, ByVal col As Integer) As AlignHorzEnum
            Dim cell As TableCell = Cells.Find(row, col)
            If cell IsNot Nothing AndAlso cell.Style.AlignHorzSet Then Return cell.Style.TextAlignHorz
            If Cols.Items(col).Style.AlignHorzSet Then Return Cols.Items(col).Style.TextAlignHorz
            Return AlignHorzEnum.Left
        End Function

        Private Shared Function Align(ByVal s As String, ByVal width As Integer, ByVal how As AlignHorzEnum) As String
            Dim spare As Integer = width - s.Length
            Select Case how
                Case AlignHorzEnum.Right : Return New String(" "c, spare) & s
                Case AlignHorzEnum.Center : Return New String(" "c, spare \ 2) & s & New String(" "c, spare - spare \ 2)
                Case Else : Return s & New String(" "c, spare)
            End Select
        End Function
    End Class

    Public Class PageSettings
        Public Property LeftMargin As Unit
        Public Property RightMargin As Unit
        Public Property TopMargin As Unit
        Public Property BottomMargin As Unit
    End Class

    Public Class PageLayout
        Public ReadOnly Property PageSettings As New PageSettings
        Public Property PageHeader As RenderObject
        Public Property PageFooter As RenderObject
    End Class

    Public Class C1PrintDocument
        Inherits Component
        Implements ISupportInitialize

        Private Shared ReadOnly PageBreak As New Object 'marks a NewPage in the body
        Private ReadOnly _body As New List(Of Object) 'String (inline text), RenderObject (block) or PageBreak

        ''' <summary>Raised when EndDoc completes the document, so that previews show it again.</summary>
        Public Event DocumentEnded As EventHandler

        ''' <summary>The device text is measured with; kept, not used, as this document draws plain text.</summary>
        Public Shared Property MeasurementDevice As MeasurementDeviceEnum
        Public Property AllowNonReflowableDocs As Boolean
        Public Property DefaultUnit As UnitTypeEnum = UnitTypeEnum.Inch
        Public ReadOnly Property PageLayout As New PageLayout

        ''' <summary>Empties the document: its body, page header and page footer.</summary>
        Public Sub Clear()
            _body.Clear()
            PageLayout.PageHeader = Nothing
            PageLayout.PageFooter = Nothing
        End Sub

        ''' <summary>Starts generating the document: the body starts empty.</summary>
        Public Sub StartDoc()
            _body.Clear()
        End Sub

        Public Sub RenderInlineText(ByVal text As String)
            _body.Add(text)
        End Sub

        ''' <summary>Adds text to the flow; the style's font is not drawn.</summary>
        Public Sub RenderInlineText(ByVal text As String, ByVal style As Style)
            _body.Add(text)
        End Sub

        ''' <summary>Adds a block; it starts on a new line and the flow continues on the line after it.</summary>
        Public Sub RenderBlock(ByVal renderObject As RenderObject)
            _body.Add(renderObject)
        End Sub

        Public Sub NewPage()
            _body.Add(PageBreak)
        End Sub

        ''' <summary>Completes the document and tells the previews showing it to show it again.</summary>
        Public Sub EndDoc()
            RaiseEvent DocumentEnded(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The number of pages: one, plus one for each NewPage.</summary>
        Public ReadOnly Property PageCount As Integer
            Get
                Dim n As Integer = 1
                For Each item As Object In _body
                    If item Is PageBreak Then n += 1
                Next
                Return n
            End Get
        End Property

        ''' <summary>
        ''' The document as plain text, lines ending in CR LF: the page header, the body in order
        ''' (inline text as given, blocks on lines of their own, a marker line for each new page)
        ''' and the page footer. This is what the preview shows.
        ''' </summary>
        Public ReadOnly Property PlainText As String
            Get
                Dim sb As New StringBuilder
                If PageLayout.PageHeader IsNot Nothing Then
                    AppendBlock(sb, PageLayout.PageHeader)
                    sb.Append(vbCrLf)
                End If
                For Each item As Object In _body
                    If item Is PageBreak Then
                        EndLine(sb)
                        sb.Append("---------------------------- new page ----------------------------" & vbCrLf)
                    ElseIf TypeOf item Is String Then
                        sb.Append(String.Join(vbCrLf, RenderObject.SplitLines(CStr(item))))
                    Else
                        AppendBlock(sb, DirectCast(item, RenderObject))
                    End If
                Next
                If PageLayout.PageFooter IsNot Nothing Then
                    EndLine(sb)
                    sb.Append(vbCrLf)
                    AppendBlock(sb, PageLayout.PageFooter)
                End If
                Return sb.ToString()
            End Get
        End Property

        Private Shared Sub EndLine(ByVal sb As StringBuilder)
            If sb.Length > 0 AndAlso sb(sb.Length - 1) <> ControlChars.Lf Then sb.Append(vbCrLf)
        End Sub

        Private Shared Sub AppendBlock(ByVal sb As StringBuilder, ByVal block As RenderObject)
            EndLine(sb)
            For Each line As String In block.TextLines()
                sb.Append(line).Append(vbCrLf)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1Preview

    ''' <summary>The text view that shows a document: read-only, scrollable, fixed-width.</summary>
    Public Class C1PreviewPane
        Inherits TextBox
        Implements ISupportInitialize

        Private _document As Global.C1.C1Preview.C1PrintDocument

        Public Property IntegrateExternalTools As Boolean

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            WordWrap = False
            ScrollBars = System.Windows.Forms.ScrollBars.Both
            MaxLength = Integer.MaxValue
            BackColor = SystemColors.Window
            Font = New Font(FontFamily.GenericMonospace, 9)
            Dock = DockStyle.Fill
        End Sub

        ''' <summary>The document shown. It is shown at once and again each time its EndDoc completes it.</summary>
        Public Property Document As Global.C1.C1Preview.C1PrintDocument
            Get
                Return _document
            End Get
            Set(ByVal value As Global.C1.C1Preview.C1PrintDocument)
                If _document IsNot Nothing Then RemoveHandler _document.DocumentEnded, AddressOf ShowDocument
                _document = value
                If _document IsNot Nothing Then AddHandler _document.DocumentEnded, AddressOf ShowDocument
                ShowDocument(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ShowDocument(ByVal sender As Object, ByVal e As EventArgs)
            Text = If(_document Is Nothing, "", _document.PlainText)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A tool bar of the preview; only whether it is to be shown is kept.</summary>
    Public Class PreviewToolBar
        Public Property Visible As Boolean
    End Class

    Public Class PreviewToolBars
        Public ReadOnly Property File As New PreviewToolBar
    End Class

    ''' <summary>The preview: the document's text view and, below it, a status bar giving the page count.</summary>
    Public Class C1PrintPreviewControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _statusBar As New StatusStrip
        Private ReadOnly _statusLabel As New ToolStripStatusLabel
        Private _statusBarVisible As Boolean

        Public ReadOnly Property PreviewPane As New C1PreviewPane
        Public ReadOnly Property ToolBars As New PreviewToolBars

        Public Sub New()
            _statusBar.Items.Add(_statusLabel)
            _statusBar.Visible = False
            Controls.Add(PreviewPane)
            Controls.Add(_statusBar)
            AddHandler PreviewPane.TextChanged, AddressOf ShowPageCount
        End Sub

        Public Property StatusBarVisible As Boolean
            Get
                Return _statusBarVisible
            End Get
            Set(ByVal value As Boolean)
                _statusBarVisible = value
                _statusBar.Visible = value
            End Set
        End Property

        Private Sub ShowPageCount(ByVal sender As Object, ByVal e As EventArgs)
            If PreviewPane.Document Is Nothing Then
                _statusLabel.Text = ""
            Else
                _statusLabel.Text = "Pages: " & PreviewPane.Document.PageCount
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
