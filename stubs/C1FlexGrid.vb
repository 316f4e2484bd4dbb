' Stand-in for the commercial flex grid control that SRNS uses (namespace C1.Win.C1FlexGrid).
' This is a small working replacement written from the SRNS call sites, with only the members
' they use. It shows the cells in a framework DataGridView and edits them with its own editor
' (a text box, or a drop-down list when ComboList is set), so the edit events come in the order
' the SRNS handlers expect: BeforeEdit, ValidateEdit, then AfterEdit.

Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Enum AllowResizingEnum
        None
        Columns
        Rows
        Both
    End Enum

    Public Enum AllowSortingEnum
        None
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs

        Public Row As Integer
        Public Col As Integer
        Public Cancel As Boolean

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            MyBase.New(row, col)
        End Sub
    End Class

    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
    Public Delegate Sub ValidateEditEventHandler(ByVal sender As Object, ByVal e As ValidateEditEventArgs)

    ''' <summary>
    ''' One grid row. A Height of -1 means the row uses Rows.DefaultSize.
    ''' </summary>
    Public Class Row
        Private mGrid As C1FlexGrid
        Friend mHeight As Integer = -1

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Public Property Height() As Integer
            Get
                Return mHeight
            End Get
            Set(ByVal value As Integer)
                mHeight = value
                mGrid.ApplyRowHeights()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One grid column. Width is the width set or autosized; ExtendLastCol only widens the drawing.
    ''' </summary>
    Public Class Column
        Private mGrid As C1FlexGrid
        Friend mWidth As Integer = -1

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Public Property Width() As Integer
            Get
                If mWidth < 0 Then Return C1FlexGrid.DefaultColWidth
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = value
                mGrid.ApplyColWidths()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private mGrid As C1FlexGrid
        Friend mList As New List(Of Row)
        Private mFixed As Integer = 1
        Private mDefaultSize As Integer = 22

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        ''' <summary>Number of rows, fixed rows included.</summary>
        Public Property Count() As Integer
            Get
                Return mList.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                While mList.Count > value
                    mList.RemoveAt(mList.Count - 1)
                End While
                While mList.Count < value
                    mList.Add(New Row(mGrid))
                End While
                mGrid.ApplyShape()
            End Set
        End Property

        ''' <summary>Number of leading rows shown as headers.</summary>
        Public Property Fixed() As Integer
            Get
                Return mFixed
            End Get
            Set(ByVal value As Integer)
                mFixed = value
                mGrid.ApplyFixed()
            End Set
        End Property

        ''' <summary>Height of every row whose Height is -1.</summary>
        Public Property DefaultSize() As Integer
            Get
                Return mDefaultSize
            End Get
            Set(ByVal value As Integer)
                mDefaultSize = value
                mGrid.ApplyRowHeights()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return mList(index)
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Private mGrid As C1FlexGrid
        Friend mList As New List(Of Column)
        Private mFixed As Integer = 1

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        ''' <summary>Number of columns, fixed columns included.</summary>
        Public Property Count() As Integer
            Get
                Return mList.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                While mList.Count > value
                    mList.RemoveAt(mList.Count - 1)
                End While
                While mList.Count < value
                    mList.Add(New Column(mGrid))
                End While
                mGrid.ApplyShape()
            End Set
        End Property

        ''' <summary>Number of leading columns shown as headers.</summary>
        Public Property Fixed() As Integer
            Get
                Return mFixed
            End Get
            Set(ByVal value As Integer)
                mFixed = value
                mGrid.ApplyFixed()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return mList(index)
            End Get
        End Property
    End Class

    Public Class CellStyle
        Private mGrid As C1FlexGrid
        Private mBackColor As Color = SystemColors.AppWorkspace

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Public Property BackColor() As Color
            Get
                Return mBackColor
            End Get
            Set(ByVal value As Color)
                mBackColor = value
                mGrid.ApplyEmptyArea()
            End Set
        End Property
    End Class

    Public Class CellStyleCollection
        Private mEmptyArea As CellStyle

        Friend Sub New(ByVal grid As C1FlexGrid)
            mEmptyArea = New CellStyle(grid)
        End Sub

        ''' <summary>The style of the area past the last row and column.</summary>
        Public ReadOnly Property EmptyArea() As CellStyle
            Get
                Return mEmptyArea
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The grid. Row and column indexes count the fixed (header) rows and columns too.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Friend Const DefaultColWidth As Integer = 85

        Public Event BeforeEdit As RowColEventHandler
        Public Event ValidateEdit As ValidateEditEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event EnterCell As EventHandler

        Private WithEvents mView As New DataGridView
        Private WithEvents mTextEditor As New EditTextBox
        Private WithEvents mComboEditor As New EditComboBox
        Private mEditor As Control
        Private mRows As RowCollection
        Private mCols As ColumnCollection
        Private mStyles As CellStyleCollection
        Private mExtendLastCol As Boolean
        Private mAllowResizing As AllowResizingEnum = AllowResizingEnum.None
        Private mAllowSorting As AllowSortingEnum = AllowSortingEnum.None
        Private mAutoResize As Boolean
        Private mComboList As String = ""
        Private mColumnInfo As String = ""
        Private mStyleInfo As String = ""
        Private mEditRow As Integer = -1
        Private mEditCol As Integer = -1
        Private mFinishing As Boolean
        Private mUpdating As Boolean

        Public Sub New()
            mRows = New RowCollection(Me)
            mCols = New ColumnCollection(Me)
            mStyles = New CellStyleCollection(Me)
            mEditor = mTextEditor

            With mView
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToOrderColumns = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .MultiSelect = False
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .BackgroundColor = mStyles.EmptyArea.BackColor
            End With

            mTextEditor.Visible = False
            mTextEditor.BorderStyle = BorderStyle.None
            ' Multiline only so that the box takes the full cell height.
            mTextEditor.Multiline = True
            mTextEditor.WordWrap = False
            mComboEditor.Visible = False
            mComboEditor.DropDownStyle = ComboBoxStyle.DropDownList
            mView.Controls.Add(mTextEditor)
            mView.Controls.Add(mComboEditor)
            Controls.Add(mView)

            mCols.Count = 10
            mRows.Count = 50
        End Sub

