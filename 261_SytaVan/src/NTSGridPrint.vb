' Print preview of an NTS grid: the visible columns and rows as a table, with a header and a footer line.
Imports System.Drawing
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Columns

Partial Public Class NTSGridView

  ''' <summary>Shows the print preview of the grid's rows with strHeader above and strFooter below.</summary>
  Public Sub NTSPrintPreview(Optional ByVal strHeader As String = "", Optional ByVal strFooter As String = "")
    Dim cols As New List(Of GridColumn)
    For Each c As GridColumn In Columns
      If c.Visible Then cols.Add(c)
    Next
    cols.Sort(Function(a, b) a.VisibleIndex.CompareTo(b.VisibleIndex))
    If cols.Count = 0 Then Return
    Dim nRiga As Integer = 0
    Using doc As New PrintDocument, fnt As New Font("Arial", 8), fntB As New Font("Arial", 8, FontStyle.Bold), fntT As New Font("Arial", 10, FontStyle.Bold)
      doc.DocumentName = If(strNome <> "", strNome, "Griglia")
      AddHandler doc.BeginPrint, Sub() nRiga = 0
      AddHandler doc.PrintPage,
        Sub(sender As Object, e As PrintPageEventArgs)
          Dim r As Rectangle = e.MarginBounds
          Dim g As Graphics = e.Graphics
          Dim y As Single = r.Top
          If strHeader <> "" Then
            g.DrawString(strHeader, fntT, Brushes.Black, r.Left, y)
            y += fntT.GetHeight(g) + 6
          End If
          Dim nTot As Integer = 0
          For Each c As GridColumn In cols
            nTot += Math.Max(c.Width, 20)
          Next
          Dim scala As Single = CSng(r.Width / Math.Max(nTot, 1))
          Dim x As Single = r.Left
          Dim h As Single = fnt.GetHeight(g) + 2
          For Each c As GridColumn In cols
            Dim w As Single = Math.Max(c.Width, 20) * scala
            g.DrawString(c.GetCaption, fntB, Brushes.Black, New RectangleF(x, y, w, h))
            x += w
          Next
          y += h
          g.DrawLine(Pens.Black, r.Left, y, r.Right, y)
          y += 2
          Dim yFine As Single = r.Bottom - If(strFooter <> "", h * 2, 0)
          While nRiga < DataRowCount AndAlso y + h <= yFine
            x = r.Left
            For Each c As GridColumn In cols
              Dim w As Single = Math.Max(c.Width, 20) * scala
              g.DrawString(GetRowCellDisplayText(nRiga, c), fnt, Brushes.Black, New RectangleF(x, y, w, h))
              x += w
            Next
            y += h
            nRiga += 1
          End While
          e.HasMorePages = nRiga < DataRowCount
          If Not e.HasMorePages AndAlso strFooter <> "" Then
            g.DrawLine(Pens.Black, r.Left, y, r.Right, y)
            g.DrawString(strFooter, fntB, Brushes.Black, r.Left, y + 4)
          End If
        End Sub
      Using dlg As New PrintPreviewDialog
        dlg.Document = doc
        dlg.ShowDialog()
      End Using
    End Using
  End Sub
End Class
