' Stand-in for the Janus GridEX grid (a commercial control that no package registry serves).
' It holds only the members that frmcumulative uses, and does their work on a DataGridView:
' binding to a DataSet table, columns with captions, formats, alignment, sums and header images,
' grouping (rows ordered by the group columns under a header row per group value), a total row,
' frozen columns, a row cursor over the data rows, and a PrintDocument that prints the grid.
Imports System.Drawing.Printing

Namespace Janus.Windows.GridEX

    ''' <summary>
    ''' Only False and True are here, while the Janus InheritableBoolean also has Default, which
    ''' takes the setting from the parent level; code that sets or compares Default has nothing to
    ''' match in this stub.
    ''' </summary>
    Public Enum InheritableBoolean
        [False]
        [True]
    End Enum

    Public Enum ButtonAppearance
        [Default]
    End Enum

    Public Enum EnterKeyBehavior
        NextCell
    End Enum

    Public Enum GroupMode
        Collapsed
    End Enum

    Public Enum GroupRowVisualStyle
        Outlook
    End Enum

    Public Enum GroupTotals
        [True]
    End Enum

    Public Enum VisualStyle
        Office2003
    End Enum

    Public Enum SelectionMode
        MultipleSelection
    End Enum

    ''' <summary>
    ''' This stub has only None and Sum, while Janus also offers Count, Average, Min and Max among
    ''' others.
    ''' </summary>
    Public Enum AggregateFunction
        None
        Sum
    End Enum

    Public Enum TextAlignment
        Near
        Far
    End Enum

    Public Class RowLoadEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Row is the bound DataRowView in this stub, while in Janus it is a GridEXRow that carries
        ''' its cells, row type and row style.
        ''' </summary>
        Public ReadOnly Row As DataRowView
        Public Sub New(ByVal aRow As DataRowView)
            Row = aRow
        End Sub
    End Class

    Public Class GridEXFormatStyle
        Private pBackColor As Color = Color.Empty
        Private pFontBold As TriState = TriState.UseDefault
        Friend Grid As GridEX

        Public Property BackColor() As Color
            Get
                Return pBackColor
            End Get
            Set(ByVal Value As Color)
                pBackColor = Value
                If Grid IsNot Nothing Then Grid.Rebuild()
            End Set
        End Property

        Public Property FontBold() As TriState
            Get
                Return pFontBold
            End Get
            Set(ByVal Value As TriState)
                pFontBold = Value
                If Grid IsNot Nothing Then Grid.Rebuild()
            End Set
        End Property

        Public Sub ResetBackColor()
            BackColor = Color.Empty
        End Sub
    End Class

    Public Class GridEXEditorsControlStyle
        Public Property ButtonAppearance As ButtonAppearance
    End Class

    Public Class GridEXColumn
        Private pCaption As String
        Private pWidth As Integer = 100
        Private pFormatString As String = ""
        Private pTextAlignment As TextAlignment = TextAlignment.Near
        Private pAggregateFunction As AggregateFunction = AggregateFunction.None
        Private pImage As Image
        Public ReadOnly Key As String
        Public ReadOnly CellStyle As New GridEXFormatStyle
        Friend Grid As GridEX

        Friend Sub New(ByVal aGrid As GridEX, ByVal aKey As String)
            Grid = aGrid
            Key = aKey
            pCaption = aKey
            CellStyle.Grid = aGrid
        End Sub

        Public Property Caption() As String
            Get
                Return pCaption
            End Get
            Set(ByVal Value As String)
                pCaption = Value
                Grid.Rebuild()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return pWidth
            End Get
            Set(ByVal Value As Integer)
                pWidth = Value
                Grid.Rebuild()
            End Set
        End Property

        Public Property FormatString() As String
            Get
                Return pFormatString
            End Get
            Set(ByVal Value As String)
                pFormatString = Value
                Grid.Rebuild()
            End Set
        End Property

        Public Property TextAlignment() As TextAlignment
            Get
                Return pTextAlignment
            End Get
            Set(ByVal Value As TextAlignment)
                pTextAlignment = Value
                Grid.Rebuild()
            End Set
        End Property

        Public Property AggregateFunction() As AggregateFunction
            Get
                Return pAggregateFunction
            End Get
            Set(ByVal Value As AggregateFunction)
                pAggregateFunction = Value
                Grid.Rebuild()
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return pImage
            End Get
            Set(ByVal Value As Image)
                pImage = Value
                Grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class GridEXColumnCollection
        Inherits List(Of GridEXColumn)

        Default Public Overloads ReadOnly Property Item(ByVal aKey As String) As GridEXColumn
            Get
                Return Find(Function(c) c.Key = aKey)
            End Get
        End Property
    End Class

    Public Class GridEXGroup
        Public ReadOnly Column As GridEXColumn
        Public ReadOnly SortOrder As SortOrder
        Public Expanded As Boolean

        Public Sub New(ByVal aColumn As GridEXColumn, ByVal aSortOrder As SortOrder)
            Column = aColumn
            SortOrder = aSortOrder
        End Sub

        ''' <summary>
        ''' In this stub Expand only sets the flag, and every group shows its rows at all times; in
        ''' Janus a collapsed group hides its rows until it is expanded.
        ''' </summary>
        Public Sub Expand()
            Expanded = True
        End Sub
    End Class

    Public Class GridEXGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridEXGroup)
        Friend Grid As GridEX

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridEXGroup)
            MyBase.InsertItem(index, item)
            Grid.Rebuild()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Grid.Rebuild()
        End Sub
    End Class

    Public Class GridEXTable
        Public ReadOnly Columns As New GridEXColumnCollection
        Public ReadOnly Groups As New GridEXGroupCollection
        Public ReadOnly GroupRowFormatStyle As New GridEXFormatStyle
        Private pGrid As GridEX

        Friend Sub New(ByVal aGrid As GridEX)
            pGrid = aGrid
            Groups.Grid = aGrid
            GroupRowFormatStyle.Grid = aGrid
        End Sub

        Public Property RowHeight() As Integer
            Get
                Return pGrid.RowTemplate.Height
            End Get
            Set(ByVal Value As Integer)
                pGrid.RowTemplate.Height = Value
                pGrid.Rebuild()
            End Set
        End Property
    End Class

    Public Class GridEX
        Inherits DataGridView

        Public Event FormattingRow As EventHandler(Of RowLoadEventArgs)

        Private pDataSource As Object
        Private pDataMember As String = ""
        Private pRootTable As GridEXTable
        Private pTotalRow As InheritableBoolean = InheritableBoolean.False
        Private pHideColumnsWhenGrouped As InheritableBoolean = InheritableBoolean.False
        Private pFrozenColumns As Integer
        Private pSelectionMode As SelectionMode
        Private pBuilding As Boolean
        ' The data rows in display order, and the grid row that shows each of them.
        Private pRows As New List(Of DataRowView)
        Private pGridRowOf As New List(Of Integer)
        Private pPosition As Integer

        Public ReadOnly EditorsControlStyle As New GridEXEditorsControlStyle
        Public ReadOnly GroupRowFormatStyle As New GridEXFormatStyle
        ''' <summary>
        ''' EnterKeyBehavior through GroupByBoxInfoText are only stored in this stub and change
        ''' nothing on screen; in Janus they set the grid's look and behaviour: VisualStyle restyles
        ''' it, RecordNavigator shows a navigation bar and GroupTotals adds total rows under each
        ''' group.
        ''' </summary>
        Public Property EnterKeyBehavior As EnterKeyBehavior
        Public Property GroupIndent As Integer
        Public Property GroupMode As GroupMode
        Public Property GroupRowVisualStyle As GroupRowVisualStyle
        Public Property GroupTotals As GroupTotals
        Public Property Indent As Integer
        Public Property RecordNavigator As Boolean
        Public Property TableSpacing As Integer
        Public Property TreeLineColor As Color
        Public Property VisualStyle As VisualStyle
        Public Property GroupByBoxInfoText As String

        Public Sub New()
            MyBase.New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            pRootTable = New GridEXTable(Me)
            GroupRowFormatStyle.Grid = Me
        End Sub

        Public ReadOnly Property RootTable() As GridEXTable
            Get
                Return pRootTable
            End Get
        End Property

        Public Shadows Property DataSource() As Object
            Get
                Return pDataSource
            End Get
            Set(ByVal Value As Object)
                ' In this stub, setting the source only stores it, and nothing new shows until
                ' RetrieveStructure or another change reaches Rebuild; Janus rebinds as soon as
                ' DataSource changes.
                pDataSource = Value
            End Set
        End Property

        Public Shadows Property DataMember() As String
            Get
                Return pDataMember
            End Get
            Set(ByVal Value As String)
                pDataMember = Value
            End Set
        End Property

        Public Property GridLineColor() As Color
            Get
                Return GridColor
            End Get
            Set(ByVal Value As Color)
                GridColor = Value
            End Set
        End Property

        Public Property AllowEdit() As InheritableBoolean
            Get
                Return IIf(Me.ReadOnly, InheritableBoolean.False, InheritableBoolean.True)
            End Get
            Set(ByVal Value As InheritableBoolean)
                Me.ReadOnly = (Value = InheritableBoolean.False)
            End Set
        End Property

        Public Property AlternatingColors() As Boolean
            Get
                Return Not AlternatingRowsDefaultCellStyle.BackColor.IsEmpty
            End Get
            Set(ByVal Value As Boolean)
                AlternatingRowsDefaultCellStyle.BackColor = IIf(Value, Color.FromArgb(235, 241, 250), Color.Empty)
            End Set
        End Property

        Public Property RowHeaders() As InheritableBoolean
            Get
                Return IIf(RowHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(ByVal Value As InheritableBoolean)
                RowHeadersVisible = (Value = InheritableBoolean.True)
            End Set
        End Property

        Public Shadows Property SelectionMode() As SelectionMode
            Get
                Return pSelectionMode
            End Get
            Set(ByVal Value As SelectionMode)
                pSelectionMode = Value
                MultiSelect = (Value = SelectionMode.MultipleSelection)
                MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End Set
        End Property

        Public Property HideColumnsWhenGrouped() As InheritableBoolean
            Get
                Return pHideColumnsWhenGrouped
            End Get
            Set(ByVal Value As InheritableBoolean)
                pHideColumnsWhenGrouped = Value
                Rebuild()
            End Set
        End Property

        Public Property TotalRow() As InheritableBoolean
            Get
                Return pTotalRow
            End Get
            Set(ByVal Value As InheritableBoolean)
                pTotalRow = Value
                Rebuild()
            End Set
        End Property

        Public Property FrozenColumns() As Integer
            Get
                Return pFrozenColumns
            End Get
            Set(ByVal Value As Integer)
                pFrozenColumns = Value
                Rebuild()
            End Set
        End Property

        Private ReadOnly Property BoundTable() As DataTable
            Get
                If TypeOf pDataSource Is DataSet AndAlso CType(pDataSource, DataSet).Tables.Contains(pDataMember) Then
                    Return CType(pDataSource, DataSet).Tables(pDataMember)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>Makes the root table's columns from the bound table; groups are dropped.</summary>
        Public Sub RetrieveStructure()
            pRootTable = New GridEXTable(Me)
            Dim aTable As DataTable = BoundTable
            If aTable IsNot Nothing Then
                For Each aColumn As DataColumn In aTable.Columns
                    pRootTable.Columns.Add(New GridEXColumn(Me, aColumn.ColumnName))
                Next
            End If
            Rebuild()
        End Sub

        Public Sub ClearStructure()
            pRootTable = New GridEXTable(Me)
            Rebuild()
        End Sub

        Private Function IsHidden(ByVal aColumn As GridEXColumn) As Boolean
            If pHideColumnsWhenGrouped <> InheritableBoolean.True Then Return False
            For Each aGroup As GridEXGroup In pRootTable.Groups
                If aGroup.Column Is aColumn Then Return True
            Next
            Return False
        End Function

        ''' <summary>Shows the bound rows again under the current columns, groups and total row.</summary>
        Friend Sub Rebuild()
            If pBuilding Then Return
            pBuilding = True
            Try
                Rows.Clear()
                Columns.Clear()
                pRows.Clear()
                pGridRowOf.Clear()
                pPosition = 0
                Dim aTable As DataTable = BoundTable
                If aTable Is Nothing OrElse pRootTable.Columns.Count = 0 Then Return
                Dim aColumns As GridEXColumnCollection = pRootTable.Columns
                Dim i As Integer
                Dim aVisibleCount As Integer = 0
                For Each aCol As GridEXColumn In aColumns
                    Dim aGridColumn As New DataGridViewTextBoxColumn
                    aGridColumn.HeaderText = aCol.Caption
                    aGridColumn.Name = aCol.Key
                    aGridColumn.Width = Math.Max(aCol.Width, 5)
                    aGridColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                    aGridColumn.DefaultCellStyle.Format = aCol.FormatString
                    aGridColumn.DefaultCellStyle.Alignment = IIf(aCol.TextAlignment = TextAlignment.Far, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft)
                    aGridColumn.DefaultCellStyle.BackColor = aCol.CellStyle.BackColor
                    If aCol.CellStyle.FontBold = TriState.True Then aGridColumn.DefaultCellStyle.Font = New Font(Font, FontStyle.Bold)
                    aGridColumn.Visible = Not IsHidden(aCol)
                    Columns.Add(aGridColumn)
                    If aGridColumn.Visible Then
                        aVisibleCount += 1
                        aGridColumn.Frozen = aVisibleCount <= pFrozenColumns
                    End If
                Next

                ' The data rows, ordered by the group columns.
                Dim aSort As String = ""
                For Each aGroup As GridEXGroup In pRootTable.Groups
                    If aSort <> "" Then aSort &= ", "
                    aSort &= "[" & aGroup.Column.Key & "]" & IIf(aGroup.SortOrder = SortOrder.Descending, " DESC", " ASC")
                Next
                Dim aView As New DataView(aTable, "", aSort, DataViewRowState.CurrentRows)
                Dim aPrevious() As Object = Nothing
                For Each aRow As DataRowView In aView
                    ' A header row for each group whose value changes here.
                    For g As Integer = 0 To pRootTable.Groups.Count - 1
                        Dim aKey As String = pRootTable.Groups(g).Column.Key
                        If aPrevious Is Nothing OrElse Not Object.Equals(aPrevious(g), aRow(aKey)) Then
                            AddGroupRow(g, pRootTable.Groups(g).Column.Caption & ": " & aRow(aKey).ToString)
                            If aPrevious IsNot Nothing Then
                                For h As Integer = g + 1 To aPrevious.Length - 1
                                    aPrevious(h) = Nothing
                                Next
                            End If
                        End If
                    Next
                    aPrevious = New Object(pRootTable.Groups.Count - 1) {}
                    For g As Integer = 0 To pRootTable.Groups.Count - 1
                        aPrevious(g) = aRow(pRootTable.Groups(g).Column.Key)
                    Next
                    Dim aValues(aColumns.Count - 1) As Object
                    For i = 0 To aColumns.Count - 1
                        aValues(i) = aRow(aColumns(i).Key)
                    Next
                    pGridRowOf.Add(Rows.Add(aValues))
                    pRows.Add(aRow)
                    ' In this stub FormattingRow fires once for each data row at each rebuild,
                    ' right after the row is added, and never for group or total rows; Janus
                    ' raises it for group rows as well.
                    RaiseEvent FormattingRow(Me, New RowLoadEventArgs(aRow))
                Next

                If pTotalRow = InheritableBoolean.True Then
                    Dim aTotals(aColumns.Count - 1) As Object
                    For i = 0 To aColumns.Count - 1
                        If aColumns(i).AggregateFunction = AggregateFunction.Sum Then
                            Dim aSum As Decimal = 0
                            For Each aRow As DataRowView In pRows
                                If Not IsDBNull(aRow(aColumns(i).Key)) Then aSum += CDec(aRow(aColumns(i).Key))
                            Next
                            aTotals(i) = aSum
                        End If
                    Next
                    Dim aIndex As Integer = Rows.Add(aTotals)
                    Rows(aIndex).DefaultCellStyle.Font = New Font(Font, FontStyle.Bold)
                    Rows(aIndex).DefaultCellStyle.BackColor = Color.LightYellow
                End If
            Finally
                pBuilding = False
            End Try
        End Sub

        Private Sub AddGroupRow(ByVal aLevel As Integer, ByVal aText As String)
            Dim aIndex As Integer = Rows.Add()
            Dim aRow As DataGridViewRow = Rows(aIndex)
            For Each aCell As DataGridViewCell In aRow.Cells
                If aCell.OwningColumn.Visible Then
                    aCell.Value = New String(" "c, aLevel * 4) & aText
                    aCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Exit For
                End If
            Next
            If Not GroupRowFormatStyle.BackColor.IsEmpty Then aRow.DefaultCellStyle.BackColor = GroupRowFormatStyle.BackColor
            If pRootTable.GroupRowFormatStyle.FontBold = TriState.True Then aRow.DefaultCellStyle.Font = New Font(Font, FontStyle.Bold)
        End Sub

        Public Sub AutoSizeColumns()
            AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            pBuilding = True
            For Each aCol As GridEXColumn In pRootTable.Columns
                If Columns.Contains(aCol.Key) Then aCol.Width = Columns(aCol.Key).Width
            Next
            pBuilding = False
        End Sub

        Public Shadows ReadOnly Property RowCount() As Integer
            Get
                Return pRows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            pPosition = 0
        End Sub

        Public Sub MoveNext()
            If pPosition < pRows.Count Then pPosition += 1
        End Sub

        Public Function GetValue(ByVal aColumnIndex As Integer) As Object
            Return pRows(pPosition)(pRootTable.Columns(aColumnIndex).Key)
        End Function

        ''' <summary>Writes the value into the bound row under the cursor and into its cell.</summary>
        Public Sub SetValue(ByVal aColumnIndex As Integer, ByVal aValue As Object)
            pRows(pPosition)(pRootTable.Columns(aColumnIndex).Key) = aValue
            Rows(pGridRowOf(pPosition)).Cells(aColumnIndex).Value = aValue
        End Sub

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex < pRootTable.Columns.Count Then
                Dim aImage As Image = pRootTable.Columns(e.ColumnIndex).Image
                If aImage IsNot Nothing Then
                    e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                    Dim aSize As Integer = Math.Min(e.CellBounds.Height - 4, 16)
                    e.Graphics.DrawImage(aImage, e.CellBounds.Left + 2, e.CellBounds.Top + 2, aSize, aSize)
                    e.Handled = True
                End If
            End If
        End Sub
    End Class

    ''' <summary>Prints the grid's shown columns and rows, as many pages as they need.</summary>
    Public Class GridEXPrintDocument
        Inherits PrintDocument

        Public Property GridEX As GridEX
        Private pNextRow As Integer

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            pNextRow = 0
        End Sub

        ''' <summary>A landscape page as a paper of swapped sides (Mono's preview draws the paper as given).</summary>
        Protected Overrides Sub OnQueryPageSettings(ByVal e As QueryPageSettingsEventArgs)
            MyBase.OnQueryPageSettings(e)
            Dim aPaper As PaperSize = e.PageSettings.PaperSize
            If e.PageSettings.Landscape AndAlso aPaper.Width < aPaper.Height Then
                e.PageSettings.PaperSize = New PaperSize(aPaper.PaperName, aPaper.Height, aPaper.Width)
                e.PageSettings.Landscape = False
            End If
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim aColumns As New List(Of DataGridViewColumn)
            Dim aTotalWidth As Integer = 0
            For Each aCol As DataGridViewColumn In GridEX.Columns
                If aCol.Visible Then
                    aColumns.Add(aCol)
                    aTotalWidth += aCol.Width
                End If
            Next
            Dim aBounds As Rectangle = e.MarginBounds
            Dim aScale As Single = IIf(aTotalWidth > aBounds.Width, aBounds.Width / Math.Max(aTotalWidth, 1), 1.0F)
            Dim aRightToLeft As Boolean = (GridEX.RightToLeft = RightToLeft.Yes)
            Dim aFont As Font = GridEX.Font
            Dim aBold As New Font(aFont, FontStyle.Bold)
            Dim aHeight As Single = aFont.GetHeight(e.Graphics) + 6
            Dim aFormat As New StringFormat
            aFormat.Trimming = StringTrimming.EllipsisCharacter
            aFormat.FormatFlags = StringFormatFlags.NoWrap
            If aRightToLeft Then aFormat.FormatFlags = aFormat.FormatFlags Or StringFormatFlags.DirectionRightToLeft
            Dim y As Single = aBounds.Top

            ' One line of cells: the captions when aRow is Nothing, else that grid row.
            Dim PrintLine As Action(Of DataGridViewRow, Font) =
                Sub(aRow As DataGridViewRow, aLineFont As Font)
                    Dim x As Single = IIf(aRightToLeft, aBounds.Right, aBounds.Left)
                    For Each aCol As DataGridViewColumn In aColumns
                        Dim w As Single = aCol.Width * aScale
                        If aRightToLeft Then x -= w
                        Dim aCell As New RectangleF(x, y, w, aHeight)
                        e.Graphics.DrawRectangle(Pens.Gray, aCell.X, aCell.Y, aCell.Width, aCell.Height)
                        Dim aText As String
                        If aRow Is Nothing Then
                            aText = aCol.HeaderText
                        Else
                            aText = aRow.Cells(aCol.Index).FormattedValue.ToString
                        End If
                        aCell.Inflate(-2, -2)
                        e.Graphics.DrawString(aText, aLineFont, Brushes.Black, aCell, aFormat)
                        If Not aRightToLeft Then x += w
                    Next
                    y += aHeight
                End Sub

            PrintLine(Nothing, aBold)
            While pNextRow < GridEX.Rows.Count AndAlso y + aHeight <= aBounds.Bottom
                Dim aRow As DataGridViewRow = GridEX.Rows(pNextRow)
                PrintLine(aRow, IIf(aRow.DefaultCellStyle.Font Is Nothing, aFont, aRow.DefaultCellStyle.Font))
                pNextRow += 1
            End While
            e.HasMorePages = pNextRow < GridEX.Rows.Count
        End Sub
    End Class

End Namespace
