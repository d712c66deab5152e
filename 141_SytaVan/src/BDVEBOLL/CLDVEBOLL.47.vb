' Reacts to document events through SQL built directly from record fields: deleting an invoice
' that is linked to a contract renewal reopens that renewal for invoicing, and opening a document
' loads its header through a stored procedure. Each method sends failures to GestErr and returns
' False, and returns True otherwise, including when it has nothing to do.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region " Revisionato Giu 2008 "

    ''' <summary>
    ''' Acts only when strState is "D" and the row has a positive et_numdoc, an et_tipork among A,
    ''' B, C, S, a nonzero et_numcontr and a nonzero et_rinnid; otherwise it returns True untouched.
    ''' Example: type "A", number 15, contract 7, renewal 3 proceeds, while the same row with
    ''' renewal 0 returns at once.
    ''' </summary>
    Public Overridable Function SalvaDocumento_ResettaFlagFatturatoSuContrattoRinnovoCollegato( _
        ByVal strState As String _
        , ByVal dtrR As DataRow _
        , ByVal dbConn As System.Data.Common.DbConnection _
        ) As Boolean

        Dim strSQL As String = ""

        Try

            '####################################################################
            ' Solo in cancellazione
            If strState <> "D" Then Return True
            '####################################################################

            With dtrR

                '####################################################################
                ' Solo se collegato ad una fattura di rinnovo
                If _
                    Not _
                        ( _
                        NTSCInt(.Item("et_numdoc")) > 0 _
                        AndAlso ( _
                        "ABCS".Contains(NTSCStr(.Item("et_tipork"))) _
                        ) _
                        AndAlso NTSCInt(.Item("et_numcontr")) <> 0 _
                        ) _
                        OrElse NTSCInt(.Item("et_rinnid")) = 0 _
                 Then Return True
                '####################################################################

                'Controlla se annullare o meno il flag fatturato sul rinnovo

                strSQL = "SELECT TOP 1 tm_tipork FROM testmag WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND (tm_tipork <> " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " OR tm_anno <> " & NTSCInt(.Item("et_anno")) & " OR tm_serie <> " & CStrSQL(NTSCStr(.Item("et_serie"))) & " OR tm_numdoc <> " & NTSCInt(.Item("et_numdoc")) & ") AND tm_numcontr = " & NTSCInt(.Item("et_numcontr")) & " AND tm_rinnid = " & NTSCInt(.Item("et_rinnid"))

                ' Finds any other testmag document, differing in type, year, series or number, on
                ' the same contract and renewal; if one exists, the renewal is still invoiced by
                ' it and nothing is reset.
                If OpenRecordset(strSQL, , dbConn).Rows.Count > 0 Then Return True

                'Esistono altre fatture collegate a questo rinnovo quindi non resetto; altrimenti resetto e quindi il rinnovo lo si può fatturare

                strSQL = "UPDATE nnmovctra SET nnr_fatturato = 'N' WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND nnr_numcontr = " & NTSCInt(.Item("et_numcontr")) & " AND nnr_rinnid = " & NTSCInt(.Item("et_rinnid"))

                Execute(strSQL, , dbConn)

                ' Zeroes the invoiced amount and sets the last-invoiced date to one day before
                ' nnr_datadec, so the renewal reads as never invoiced.
                strSQL = "UPDATE nnrinnovi SET nnr_fatturato = 'N', nnr_canonefat = 0, nnr_dtfcultf = DATEADD(DAY, -1, nnr_datadec) WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND nnr_numcontr = " & NTSCInt(.Item("et_numcontr")) & " AND nnr_rinnid = " & NTSCInt(.Item("et_rinnid"))

                Execute(strSQL, , dbConn)

                ' Blanks only the invoice link that points to exactly this document, leaving links
                ' to other documents of the renewal in place.
                strSQL = "UPDATE nnrinnovift SET nnf_tipork = ' ', nnf_anno = 0, nnf_serie = ' ', nnf_numdoc = 0 WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND nnf_numcontr = " & NTSCInt(.Item("et_numcontr")) & " AND nnf_rinnid = " & NTSCInt(.Item("et_rinnid")) & " AND nnf_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND nnf_anno = " & NTSCInt(.Item("et_anno")) & " AND nnf_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND nnf_numdoc = " & NTSCInt(.Item("et_numdoc"))

                Execute(strSQL, , dbConn)

                'Rolla indietro le matricole
                strSQL = "UPDATE nnmatrics SET rl_dtultfatt = rl_dtpenultfatt FROM nnmovctra WHERE nnmovctra.codditt = nnmatrics.codditt AND nnmovctra.nnr_codart = nnmatrics.rl_codart AND nnmovctra.nnr_matric = nnmatrics.rl_matric AND nnmovctra.codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND nnr_numcontr = " & NTSCInt(.Item("et_numcontr")) & " AND nnr_rinnid = " & NTSCInt(.Item("et_rinnid"))
                ' Serial numbers reached through this renewal's contract movements, by article and
                ' serial, get their last invoice date back from the penultimate one.
                Execute(strSQL, , dbConn)

                ' Must follow the previous update; run first, it would null the penultimate date
                ' before that date is copied back.
                strSQL = "UPDATE nnmatrics SET rl_dtpenultfatt = NULL FROM nnmovctra WHERE nnmovctra.codditt = nnmatrics.codditt AND nnmovctra.nnr_codart = nnmatrics.rl_codart AND nnmovctra.nnr_matric = nnmatrics.rl_matric AND nnmovctra.codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND nnr_numcontr = " & NTSCInt(.Item("et_numcontr")) & " AND nnr_rinnid = " & NTSCInt(.Item("et_rinnid"))
                Execute(strSQL, , dbConn)

            End With

            Return True

        Catch ex As Exception
            ' Updates already executed before the failure are not reversed by this method.
            GestErr(ex, Me)
            Return False
        End Try

    End Function

    Public Overridable Function ApriDocumento_LanciaStoredProceduresTESTMAG( _
                ByVal strDitta As String _
                , ByVal bNew As Boolean _
                , ByVal strTipoDoc As String _
                , ByVal nAnno As Integer _
                , ByVal strSerie As String _
                , ByVal lNumdoc As Integer _
                , ByRef ds As DataSet _
                ) As Boolean

        Dim sSQL As String = ""

        Try

            ' The first argument is 1 for document types "W" or ")" and 0 otherwise; a new
            ' document passes -1 in place of lNumdoc, e.g. new type "W" gives first argument 1 and
            ' last -1.
            sSQL = "bussp_bsveboll_apritestmag " _
     & IIf(strTipoDoc = "W" Or strTipoDoc = ")", 1, 0).ToString & ", " & CStrSQL(strDitta) & ", " _
     & CStrSQL(strTipoDoc) & ", " _
     & nAnno & ", " _
     & CStrSQL(strSerie) & ", " _
     & IIf(bNew, "-1", lNumdoc).ToString

            ' Replaces the caller's DataSet with the procedure's result, naming the table TESTMAG.
            ds = OpenRecordset(sSQL, , "TESTMAG")

            Return True

        Catch ex As Exception
            ' If the call throws, ds is never assigned, so the caller keeps its previous DataSet.
            GestErr(ex, Me)
            Return False
        End Try

    End Function

#End Region

End Class
