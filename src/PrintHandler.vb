Imports System.Drawing.Printing

Namespace Global.Rpt.UI.Win.Classes

    ''' <summary>
    ''' Page setup and a print preview of the first table's DefaultView rows (the callers set its
    ''' filter) under a title, in the visible column styles of a DataGrid (header text, width).
    ''' </summary>
    Public Class PrintHandler

        ''' <summary>
        ''' Rows come from this table's DefaultView at print time, so the filter and sort the
        ''' callers set on it decide which rows print and in what order.
        ''' </summary>
        Private pTable As DataTable
        Private pColumns As New List(Of DataGridColumnStyle)
        Private pTitle As String
        Private pFont As Font
        Private pTitleFont As Font
        ''' <summary>
        ''' Index in the DefaultView of the next row to print; it carries over from one PrintPage
        ''' call to the next, so each page goes on where the last one stopped.
        ''' </summary>
        Private pNextRow As Integer
        Private WithEvents pDocument As New PrintDocument

        ''' <summary>
        ''' aCompanySystemID is the alert's system, which the page does not show; aLandscape turns the
        ''' pages sideways.
        ''' </summary>
        Public Sub New(ByVal aDataSet As DataSet, ByVal aDataGrid As DataGrid, ByVal aCompanySystemID As Integer, ByVal aTitle As String, ByVal aFontName As String, ByVal aTitleFontName As String, ByVal aLandscape As Boolean)
            pTable = aDataSet.Tables(0)
            pTitle = aTitle
            pFont = New Font(aFontName, 9)
            pTitleFont = New Font(aTitleFontName, 14, FontStyle.Bold)
            pDocument.DocumentName = aTitle
            pDocument.DefaultPageSettings.Landscape = aLandscape
            If aDataGrid.TableStyles.Count > 0 Then
                ' Only the last table style's columns are taken; a grid with no table style leaves
                ' pColumns empty, so the pages get the title but no cells.
                For Each aStyle As DataGridColumnStyle In aDataGrid.TableStyles(aDataGrid.TableStyles.Count - 1).GridColumnStyles
                    ' A zero width marks a hidden column, and a mapping name that is not in the
                    ' table would make the row lookup in PrintLine throw, so such styles are left
                    ' out.
                    If aStyle.Width > 0 AndAlso pTable.Columns.Contains(aStyle.MappingName) Then pColumns.Add(aStyle)
                Next
            End If
        End Sub

        ''' <summary>Shows the page setup dialog when aShow is True.</summary>
        Public Sub PageSetupDialog(ByVal aShow As Boolean)
            If Not aShow Then Return
            Using aDialog As New System.Windows.Forms.PageSetupDialog
                ' The dialog edits pDocument's DefaultPageSettings, so the paper, margins and
                ' orientation chosen here apply to the next preview.
                aDialog.Document = pDocument
                aDialog.ShowDialog()
            End Using
        End Sub

        Public Sub PrintPreview()
            Using aDialog As New PrintPreviewDialog
                aDialog.Document = pDocument
                aDialog.WindowState = FormWindowState.Maximized
                ' Showing the preview runs the document: BeginPrint first, then PrintPage until
                ' HasMorePages is False.
                aDialog.ShowDialog()
            End Using
        End Sub

        Private Sub pDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles pDocument.BeginPrint
            ' Each run, such as printing again from the preview window, starts from the first row
            ' again.
            pNextRow = 0
        End Sub

        Private Sub pDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles pDocument.PrintPage
            Dim aBounds As Rectangle = e.MarginBounds
            Dim aFormat As New StringFormat(StringFormatFlags.DirectionRightToLeft Or StringFormatFlags.NoWrap)
            aFormat.Trimming = StringTrimming.EllipsisCharacter
            Dim aTitleFormat As New StringFormat(aFormat)
            aTitleFormat.Alignment = StringAlignment.Center
            Dim y As Single = aBounds.Top
            e.Graphics.DrawString(pTitle, pTitleFont, Brushes.Black, New RectangleF(aBounds.Left, y, aBounds.Width, pTitleFont.GetHeight(e.Graphics) + 4), aTitleFormat)
            y += pTitleFont.GetHeight(e.Graphics) + 12

            Dim aTotalWidth As Integer = 0
            For Each aStyle As DataGridColumnStyle In pColumns
                aTotalWidth += aStyle.Width
            Next
            Dim aScale As Single = 1
            ' Columns shrink to fit but never grow: widths 300 and 500 (800 in all) in a 650-wide
            ' margin give a scale of 0.8125, so 243.75 and 406.25.
            If aTotalWidth > aBounds.Width Then aScale = aBounds.Width / aTotalWidth
            Dim aHeight As Single = pFont.GetHeight(e.Graphics) + 6
            Dim aView As DataView = pTable.DefaultView

            ' The columns run from the right edge, as on the right-to-left screen; row -1 is the
            ' header line, printed on every page.
            Dim PrintLine As Action(Of Integer) =
                Sub(aRow As Integer)
                    ' Each column first steps x left by its width, so the first style lands
                    ' against the right margin.
                    Dim x As Single = aBounds.Right
                    For Each aStyle As DataGridColumnStyle In pColumns
                        Dim w As Single = aStyle.Width * aScale
                        x -= w
                        Dim aText As String = aStyle.HeaderText
                        ' A DBNull cell prints as empty text.
                        If aRow >= 0 Then aText = aView(aRow)(aStyle.MappingName).ToString
                        e.Graphics.DrawRectangle(Pens.Gray, x, y, w, aHeight)
                        e.Graphics.DrawString(aText, pFont, Brushes.Black, New RectangleF(x + 2, y + 3, w - 4, aHeight - 4), aFormat)
                    Next
                    y += aHeight
                End Sub
            PrintLine(-1)
            ' A row is drawn only if it ends above the bottom margin.
            While pNextRow < aView.Count AndAlso y + aHeight <= aBounds.Bottom
                PrintLine(pNextRow)
                pNextRow += 1
            End While
            ' True makes the document raise PrintPage again, and the next page repeats the title
            ' and header before going on from pNextRow.
            e.HasMorePages = pNextRow < aView.Count
        End Sub

    End Class

End Namespace
