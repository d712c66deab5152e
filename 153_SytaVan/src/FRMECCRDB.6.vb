' Paints the data cells of the grvCrdb grid view. A row with a non-empty xx_errore value gets a
' coral background. Otherwise a row whose xx_exist is "S" gets lime green, or light sea green when
' xx_pers is true. Text is bold unless xx_vista is "S". The xx_sel column only gets appearance
' colors and is painted by the default painter; every other column is drawn here and marked
' handled.
#Region " Imports "
Imports System.Data.SqlClient
Imports BasicFrame
#End Region

Partial Public Class FRMECCRDB
    Inherits FRM__CHIL

#Region " Codice Generato dalla Gestione Campi "
#End Region

#Region " Codice Aggiuntivo "

#Region " Metodi Eventi Controllo "

#Region " grvCrdb_CustomDrawCell "
    Public Sub grvCrdb_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvCrdb.CustomDrawCell
        Dim rct As New Rectangle
        Dim brsRct As Brush = Nothing
        Dim clrCr As Color = Nothing
        Dim Fill As Boolean = False
        Dim fntFin As Font = Nothing
        Try
            ' Negative row handles are left entirely to default painting.
            If e.RowHandle >= 0 Then
                rct = e.Bounds
                ' The error check comes first, so a row with an error stays coral even when
                ' xx_exist is "S".
                If NTSCStr(grvCrdb.GetRowCellValue(e.RowHandle, "xx_errore")).Length <> 0 Then
                    brsRct = Brushes.Coral
                    clrCr = Color.Coral
                    Fill = True
                Else
                    If NTSCStr(grvCrdb.GetRowCellValue(e.RowHandle, "xx_exist")) = "S" Then
                        If Not CBool(grvCrdb.GetRowCellValue(e.RowHandle, "xx_pers")) Then
                            brsRct = Brushes.LimeGreen
                            clrCr = Color.LimeGreen
                        Else
                            brsRct = Brushes.LightSeaGreen
                            clrCr = Color.LightSeaGreen
                        End If
                        Fill = True
                    End If
                End If

                ' A new font is built for each cell from the cell's appearance font, which is why
                ' Finally disposes it.
                If NTSCStr(grvCrdb.GetRowCellValue(e.RowHandle, "xx_vista")) = "S" Then
                    fntFin = New Font(e.Appearance.Font, FontStyle.Regular)
                Else
                    fntFin = New Font(e.Appearance.Font, FontStyle.Bold)
                End If

                If Fill Then
                    Select Case e.Column.FieldName
                        Case "xx_sel"
                            ' Both gradient ends get the same color so the background is solid;
                            ' Handled stays false, so default drawing still runs.
                            e.Appearance.BackColor = clrCr
                            e.Appearance.BackColor2 = clrCr
                        Case Else
                            e.Graphics.FillRectangle(brsRct, rct)
                            ' The whole cell is filled first, then the text rectangle is narrowed
                            ' by 2 pixels.
                            rct.Width = rct.Width - 2
                            e.Appearance.DrawString(e.Cache, e.DisplayText, rct, fntFin, Brushes.Black, e.Appearance.TextOptions.GetStringFormat)
                            e.Handled = True
                    End Select
                Else
                    Select Case e.Column.FieldName
                        Case "xx_sel"
                        ' Without a fill, other columns are drawn here only to apply the chosen
                        ' font.
                        Case Else
                            e.Appearance.DrawString(e.Cache, e.DisplayText, rct, fntFin, Brushes.Black, e.Appearance.TextOptions.GetStringFormat)
                            e.Handled = True
                    End Select
                End If
            End If
        Catch Err As Exception
            ' The title returned by GestError is not used afterwards.
            Dim ErrTitle As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If fntFin IsNot Nothing Then fntFin.Dispose()
        End Try

    End Sub
#End Region

#End Region

#End Region   '---> Fine Regione Codice Aggiuntivo

End Class
