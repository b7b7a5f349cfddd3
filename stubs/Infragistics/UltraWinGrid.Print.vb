' Stand-in for the control suite's grid namespace (Infragistics.Win.UltraWinGrid), part 4: the
' grid print document. Prints the grid's shown rows and visible columns as a table, with a header
' and footer text on each page.

Imports System.Drawing.Printing
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>Header or footer of a printed page.</summary>
    Public Class PageSection
        ''' <summary>
        ''' In this stub only the Bold setting of the section's Appearance is read when the section
        ''' is drawn, and a fixed 9-point system font is used. The real print document also applies
        ''' the other appearance settings, such as font name, size and colours.
        ''' </summary>
        Public Property TextLeft As String = ""
        Public Property TextCenter As String = ""
        Public Property TextRight As String = ""
        Public Property Appearance As New Appearance
        Public Property BorderStyle As UIElementBorderStyle
    End Class

    Public Class UltraGridPrintDocument
        Inherits PrintDocument

        Private ReadOnly _header As New PageSection
        Private ReadOnly _footer As New PageSection
        Private _rows As List(Of UltraGridRow)
        Private _next As Integer
        Private _page As Integer

        Public Property Grid As UltraGrid

        ''' <summary>Number of pages the width is squeezed into (0 = no squeezing).</summary>
        Public Property FitWidthToPages As Integer

        Public ReadOnly Property Header As PageSection
            Get
                Return _header
            End Get
        End Property

        Public ReadOnly Property Footer As PageSection
            Get
                Return _footer
            End Get
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _rows = If(Grid Is Nothing, New List(Of UltraGridRow), Grid.FlattenRows())
            _next = 0
            _page = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            _page += 1
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = e.MarginBounds
            Dim y As Single = area.Top
            y = DrawSection(g, _header, area, y, False)
            Dim cols As List(Of UltraGridColumn) = If(Grid Is Nothing OrElse Grid.DisplayLayout.Bands.Count = 0,
                New List(Of UltraGridColumn), UltraGridBase.VisibleColumns(Grid.DisplayLayout.Bands(0)))
            Dim total As Single = cols.Sum(Function(c) CSng(Math.Max(c.Width, 5)))
            Dim scale As Single = 1
            ' Any positive FitWidthToPages squeezes the whole table into a single page width here.
            ' The real grid spreads the width over that many pages. A zero value still shrinks the
            ' columns to one page when they are wider than the margins.
            If total > 0 AndAlso (FitWidthToPages > 0 OrElse total > area.Width) Then scale = area.Width / total
            Using font As New Font(If(Grid IsNot Nothing, Grid.Font, SystemFonts.DefaultFont).FontFamily, 8)
                Using bold As New Font(font, FontStyle.Bold)
                    Dim lineH As Single = font.GetHeight(g) + 4
                    Dim footerH As Single = lineH * 2
                    ' Column captions
                    Dim x As Single = area.Left
                    For Each c As UltraGridColumn In cols
                        Dim w As Single = Math.Max(c.Width, 5) * scale
                        g.FillRectangle(Brushes.Gainsboro, x, y, w, lineH)
                        g.DrawRectangle(Pens.Gray, x, y, w, lineH)
                        g.DrawString(c.Header.Caption, bold, Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineH - 2))
                        x += w
                    Next
                    y += lineH
                    ' Rows
                    While _next < _rows.Count AndAlso y + lineH <= area.Bottom - footerH
                        Dim row As UltraGridRow = _rows(_next)
                        x = area.Left
                        ' Only band 0 supplies the column captions and widths, so child-band rows
                        ' are pressed into band 0's column slots and indented by depth. The real
                        ' grid prints each band with its own column headers.
                        Dim rowCols As List(Of UltraGridColumn) = If(row.Band.Index = 0, cols, UltraGridBase.VisibleColumns(row.Band))
                        For i As Integer = 0 To cols.Count - 1
                            Dim w As Single = Math.Max(cols(i).Width, 5) * scale
                            Dim text As String = If(i < rowCols.Count, row.Cells(rowCols(i)).Text, "")
                            If i = 0 AndAlso row.Band.Index > 0 Then text = New String(" "c, 4 * UltraGridBase.RowDepth(row)) & text
                            g.DrawRectangle(Pens.LightGray, x, y, w, lineH)
                            g.DrawString(text, font, Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineH - 2))
                            x += w
                        Next
                        y += lineH
                        _next += 1
                    End While
                End Using
            End Using
            DrawSection(g, _footer, area, area.Bottom - 20, True)
            e.HasMorePages = _next < _rows.Count
        End Sub

        ''' <summary>Draws every page into a picture (used where no printer is installed).</summary>
        Friend Function RenderPages() As List(Of Image)
            Dim landscape As Boolean = True
            Try
                landscape = DefaultPageSettings.Landscape
            Catch
            End Try
            Dim size As Size = If(landscape, New Size(1100, 850), New Size(850, 1100))
            Dim bounds As New Rectangle(Point.Empty, size)
            Dim margins As Rectangle = Rectangle.Inflate(bounds, -100, -100)
            Dim pages As New List(Of Image)
            OnBeginPrint(New PrintEventArgs())
            Do
                Dim page As New Bitmap(size.Width, size.Height)
                Using g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    Dim e As New PrintPageEventArgs(g, margins, bounds, DefaultPageSettings)
                    OnPrintPage(e)
                    pages.Add(page)
                    If Not e.HasMorePages OrElse pages.Count >= 500 Then Exit Do
                End Using
            Loop
            OnEndPrint(New PrintEventArgs())
            Return pages
        End Function

        Private Function DrawSection(ByVal g As Graphics, ByVal section As PageSection, ByVal area As Rectangle, ByVal y As Single, ByVal isFooter As Boolean) As Single
            If section.TextLeft = "" AndAlso section.TextCenter = "" AndAlso section.TextRight = "" Then Return y
            Dim style As FontStyle = If(section.Appearance.FontData.Bold = DefaultableBoolean.True, FontStyle.Bold, FontStyle.Regular)
            Using font As New Font(SystemFonts.DefaultFont.FontFamily, 9, style)
                Dim h As Single = font.GetHeight(g) + 6
                Dim r As New RectangleF(area.Left, y, area.Width, h)
                If section.BorderStyle <> UIElementBorderStyle.None AndAlso section.BorderStyle <> UIElementBorderStyle.Default Then
                    g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                End If
                Dim inner As New RectangleF(r.X + 3, r.Y + 3, r.Width - 6, r.Height - 3)
                g.DrawString(section.TextLeft, font, Brushes.Black, inner)
                Using center As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(section.TextCenter, font, Brushes.Black, inner, center)
                End Using
                Using right As New StringFormat With {.Alignment = StringAlignment.Far}
                    g.DrawString(section.TextRight, font, Brushes.Black, inner, right)
                End Using
                Return y + h + 4
            End Using
        End Function
    End Class

End Namespace
