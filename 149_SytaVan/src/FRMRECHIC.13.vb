' Code for a cash-closing form: it prints the closing report and, when takings registration is
' enabled, a second report fed with totals per payment type, shows cash columns for the foreign
' currencies set in the document header, locks the form when no closing is loaded, reads whether
' the till's PC is flagged fictitious, and adds row-colour columns to a detail table. The methods
' share oCleChic, the grid grvChic and row 0 of dttTotDoc, which must already be loaded before
' Stampa or AggiungiColonneValuta run. Stampa always ends by calling DisableInterface, so after
' any print attempt the form is locked if lChiusura is 0.
#Region "Imports"

Imports System.Data
Imports System.Exception
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CAMBIO
Imports System.Windows.Forms
Imports SytaVan.CLS__LOG
Imports SytaVan.CLE__APP
Imports System.Math
Imports SytaVan.CLE__STAMPA

#End Region

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

    '****************************************************************************************************
    '*Name......: FRMRECHIC.VB                                                                          *
    '*Object....: BSRECHIC.EXE                                                                          *
    '*Details...: Chiusura Cassa                                                                        *
    '*Date......: 16/03/99                                                                              *
    '*Comments..:                                                                                       *
    '****************************************************************************************************

#Region "Oggetti msgbox"

#End Region

#Region "Variabili locali"

#End Region