#Region "Cells and layout"

        ''' <summary>
        ''' The value of a cell; row and col count fixed rows and columns.
        ''' </summary>
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return mView.Rows(row).Cells(col).Value
            End Get
            Set(ByVal value As Object)
                mView.Rows(row).Cells(col).Value = value
            End Set
        End Property

        Public ReadOnly Property Rows() As RowCollection
            Get
                Return mRows
            End Get
        End Property

        Public ReadOnly Property Cols() As ColumnCollection
            Get
                Return mCols
            End Get
        End Property

        Public ReadOnly Property Styles() As CellStyleCollection
            Get
                Return mStyles
            End Get
        End Property

        ''' <summary>Empties every cell; the rows and columns stay.</summary>
        Public Sub Clear()
            FinishEdit(False)
            For Each R As DataGridViewRow In mView.Rows
                For Each C As DataGridViewCell In R.Cells
                    C.Value = Nothing
                Next
            Next
        End Sub

        ''' <summary>When True the last column is drawn out to the right edge of the grid.</summary>
        Public Property ExtendLastCol() As Boolean
            Get
                Return mExtendLastCol
            End Get
            Set(ByVal value As Boolean)
                mExtendLastCol = value
                ApplyColWidths()
            End Set
        End Property

        ''' <summary>Sets a column's width to fit the widest text in it.</summary>
        Public Sub AutoSizeCol(ByVal col As Integer)
            Dim W As Integer = 10
            For R As Integer = 0 To mRows.Count - 1
                Dim V As Object = mView.Rows(R).Cells(col).Value
                If V IsNot Nothing Then
                    W = Math.Max(W, TextRenderer.MeasureText(V.ToString(), Font).Width + 8)
                End If
            Next
            mCols(col).mWidth = W
            ApplyColWidths()
        End Sub

        Public Sub AutoSizeCols()
            For C As Integer = 0 To mCols.Count - 1
                AutoSizeCol(C)
            Next
        End Sub

        Public Property AllowResizing() As AllowResizingEnum
            Get
                Return mAllowResizing
            End Get
            Set(ByVal value As AllowResizingEnum)
                mAllowResizing = value
                mView.AllowUserToResizeColumns = (value = AllowResizingEnum.Columns Or value = AllowResizingEnum.Both)
                mView.AllowUserToResizeRows = (value = AllowResizingEnum.Rows Or value = AllowResizingEnum.Both)
            End Set
        End Property

        ''' <summary>Accepted from the designer; this grid never sorts.</summary>
        Public Property AllowSorting() As AllowSortingEnum
            Get
                Return mAllowSorting
            End Get
            Set(ByVal value As AllowSortingEnum)
                mAllowSorting = value
            End Set
        End Property

        ''' <summary>Accepted from the designer; carries no behaviour here.</summary>
        Public Property AutoResize() As Boolean
            Get
                Return mAutoResize
            End Get
            Set(ByVal value As Boolean)
                mAutoResize = value
            End Set
        End Property

        ''' <summary>Designer layout string; accepted and kept, carries no behaviour here.</summary>
        Public Property ColumnInfo() As String
            Get
                Return mColumnInfo
            End Get
            Set(ByVal value As String)
                mColumnInfo = value
            End Set
        End Property

        ''' <summary>Designer style string; accepted and kept, carries no behaviour here.</summary>
        Public Property StyleInfo() As String
            Get
                Return mStyleInfo
            End Get
            Set(ByVal value As String)
                mStyleInfo = value
            End Set
        End Property

        ''' <summary>Brings the view's rows and columns to the counts in Rows and Cols.</summary>
        Friend Sub ApplyShape()
            FinishEdit(False)
            mUpdating = True
            Try
                If mView.ColumnCount <> mCols.Count Then
                    If mCols.Count = 0 Then mView.Rows.Clear()
                    mView.ColumnCount = mCols.Count
                    For Each C As DataGridViewColumn In mView.Columns
                        C.SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End If
                Dim N As Integer = If(mCols.Count = 0, 0, mRows.Count)
                While mView.Rows.Count > N
                    mView.Rows.RemoveAt(mView.Rows.Count - 1)
                End While
                If mView.Rows.Count < N Then mView.Rows.Add(N - mView.Rows.Count)
            Finally
                mUpdating = False
            End Try
            ApplyFixed()
            ApplyRowHeights()
            ApplyColWidths()
        End Sub

        ''' <summary>Shows the fixed rows and columns as headers.</summary>
        Friend Sub ApplyFixed()
            ' Fixed rows and columns are frozen too, so they stay in view while the rest scrolls.
            For I As Integer = 0 To mView.Rows.Count - 1
                SetHeaderStyle(mView.Rows(I).DefaultCellStyle, I < mRows.Fixed)
                mView.Rows(I).Frozen = I < mRows.Fixed
            Next
            For I As Integer = 0 To mView.Columns.Count - 1
                SetHeaderStyle(mView.Columns(I).DefaultCellStyle, I < mCols.Fixed)
                mView.Columns(I).Frozen = I < mCols.Fixed
            Next
        End Sub

        Private Sub SetHeaderStyle(ByVal S As DataGridViewCellStyle, ByVal IsFixed As Boolean)
            If IsFixed Then
                S.BackColor = SystemColors.Control
                S.ForeColor = SystemColors.ControlText
                S.SelectionBackColor = SystemColors.Control
                S.SelectionForeColor = SystemColors.ControlText
            Else
                S.BackColor = Color.Empty
                S.ForeColor = Color.Empty
                S.SelectionBackColor = Color.Empty
                S.SelectionForeColor = Color.Empty
            End If
        End Sub

        Friend Sub ApplyRowHeights()
            For I As Integer = 0 To mView.Rows.Count - 1
                Dim H As Integer = mRows(I).mHeight
                If H < 0 Then H = mRows.DefaultSize
                If H > 1 AndAlso mView.Rows(I).Height <> H Then mView.Rows(I).Height = H
            Next
        End Sub

        ''' <summary>
        ''' Draws each column at its Width; with ExtendLastCol the last one also fills what is left.
        ''' </summary>
        Friend Sub ApplyColWidths()
            Dim N As Integer = mView.Columns.Count
            If N = 0 Then Exit Sub
            mUpdating = True
            Try
                Dim Used As Integer = 0
                For I As Integer = 0 To N - 1
                    Dim W As Integer = mCols(I).Width
                    If I = N - 1 AndAlso mExtendLastCol Then
                        Dim Room As Integer = mView.ClientSize.Width - Used
                        Dim AllRows As Integer = 0
                        For Each R As DataGridViewRow In mView.Rows
                            AllRows += R.Height
                        Next
                        If AllRows > mView.ClientSize.Height Then Room -= SystemInformation.VerticalScrollBarWidth
                        W = Math.Max(W, Room)
                    End If
                    W = Math.Max(W, 2)
                    If mView.Columns(I).Width <> W Then mView.Columns(I).Width = W
                    Used += W
                Next
            Finally
                mUpdating = False
            End Try
        End Sub

        Friend Sub ApplyEmptyArea()
            mView.BackgroundColor = mStyles.EmptyArea.BackColor
        End Sub

        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            mView.DefaultCellStyle.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            ' The view does not move its scroll bars while hidden, so a size set then is laid out now.
            If Visible Then mView.PerformLayout()
        End Sub

        Private Sub mView_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mView.SizeChanged
            ApplyColWidths()
        End Sub

        Private Sub mView_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles mView.ColumnWidthChanged
            ' A user drag sets the column's Width.
            If mUpdating Then Exit Sub
            mCols(e.Column.Index).mWidth = e.Column.Width
            ApplyColWidths()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ApplyColWidths()
        End Sub

#End Region

#Region "Current cell and editing"

        ''' <summary>Row of the current cell, or -1.</summary>
        Public ReadOnly Property RowSel() As Integer
            Get
                If mView.CurrentCell Is Nothing Then Return -1
                Return mView.CurrentCell.RowIndex
            End Get
        End Property

        ''' <summary>Column of the current cell, or -1.</summary>
        Public ReadOnly Property ColSel() As Integer
            Get
                If mView.CurrentCell Is Nothing Then Return -1
                Return mView.CurrentCell.ColumnIndex
            End Get
        End Property

        ''' <summary>
        ''' Choices ("a|b|c") for the next edit's drop-down list; empty means a free text edit.
        ''' </summary>
        Public Property ComboList() As String
            Get
                Return mComboList
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mComboList = value
            End Set
        End Property

        ''' <summary>
        ''' The cell editor. During ValidateEdit its Text is the text being committed.
        ''' </summary>
        Public ReadOnly Property Editor() As Control
            Get
                Return mEditor
            End Get
        End Property

        ''' <summary>Opens the editor on the current cell.</summary>
        Public Sub StartEditing()
            OpenEditor(RowSel, ColSel, Nothing)
        End Sub

        ''' <summary>
        ''' Raises BeforeEdit and, unless it is cancelled, shows the editor on the cell. Typed is the
        ''' character that started the edit, or Nothing to start from the cell's text.
        ''' </summary>
        Private Sub OpenEditor(ByVal row As Integer, ByVal col As Integer, ByVal Typed As String)
            If mFinishing Then Exit Sub
            If row = mEditRow And col = mEditCol Then Exit Sub
            FinishEdit(True)
            If row < mRows.Fixed Or col < mCols.Fixed Or row >= mRows.Count Or col >= mCols.Count Then Exit Sub

            Dim e As New RowColEventArgs(row, col)
            RaiseEvent BeforeEdit(Me, e)
            If e.Cancel Then Exit Sub
            If row >= mRows.Count Or col >= mCols.Count Then Exit Sub

            Dim Current As String = ""
            If Item(row, col) IsNot Nothing Then Current = Item(row, col).ToString()

            If mComboList <> "" Then
                mComboEditor.Items.Clear()
                mComboEditor.Items.AddRange(mComboList.Split("|"c))
                mComboEditor.SelectedIndex = mComboEditor.Items.IndexOf(Current)
                mEditor = mComboEditor
            Else
                If Typed Is Nothing Then
                    mTextEditor.Text = Current
                    mTextEditor.SelectAll()
                Else
                    mTextEditor.Text = Typed
                    mTextEditor.SelectionStart = Typed.Length
                End If
                mEditor = mTextEditor
            End If

            mEditRow = row
            mEditCol = col
            Dim Rect As Rectangle = mView.GetCellDisplayRectangle(col, row, False)
            mEditor.Bounds = New Rectangle(Rect.X, Rect.Y, Math.Max(Rect.Width - 1, 10), Math.Max(Rect.Height - 1, 10))
            mEditor.Visible = True
            mEditor.BringToFront()
            mEditor.Focus()
            If mEditor Is mComboEditor AndAlso mComboEditor.IsHandleCreated AndAlso mComboEditor.Visible Then
                mComboEditor.DroppedDown = True
            End If
        End Sub

        ''' <summary>
        ''' Ends the open edit. On commit ValidateEdit runs with Editor.Text as the new text; unless it
        ''' cancels, that text goes into the cell and AfterEdit follows.
        ''' </summary>
        Private Sub FinishEdit(ByVal Commit As Boolean)
            If mEditRow < 0 Or mFinishing Then Exit Sub
            Dim Row As Integer = mEditRow
            Dim Col As Integer = mEditCol
            Dim Stored As Boolean = False
            mFinishing = True
            Try
                If Commit Then
                    Dim e As New ValidateEditEventArgs(Row, Col)
                    RaiseEvent ValidateEdit(Me, e)
                    If Not e.Cancel AndAlso Row < mRows.Count AndAlso Col < mCols.Count Then
                        Item(Row, Col) = mEditor.Text
                        Stored = True
                    End If
                End If
                mEditRow = -1
                mEditCol = -1
                If mEditor.ContainsFocus Then mView.Focus()
                mEditor.Visible = False
                mEditor = mTextEditor
            Finally
                mFinishing = False
            End Try
            If Stored Then RaiseEvent AfterEdit(Me, New RowColEventArgs(Row, Col))
        End Sub

        Private Sub mView_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mView.CurrentCellChanged
            If mUpdating Or mView.CurrentCell Is Nothing Then Exit Sub
            RaiseEvent EnterCell(Me, EventArgs.Empty)
        End Sub

        Private Sub mView_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mView.CellDoubleClick
            If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then OpenEditor(e.RowIndex, e.ColumnIndex, Nothing)
        End Sub

        Private Sub mView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mView.KeyDown
            If e.KeyCode = Keys.F2 Then
                e.Handled = True
                StartEditing()
            End If
        End Sub

        Private Sub mView_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mView.KeyPress
            ' Typing a character starts an edit that begins with that character.
            If Char.IsControl(e.KeyChar) Then Exit Sub
            e.Handled = True
            OpenEditor(RowSel, ColSel, e.KeyChar.ToString())
        End Sub

        Private Sub mView_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles mView.Scroll
            FinishEdit(True)
        End Sub

        Private Sub mTextEditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mTextEditor.KeyDown, mComboEditor.KeyDown
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                FinishEdit(True)
            ElseIf e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                FinishEdit(False)
            End If
        End Sub

        Private Sub mTextEditor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mTextEditor.LostFocus, mComboEditor.LostFocus
            If sender Is mEditor AndAlso Not mComboEditor.DroppedDown Then FinishEdit(True)
        End Sub

        Private Sub mComboEditor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles mComboEditor.SelectionChangeCommitted
            ' Picking a choice from the list commits it.
            If mComboEditor.Visible Then FinishEdit(True)
        End Sub

        ''' <summary>Text editor that keeps Enter and Escape for itself.</summary>
        Private Class EditTextBox
            Inherits TextBox

            Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
                If keyData = Keys.Enter Or keyData = Keys.Escape Then Return True
                Return MyBase.IsInputKey(keyData)
            End Function
        End Class

        ''' <summary>Drop-down editor that keeps Enter and Escape for itself.</summary>
        Private Class EditComboBox
            Inherits ComboBox

            Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
                If keyData = Keys.Enter Or keyData = Keys.Escape Then Return True
                Return MyBase.IsInputKey(keyData)
            End Function
        End Class

#End Region

    End Class

End Namespace
