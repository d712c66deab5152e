' Toolbar handlers and entity-base routines for a child form whose grid grvAvut edits rows of
' dsAvut through the binding source dcAvut and the entity oCleAvut. The executed action works on
' the current row only. It fills the DA columns from the row's residual values, then copies them
' onward with SistemaCampiDaCampiDA and SistemaCampiPMdaCampiPMDA, in that order. The Documenti
' and Speciali buttons put the row's pa_commeca and pa_pmtaskid on oCleAvut before opening modal
' forms that receive the same entity. Closing goes through Salva, and SetStato0 and SetStato1
' switch panels and toolbar buttons between the empty and loaded states.
Imports System
Imports System.Math
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLS__CPNT
Imports System.Data.Common
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASE
Imports SytaVan.CLE__MENU

Partial Public Class FRMPMAVUT
    Inherits FRM__CHIL

#Region " Dichiarazioni"

#End Region

#Region " Events Handlers"

    ''' <summary>
    ''' Declares the current task executed only once, because pa_PMSALCON = "S" routes any later
    ''' click to the error message. For example, with pa_PMQTARES 2.5 and pa_PMVALRES 100,
    ''' pa_QUANTDA and pa_QUANT become 2.5 and pa_IMPORTODA and pa_IMPORTO become 100. When
    ''' pa_PMTASKID is non-zero, pa_PMQTADIS becomes 2.5 and pa_PMVALDIS 100.
    ''' </summary>
    Public Overridable Sub tlbEseguito_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEseguito.ItemClick
        Try
            ' With no current row, such as on an empty grid, nothing is changed.
            If grvAvut.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_PMSALCON")) <> "S" Then
                grvAvut.NTSGetCurrentDataRow("pa_QUANTDA") = grvAvut.NTSGetCurrentDataRow("pa_PMQTARES")
                ' xx_quant holds the quantity converted by ConvOra100Ora60, so it must be
                ' recomputed after pa_QUANTDA is set or the two would disagree.
                grvAvut.NTSGetCurrentDataRow("xx_quant") = ConvOra100Ora60(NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_QUANTDA")))
                ' The time range columns are zeroed so that the quantity taken from the residual
                ' is not tied to a start and end time.
                grvAvut.NTSGetCurrentDataRow("xx_dalle") = 0
                grvAvut.NTSGetCurrentDataRow("xx_alle") = 0
                grvAvut.NTSGetCurrentDataRow("pa_DAORE") = 0
                grvAvut.NTSGetCurrentDataRow("pa_AORE") = 0
                grvAvut.NTSGetCurrentDataRow("pa_IMPORTODA") = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_PMVALRES"))
                ' Must run after the DA columns above are set, since it copies pa_IMPORTODA,
                ' pa_QUANTDA, pa_IMPOLISTDA and pa_IMPVALDA into pa_IMPORTO, pa_QUANT, pa_IMPOLIST
                ' and pa_IMPVAL.
                SistemaCampiDaCampiDA()

                ' FORZATURE PER TASK NON PIANIFICATI DA ANALISI RISORSE
                grvAvut.NTSGetCurrentDataRow("pa_PMVALRIM") = 0
                grvAvut.NTSGetCurrentDataRow("pa_PMQTARIM") = 0
                grvAvut.NTSGetCurrentDataRow("xx_tempotask") = 0
                ' Setting the flag here is what sends the next click on this row to the Else
                ' branch.
                grvAvut.NTSGetCurrentDataRow("pa_PMSALCON") = "S"                       ' AGGIORNO CAMPI PM
                grvAvut.NTSGetCurrentDataRow("pa_PMQTADISDA") = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_PMQTARES")) ' AGGIORNO CAMPI PM
                grvAvut.NTSGetCurrentDataRow("pa_PMVALDISDA") = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_PMVALRES")) ' AGGIORNO CAMPI PM
                ' Runs last so that pa_PMQTADIS and pa_PMVALDIS receive the DA values just
                ' written.
                SistemaCampiPMdaCampiPMDA()
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129609997791022622, "Il Task è già stato dichiarato eseguito."))
            End If

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMPMINDT for the current row, handing pa_commeca and pa_pmtaskid over through
    ''' lIndtCommessa and lIndtTaskid on the shared oCleAvut.
    ''' </summary>
    Public Overridable Sub tlbDocumenti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDocumenti.ItemClick
        Dim frmFRMPMINDT As FRMPMINDT = Nothing

        frmFRMPMINDT = DirectCast(NTSNewFormModal("FRMPMINDT"), FRMPMINDT)

        Try
            ' Exit Sub inside Try still runs Finally, so the form created above is disposed even
            ' when there is no current row.
            If grvAvut.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' These must be set before InitEntity, because the dialog receives the entity rather
            ' than the values.
            oCleAvut.lIndtCommessa = CLN__STD.NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_commeca"))
            oCleAvut.lIndtTaskid = CLN__STD.NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_pmtaskid"))

            frmFRMPMINDT.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmFRMPMINDT.InitEntity(oCleAvut)

            frmFRMPMINDT.ShowDialog()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the dialog whether ShowDialog returned normally or an exception was logged.
            If frmFRMPMINDT IsNot Nothing Then frmFRMPMINDT.Dispose()
            frmFRMPMINDT = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as tlbDocumenti_ItemClick, but for FRMPMAGCS, with the row keys passed through
    ''' lAgcsCommessa and lAgcsTaskid.
    ''' </summary>
    Public Overridable Sub tlbSpeciali_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSpeciali.ItemClick
        Dim frmFRMPMAGCS As FRMPMAGCS = Nothing
        frmFRMPMAGCS = DirectCast(NTSNewFormModal("FRMPMAGCS"), FRMPMAGCS)

        Try
            If grvAvut.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            oCleAvut.lAgcsCommessa = CLN__STD.NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_commeca"))
            oCleAvut.lAgcsTaskid = CLN__STD.NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_pmtaskid"))

            frmFRMPMAGCS.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmFRMPMAGCS.InitEntity(oCleAvut)
            frmFRMPMAGCS.ShowDialog()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If frmFRMPMAGCS IsNot Nothing Then frmFRMPMAGCS.Dispose()
            frmFRMPMAGCS = Nothing
        End Try

    End Sub


    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the active window so that the help bound to that key opens.
        SendKeys.Send("{F1}")
    End Sub


    ''' <summary>
    ''' Closes the form only when Salva returns True, so a cancelled prompt or a failed check keeps
    ''' the form open.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' SQUADRATURA OK PER USCIRE
            If Not Salva() Then Exit Sub

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region

#Region " Funzioni e Procedure dichiarate in Entity BASE"
    ''' <summary>
    ''' Clears dcAvut and dsAvut only while the grid is visible; any exception here is swallowed
    ''' without being reported.
    ''' </summary>
    Public Overridable Sub ChiudiDs()
        Try
            If grAvut.Visible Then
                dcAvut.Clear()
                ' SVUOTO IL DATASET PER NON RECUPERARE DATI POST MODIFICA PER LA RIGA DEL LEGAME PM - AN PREC.
                dsAvut.Clear()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the form may proceed. NTSSalvaRigaCorrente uses oCleAvut.RecordIsChanged
    ''' to decide whether the row needs saving and returns a DialogResult. Yes runs
    ''' GctlControllaOutNotEqual and then oCleAvut.Salva(False), No restores the row at the current
    ''' position and filter, and Cancel returns False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            Dim nRes As DialogResult
            ' Validates the last edited control first, so its pending value is in the row before
            ' the save decision is made.
            ValidaLastControl()
            nRes = grvAvut.NTSSalvaRigaCorrente(dcAvut, oCleAvut.RecordIsChanged, False)

            Select Case nRes
                Case Windows.Forms.DialogResult.Yes
                    If Not GctlControllaOutNotEqual() Then Return False
                    If Not oCleAvut.Salva(False) Then Return False

                Case Windows.Forms.DialogResult.No
                    oCleAvut.Ripristina(dcAvut.Position, dcAvut.Filter)

                Case Windows.Forms.DialogResult.Cancel
                    Return False

                ' Abort does nothing and falls through to Return True.
                Case Windows.Forms.DialogResult.Abort
            End Select
            Return True

        Catch ex As Exception
            ' After logging, the function ends without a Return, so Visual Basic yields the
            ' Boolean default False and tlbEsci_ItemClick keeps the form open.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Empty state: both panels are hidden and every save, restore, delete and new-record button is
    ''' disabled.
    ''' </summary>
    Public Overridable Sub SetStato0()
        Try
            pnDescrizioneArticolo.Visible = False
            pnGriglia.Visible = False

            tlbSalva.Enabled = False
            tlbRipristina.Enabled = False
            tlbCancella.Enabled = False

            tlbRecordNuovo.Enabled = False

            tlbRecordSalva.Enabled = False
            tlbRecordRipristina.Enabled = False
            tlbRecordCancella.Enabled = False

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loaded state: both panels are shown, the save, restore and delete buttons stay off,
    ''' dttDeleted is reset and focus moves to the grid. tlbRecordNuovo is left as it was.
    ''' </summary>
    Public Overridable Sub SetStato1()
        Try
            GctlSetVisEnab(pnDescrizioneArticolo, True)
            GctlSetVisEnab(pnGriglia, True)
            GctlSetVisEnab(tlbSalva, False)
            GctlSetVisEnab(tlbRipristina, False)
            GctlSetVisEnab(tlbCancella, False)
            GctlSetVisEnab(tlbRecordSalva, False)
            GctlSetVisEnab(tlbRecordRipristina, False)
            GctlSetVisEnab(tlbRecordCancella, False)
            dttDeleted = Nothing
            grAvut.Focus()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Copies each DA column of the current row into the same-named column without DA, converting
    ''' through NTSCDec. It returns True, or False after a logged exception.
    ''' </summary>
    Public Overridable Function SistemaCampiDaCampiDA() As Boolean
        Try
            Dim decIMPORTODA As Decimal = 0
            decIMPORTODA = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_IMPORTODA"))
            grvAvut.NTSGetCurrentDataRow("pa_IMPORTO") = decIMPORTODA
            Dim decQUANTDA As Decimal = 0
            decQUANTDA = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_QUANTDA"))
            grvAvut.NTSGetCurrentDataRow("pa_QUANT") = decQUANTDA
            Dim decIMPOLISTDA As Decimal = 0
            decIMPOLISTDA = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_IMPOLISTDA"))
            grvAvut.NTSGetCurrentDataRow("pa_IMPOLIST") = decIMPOLISTDA
            Dim decIMPVALDA As Decimal = 0
            decIMPVALDA = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_IMPVALDA"))
            grvAvut.NTSGetCurrentDataRow("pa_IMPVAL") = decIMPVALDA

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function

    Public Overridable Function SistemaCampiPMdaCampiPMDA() As Boolean
        Try
            ' The PM columns are copied only for rows linked to a task; a row with pa_PMTASKID 0
            ' keeps its values, and the function still returns True.
            If NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_PMTASKID")) <> 0 Then
                Dim decPMVALDISDA As Decimal = 0
                decPMVALDISDA = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_PMVALDISDA"))
                grvAvut.NTSGetCurrentDataRow("pa_PMVALDIS") = decPMVALDISDA
                Dim decPMQTADISDA As Decimal = 0
                decPMQTADISDA = NTSCDec(grvAvut.NTSGetCurrentDataRow("pa_PMQTADISDA"))
                grvAvut.NTSGetCurrentDataRow("pa_PMQTADIS") = decPMQTADISDA
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function


#End Region

End Class