#Region "Controlli"
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Prints up to two report sets in turn; each report handle sits in column 0 of the second
    ''' dimension of MyC, and column 2 holds the value passed to CrpeResolveFormula together with
    ''' the selection string.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nErr As Integer
        Dim MyC As Object
        Dim strSel As String
        Dim i As Integer
        Dim sStampeSI As String = ""
        Dim sStampeNO As String = ""
        Dim cTipork As String
        ' Each total stays 0 when no row of its type is returned; if several rows share a type,
        ' the last one overwrites the earlier ones rather than being added.
        Dim xx_totcont, xx_totass, xx_totcart, xx_totbancmat, xx_totbuonipasto, xx_totaltro, xx_totfinanz As Decimal
        Dim dttSezcass As DataTable
        Dim dttRecibo As DataTable
        nErr = 0
        dttSezcass = Nothing
        Try
            MyC = oMenu.ReportPEInit(oApp.Ditta, Me, "BSRECHIC", "Reports1", _
                            " ", 0, nDestin, "BSRECHIC.RPT", False, oApp.Tr(Me, 129491694329473796, "Chisura di cassa"), False)
            ' Exit Sub here still runs the Finally block, so DisableInterface is called even when
            ' no report was set up.
            If MyC Is Nothing Then
                Exit Sub
            End If

            ' Limits the closing report to the current company, quoted by CStrSQL, and to the
            ' closing number lSerieChius, appended as a bare number.
            strSel = "{rechiusc.codditt} = " & CStrSQL(DittaCorrente) & " AND {rechiusc.cc_progr} = " & oCleChic.lSerieChius

            ' The loop starts at index 1 and runs to the upper bound of the second dimension,
            ' giving each report the same operator, company and selection before running it.
            For i = 1 To UBound(MyC, 2)
                ' String formula values are wrapped in single quotes so the report reads them as
                ' text literals.
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "OPERAT", "'" & oApp.User.Nome & "'")
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "DESAZ", "'" & DittaCorrente & "'")
                nErr = oMenu.PESetSelectionFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), CrpeResolveFormula(Me, CType(MyC, Array).GetValue(2, i), strSel))
                nErr = oMenu.ReportPEVai(NTSCInt(CType(MyC, Array).GetValue(0, i)))
            Next

            ' The takings-registration report is produced only when RegistrazioneCorrispettivi is
            ' set; otherwise printing stops after the first report.
            If Not oCleChic.RegistrazioneCorrispettivi Then Exit Sub

            MyC = oMenu.ReportPEInit(oApp.Ditta, Me, "BSRECHIC", "Reports2", _
                            " ", 0, nDestin, "BSRECHI1.RPT", False, oApp.Tr(Me, 130087591576764856, "Dati per registrazione corrispettivi"), False)
            If MyC Is Nothing Then
                Exit Sub
            End If

            ' Selects the TTCASTIVA record by its instance id lIITTCASTIVA within the current
            ' company.
            strSel = "{TTCASTIVA.instid} = " & oCleChic.lIITTCASTIVA & " And {TTCASTIVA.codditt} = " & CStrSQL(DittaCorrente)

            ' dttSezcass starts as Nothing and the loop below reads its Rows, so this call must
            ' fill it.
            oCleChic.GetTotaleCorrispettivi(dttSezcass)

            For i = 0 To dttSezcass.Rows.Count - 1
                ' Maps each row's type code to one total: C, A, V, B, F, Z and P each have their
                ' own variable, and any other code is ignored.
                cTipork = NTSCStr(dttSezcass.Rows(i).Item("xx_tipo"))
                If cTipork = "C" Then
                    xx_totcont = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                Else
                    If cTipork = "A" Then
                        xx_totass = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                    Else
                        If cTipork = "V" Then
                            xx_totbancmat = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                        Else
                            If cTipork = "B" Then
                                xx_totcart = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                            Else
                                If cTipork = "F" Then
                                    xx_totfinanz = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                                Else
                                    If cTipork = "Z" Then
                                        xx_totbuonipasto = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                                    Else
                                        If cTipork = "P" Then
                                            xx_totaltro = NTSCDec(dttSezcass.Rows(i).Item("xx_importo"))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Code V's amount is sent as TOTALECARTEDICREDITO and code B's as TOTALEBANCOMAT, so
            ' the mapping to report fields goes by code, not by variable name.
            For i = 1 To UBound(MyC, 2)
                ' Operator name and closing date come from row 0 of dttTotDoc, so a header row
                ' must exist or the Catch block handles the error.
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "OPNOME", "'OPERATORE " & _
                        NTSCStr(dttTotDoc.Rows(0).Item("cc_opnome")) & "'")
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "CASSA", "'CASSA " & _
                        oCleChic.GetPcName(False) & "'")
                ' ToShortDateString formats the closing date with the current culture's short date
                ' pattern.
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "DATA", "'DATA " & _
                        NTSCDate(dttTotDoc.Rows(0).Item("cc_dachiu")).ToShortDateString & "'")
                ' Numeric totals go through CDblSQL instead of quotes, so the report receives them
                ' as numbers.
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALECONTANTI", CDblSQL(xx_totcont))
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALEASSEGNI", CDblSQL(xx_totass))
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALECARTEDICREDITO", CDblSQL(xx_totbancmat))
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALEBANCOMAT", CDblSQL(xx_totcart))
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALEFINANZIAMENTI", CDblSQL(xx_totfinanz))
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALEBUONIPASTO", CDblSQL(xx_totbuonipasto))
                nErr = oMenu.PESetFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), "TOTALEALTRO", CDblSQL(xx_totaltro))
                nErr = oMenu.PESetSelectionFormula(NTSCInt(CType(MyC, Array).GetValue(0, i)), CrpeResolveFormula(Me, CType(MyC, Array).GetValue(2, i), strSel))
                nErr = oMenu.ReportPEVai(NTSCInt(CType(MyC, Array).GetValue(0, i)))
            Next
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path, including the early Exit Sub statements and handled
            ' exceptions.
            DisableInterface()
        End Try
    End Sub

    '*****************************************************************
    ' Aggiunge Colonne valuta dalla testata documento
    '*****************************************************************
    Public Overridable Function AggiungiColonneValuta() As Boolean
        ' Returns True once the columns are set; an exception is logged and the function falls
        ' through to its default False.
        Dim dttTabvalu As New DataTable
        Dim nIndex As Integer
        Try
            ' All five currency columns and the cash total are hidden first, so only currencies
            ' found below become visible again.
            Me.grvChic.NTSGetColumnByName("cd_contval1").Visible = False
            Me.grvChic.NTSGetColumnByName("cd_contval2").Visible = False
            Me.grvChic.NTSGetColumnByName("cd_contval3").Visible = False
            Me.grvChic.NTSGetColumnByName("cd_contval4").Visible = False
            Me.grvChic.NTSGetColumnByName("cd_contval5").Visible = False
            Me.grvChic.NTSGetColumnByName("cd_contanti").Visible = False
            ' Slots are read in order 1 to 5 and the first zero code ends the scan; with codes 3,
            ' 0, 7 only slot 1's column can appear.
            For nIndex = 1 To 5
                If NTSCInt(dttTotDoc.Rows(0).Item("cc_codvaluta" & nIndex)) <> 0 Then
                    ' Looks the currency up in TABVALU; a code with no matching row leaves its
                    ' column hidden and its exchange rate unset.
                    Me.oMenu.ValCodiceDb(NTSCStr(dttTotDoc.Rows(0).Item("cc_codvaluta" & nIndex)), _
                               DittaCorrente, "TABVALU", "N", "", dttTabvalu, "", "", "")
                    If dttTabvalu.Rows.Count > 0 Then
                        ' The exchange rate tb_cambvenret is written into the header row's
                        ' xx_cambio field with the same slot number.
                        dttTotDoc.Rows(0).Item("xx_cambio" & nIndex) = dttTabvalu.Rows(0).Item("tb_cambvenret")
                        Me.grvChic.NTSGetColumnByName("cd_contval" & nIndex).Caption = oApp.Tr(Me, 129615893800007458, "Contanti ") & NTSCStr(dttTabvalu.Rows(0).Item("tb_nomvalu"))
                        Me.grvChic.NTSGetColumnByName("cd_contval" & nIndex).Visible = True
                        ' The cash total column appears only when at least one currency was found.
                        Me.grvChic.NTSGetColumnByName("cd_contanti").Visible = True
                    End If
                Else
                    Exit For
                End If
            Next

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Disables the panels and command buttons only when lChiusura is 0; it never re-enables them,
    ''' and returns False only after a logged exception.
    ''' </summary>
    Public Overridable Function DisableInterface() As Boolean
        Try
            If oCleChic.lChiusura = 0 Then
                Me.pnFill.Enabled = False
                Me.pnBottom.Enabled = False
                Me.pnRight.Enabled = False
                Me.cmdApri.Enabled = False
                Me.cmdRipristina.Enabled = False
                Me.cmdSalva.Enabled = False
                Me.cmdStampa.Enabled = False
                Me.cmdStampaVideo.Enabled = False
                Me.cmdPreleva.Enabled = False
                Me.cmdMovimenti.Enabled = False
            End If
            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

        End Try
    End Function

    '***********************************************************************
    ' Restituisce True se per questa cassa è configurato un pc fittizio
    '***********************************************************************
    Public Overridable Function PuntoCassaFittizio() As Boolean

        ' The result is True only when the first row loaded into dttTabrepc has tb_fittizio equal
        ' to "S"; no row or an exception leaves the default False.
        Try
            oCleChic.GetPcNameNoImpersonifica(False)
            If oCleChic.dttTabrepc.Rows.Count > 0 Then
                If NTSCStr(oCleChic.dttTabrepc.Rows(0).Item("tb_fittizio")) = "S" Then
                    PuntoCassaFittizio = True
                Else
                    PuntoCassaFittizio = False
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

        End Try
    End Function

    '************************************************************************
    ' Colora le righe del Dataset in base al tipk e all'incasso
    '************************************************************************
    Public Overridable Sub ColoraDettaglioDocumento(ByVal dttDoc As DataTable, ByVal strPrefix As String)
        Dim dttRighe As DataRow
        Dim nColorPrimaRiga As Integer
        Dim strColrk As String
        Dim strColor_Incassato As String
        Dim strColor_NonIncassato As String
        Dim nIndex As Integer
        Try
            ' When IsBis is false the table is left untouched, without the colour columns.
            If Not IsBis() Then
                Exit Sub
            End If
            ' Column names are built from the prefix, so prefix "ta" gives
            ' "backcolor_xxta_incassato" and "backcolor_xxta_noincassato".
            strColor_Incassato = "backcolor_xx" & strPrefix & "_incassato"
            strColor_NonIncassato = "backcolor_xx" & strPrefix & "_noincassato"
            ' DataTable.Columns.Add throws if the column already exists, so a second call with the
            ' same prefix on the same table ends in the Catch block.
            dttDoc.Columns.Add(strColor_Incassato, GetType(Integer))
            dttDoc.Columns.Add(strColor_NonIncassato, GetType(Integer))
            For Each dttRighe In dttDoc.Rows
                ' Every row starts at -1; only rows with tm_tipork "T" and xx_incassato above 0
                ' get LimeGreen in the paid column, and the unpaid column keeps -1 for all rows.
                dttRighe(strColor_Incassato) = -1
                dttRighe(strColor_NonIncassato) = -1
                If NTSCStr(dttRighe("tm_tipork")) = "T" Then
                    If NTSCDec(dttRighe("xx_incassato")) > 0 Then
                        dttRighe(strColor_Incassato) = Color.LimeGreen.ToArgb
                    End If
                End If
            Next
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
