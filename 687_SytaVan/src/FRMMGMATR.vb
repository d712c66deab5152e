Option Strict Off
Option Explicit On

''' <summary>
''' The serial numbers of a document row (the "Matricole" button of 141 FRMVEBOLL and FRMVEBOLL_T). The caller gives in
''' its CLE__CLDP the row's key (strPar1 type, dPar1 year, strPar2 series, dPar2 number, dPar3 row), in ctlPar1 a DataSet
''' whose table MOVMATR holds the row's serial numbers (taken out of the document's), in ctlPar2 the document, dPar4 the
''' row's quantity, dPar5 the article's stock and strPar3 the article. The serial numbers are typed, changed or deleted in
''' the grid; a new one takes the row's key and quantity 1. Conferma checks that each has a number, none twice, and that
''' together they are no more than the row's quantity, and leaves the changes in ctlPar1's MOVMATR, whose rows with
''' mma_riga above 0 the caller puts back into the document; Annulla (or closing the window) puts the rows back as they came.
''' </summary>
Public Class FRMMGMATR
  Inherits FRM__CHIL

  Public dttMatr As DataTable
  Public bConfermato As Boolean = False
  Public lbXx_articolo As NTSLabel
  Public lbXx_quant As NTSLabel
  Public grMatr As NTSGrid
  Public grvMatr As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGMATR"
    Text = "Matricole della riga"
    StartPosition = FormStartPosition.CenterParent
    MinimizeBox = False
    ClientSize = New Size(520, 340)
    lbXx_articolo = New NTSLabel With {.Name = "lbXx_articolo", .AutoSize = False}
    lbXx_articolo.SetBounds(12, 8, 496, 20)
    lbXx_quant = New NTSLabel With {.Name = "lbXx_quant", .AutoSize = False}
    lbXx_quant.SetBounds(12, 30, 496, 20)
    grMatr = New NTSGrid With {.Name = "grMatr"}
    grvMatr = New NTSGridView With {.Name = "grvMatr"}
    grMatr.MainView = grvMatr
    grvMatr.GridControl = grMatr
    ' the serial numbers are typed in the grid's new-item row
    grvMatr.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    grMatr.SetBounds(12, 54, 496, 242)
    grMatr.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(328, 304, 86, 26)
    cmdAnnulla.SetBounds(422, 304, 86, 26)
    cmdConferma.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Controls.AddRange(New Control() {lbXx_articolo, lbXx_quant, grMatr, cmdConferma, cmdAnnulla})
  End Sub

  ''' <summary>The caller's serial numbers (ctlPar1's MOVMATR); False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse TypeOf Param.ctlPar1 IsNot DataSet OrElse DirectCast(Param.ctlPar1, DataSet).Tables("MOVMATR") Is Nothing Then Return False
    dttMatr = DirectCast(Param.ctlPar1, DataSet).Tables("MOVMATR")
    AddHandler dttMatr.TableNewRow, AddressOf dttMatr_TableNewRow
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(oCallParams.strPar3, DittaCorrente, "ARTICO", "S", strDescr)
      lbXx_articolo.Text = oApp.Tr(Me, 687000000000000001, "Articolo |" & oCallParams.strPar3 & "| |" & strDescr & "| - documento |" & oCallParams.strPar1 & "| |" &
                                   NTSCInt(oCallParams.dPar1) & "|/|" & oCallParams.strPar2 & "| n. |" & NTSCInt(oCallParams.dPar2) & "| riga |" & NTSCInt(oCallParams.dPar3) & "|")
      lbXx_quant.Text = oApp.Tr(Me, 687000000000000002, "Quantità della riga |" & NTSCDec(oCallParams.dPar4).ToString(oApp.FormatQta) & "|, esistenza |" &
                                NTSCDec(oCallParams.dPar5).ToString(oApp.FormatQta) & "|")
      grvMatr.NTSSetParam(oMenu, oApp.Tr(Me, 687000000000000003, "Matricole"))
      For Each c As String() In New String()() {New String() {"mma_matric", "Matricola"}, New String() {"mma_quant", "Quantità"}, New String() {"mma_note", "Note"}}
        Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True, .Width = If(c(0) = "mma_quant", 80, 180)}
        grvMatr.Columns.Add(col)
        If c(0) = "mma_quant" Then col.NTSSetParamNUM(oMenu, c(1), oApp.FormatQta)
      Next
      grMatr.DataSource = dttMatr
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>A new serial number belongs to the caller's row, after its others, quantity 1.</summary>
  Private Sub dttMatr_TableNewRow(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
    Dim nRigaa As Integer = 0
    For Each dtr As DataRow In dttMatr.Rows
      If dtr.RowState <> DataRowState.Deleted Then nRigaa = Math.Max(nRigaa, NTSCInt(dtr!mma_rigaa))
    Next
    e.Row!codditt = DittaCorrente
    e.Row!mma_tipork = oCallParams.strPar1
    e.Row!mma_anno = NTSCInt(oCallParams.dPar1)
    e.Row!mma_serie = oCallParams.strPar2
    e.Row!mma_numdoc = NTSCInt(oCallParams.dPar2)
    e.Row!mma_riga = NTSCInt(oCallParams.dPar3)
    e.Row!mma_rigaa = nRigaa + 1
    e.Row!mma_quant = 1D
  End Sub

  ''' <summary>The serial numbers typed stay in the caller's table once each has a number, none twice, within the row's quantity.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grvMatr.CloseEditor()
      Dim dTot As Decimal = 0
      Dim lstMatric As New List(Of String)
      For Each dtr As DataRow In dttMatr.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        Dim strMatric As String = NTSCStr(dtr!mma_matric).Trim
        If strMatric = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 687000000000000004, "Indicare il numero di ogni matricola."))
          Return
        End If
        If lstMatric.Contains(strMatric) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 687000000000000005, "Matricola |" & strMatric & "| indicata più volte."))
          Return
        End If
        lstMatric.Add(strMatric)
        dTot += NTSCDec(dtr!mma_quant)
      Next
      If dTot > Math.Abs(NTSCDec(oCallParams.dPar4)) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 687000000000000006, "Le matricole (|" & dTot.ToString(oApp.FormatQta) & "|) superano la quantità della riga (|" &
                                   NTSCDec(oCallParams.dPar4).ToString(oApp.FormatQta) & "|)."))
        Return
      End If
      bConfermato = True
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub

  ''' <summary>Without Conferma the caller gets its rows back unchanged.</summary>
  Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
    If dttMatr IsNot Nothing Then
      RemoveHandler dttMatr.TableNewRow, AddressOf dttMatr_TableNewRow
      If Not bConfermato Then dttMatr.RejectChanges()
    End If
    MyBase.OnFormClosed(e)
  End Sub
End Class
