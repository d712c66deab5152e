' Reads and updates project rows (IMPREVMOV) and project headers (impreven), and looks up
' document-type, causale and article data, for class CLDVEBOLL on top of CLDMGDOCU. Each method
' builds a SQL string with the CLN__STD formatting helpers and runs it through OpenRecordset or
' Execute, either on the caller's DbConnection or on the default one when none is passed. Failures
' go to GestErr, and the method then returns its fallback value. Kit handling is chained:
' GetKitImprevmov loads every row of a kit by ivm_ktriga, and
' ConsuntivaPadreKitProgettoImpiantisti uses it to total the child costs onto the parent row.
' VerificaCommessaRigaProgetto relies on GetTipoCollImpiantisti to choose which quantity filter
' applies to a project row.
Imports Bnmgdocu
Imports Bn__std
Imports System.Data
Imports System.Data.Common

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Loads the headers of projects with status A or C that contain at least one row for order
    ''' nCommeca. DISTINCT collapses the many matching rows of one project version into one header
    ''' line. The WHERE test on ivm_commeca drops headers with no joined row, so the LEFT JOIN gives
    ''' the same rows as an inner join. Returns True on success; after an exception GestErr runs and
    ''' the function returns False, the default Boolean.
    ''' </summary>
    Public Overridable Function GetImprevenDaCommeca(strDitta As String, nCommeca As Integer, ByRef dttOut As System.Data.DataTable, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = " SELECT DISTINCT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ipr_totcoscons, ipr_totprogr, ipr_status  FROM impreven " &
                        " LEFT JOIN imprevmov ON impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers " &
                        " WHERE impreven.codditt = " & CLN__STD.CstrSQL(strDitta) &
                        "   AND ipr_status IN('A', 'C') " &
                        "   AND ivm_commeca = " & nCommeca
            ' A Nothing connection runs the query on the default connection; otherwise it runs on
            ' the caller's connection.
            If (dbConn Is Nothing) Then
                dttOut = Me.OpenRecordset(strSQL)
            Else
                dttOut = Me.OpenRecordset(strSQL, , dbConn)
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Loads the single IMPREVMOV row identified by company, year, series, project, version and row
    ''' id ivm_id. The result goes into dttOut. Returns True even when no row matches; the caller
    ''' must check Rows.Count.
    ''' </summary>
    Public Overridable Function GetRigaImprevmov(strDitta As String, nAnno As Integer, strSerie As String, nIdProj As Integer, nVersione As Integer, nIDRiga As Integer, ByRef dbConn As System.Data.Common.DbConnection, ByRef dttOut As System.Data.DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = " SELECT * FROM IMPREVMOV " &
                     " WHERE codditt = " & CLN__STD.CstrSQL(strDitta) &
                     " AND ivm_anno = " & nAnno &
                     " AND ivm_serie = " & CLN__STD.CstrSQL(strSerie) &
                     " AND ivm_idproj = " & nIdProj &
                     " AND ivm_vers = " & nVersione &
                     " AND ivm_id = " & nIDRiga
            If (dbConn Is Nothing) Then
                dttOut = Me.OpenRecordset(strSQL)
            Else
                dttOut = Me.OpenRecordset(strSQL, , dbConn)
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' nIDRiga is matched against ivm_ktriga, not ivm_id, so this returns every row of one kit,
    ''' parent included: any row whose ivm_flkit is not blank after trimming and that shares the kit
    ''' reference.
    ''' </summary>
    Public Overridable Function GetKitImprevmov(strDitta As String, nAnno As Integer, strSerie As String, nIdProj As Integer, nVersione As Integer, nIDRiga As Integer, ByRef dbConn As System.Data.Common.DbConnection, ByRef dttOut As System.Data.DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = " SELECT * FROM IMPREVMOV " &
                     " WHERE codditt = " & CLN__STD.CstrSQL(strDitta) &
                     " AND ivm_anno = " & nAnno &
                     " AND ivm_serie = " & CLN__STD.CstrSQL(strSerie) &
                     " AND ivm_idproj = " & nIdProj &
                     " AND ivm_vers = " & nVersione &
                     " AND LTRIM(RTRIM(ivm_flkit)) <> '' " &
                     " AND ivm_ktriga = " & nIDRiga
            If (dbConn Is Nothing) Then
                dttOut = Me.OpenRecordset(strSQL)
            Else
                dttOut = Me.OpenRecordset(strSQL, , dbConn)
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Totals the consumed cost of a kit's child rows and writes it onto the kit's parent row.
    ''' dttECprj is ByRef and may be replaced with the full kit, so the caller sees the reloaded
    ''' table afterwards. Example: children costing 10 and 15.5 give the parent ivm_costocons 25.5
    ''' and ivm_vocecons 'S'; children all at 0 give 0 and 'N'. If the table holds no row with flag
    ''' A or S, the Select(...)(0) indexing throws, GestErr handles it and the function returns
    ''' False.
    ''' </summary>
    Public Overridable Function ConsuntivaPadreKitProgettoImpiantisti(strDitta As String, nAnno As Integer, strSerie As String, nIdProj As Integer, nVersione As Integer, nIDRiga As Integer,
                                                                      ByRef dbConn As System.Data.Common.DbConnection, ByRef dttECprj As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim nTotCosto As Decimal = 0
        Try

            ' Only a first row that belongs to a kit triggers the reload of all rows with the same
            ' ivm_ktriga. A table whose first row has no kit flag is totalled as given.
            If dttECprj.Rows.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(NTSCStr(dttECprj.Rows(0)("ivm_flkit"))) Then
                GetKitImprevmov(strDitta, nAnno, strSerie, nIdProj, nVersione, NTSCInt(dttECprj.Rows(0)("ivm_ktriga")), dbConn, dttECprj)
            End If

            'somma di tutti i costi dei figli
            If dttECprj.Rows.Count > 0 Then
                For Each drProj As DataRow In dttECprj.Rows
                    ' Rows flagged A or S are the kit parent, so they are left out of the total
                    ' being written onto them.
                    If NTSCStr(drProj("ivm_flkit")) = "A" OrElse NTSCStr(drProj("ivm_flkit")) = "S" Then
                        Continue For
                    End If
                    nTotCosto += NTSCDec(drProj("ivm_costocons"))
                Next

                'vado ad aggiornare il costo sul padre
                Dim drProjPadre As DataRow = dttECprj.Select("ivm_flkit = 'A' OR ivm_flkit = 'S'")(0)
                ' Only the first A/S row found is updated, and ivm_ultagg is set to the current
                ' time.
                strSQL = " UPDATE IMPREVMOV SET " &
                    "    ivm_costocons = " & CLN__STD.CdblSQL(nTotCosto) & "," &
                    "     ivm_vocecons = " & CLN__STD.CstrSQL(If(nTotCosto > 0, "S", "N")) & "," &
                    "     ivm_ultagg = " & CLN__STD.CdataoraSQL(DateTime.Now.ToString) &
                    " WHERE codditt = " & CLN__STD.CstrSQL(strDitta) &
                    "   AND ivm_anno = " & nAnno &
                    "   AND ivm_serie = " & CLN__STD.CstrSQL(strSerie) &
                    "   AND ivm_idproj = " & nIdProj &
                    "   AND ivm_vers = " & nVersione &
                    "   AND ivm_id = " & NTSCInt(drProjPadre("ivm_id"))
                Execute(strSQL, , dbConn)

            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>funzione che controlla se esistono righe di progetto con cod. art e commessa uguale a quella del dato ordine proveniente da documenti</summary>
    Public Overridable Function VerificaCommessaRigaProgetto(strDitta As String, nTipoBF As Integer, strCodArt As String, nCommeca As Integer, nIdRigaPj As Integer, ByRef dttOut As System.Data.DataTable) As Boolean
        ' Returns True at once when nIdRigaPj is 0, without touching dttOut. It returns False when
        ' no active (status A) project holds order nCommeca, or when the document type has no
        ' tabtpbf row. Otherwise it queries row nIdRigaPj in the first project found and returns
        ' True even if that query yields no rows. The result carries an extra xx_tipo column
        ' holding the link type.
        Dim strSQL As String = ""
        Dim dttVerifica As New DataTable
        Dim dttTipoColl As New DataTable
        Try

            If nIdRigaPj = 0 Then Return True


            'Vedo se c'è un progetto associato alla commessa
            strSQL = " SELECT DISTINCT ipr_anno, ipr_serie, ipr_idproj, ipr_vers " &
                     " FROM impreven " &
                     " INNER JOIN imprevmov ON impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers " &
                     " WHERE impreven.codditt = " & CLN__STD.CstrSQL(strDitta) &
                     "   AND ipr_status = 'A' " &
                     "   AND ivm_commeca = " & nCommeca
            dttVerifica = Me.OpenRecordset(strSQL)
            ' Only status 'A' counts here, unlike GetImprevenDaCommeca, which also accepts 'C'.
            If dttVerifica.Rows.Count = 0 Then Return False


            'verifico le caratteristiche del TBF se c'è
            strSQL = " SELECT tabcaum.tb_codcaum, tabcaum.tb_flimpiant " &
                     " FROM tabtpbf " &
                     " LEFT JOIN tabcaum ON tabtpbf.tb_tcaumag = tabcaum.tb_codcaum " &
                     " WHERE tabtpbf.codditt = " & CLN__STD.CstrSQL(strDitta) &
                     "   AND tb_codtpbf = " & nTipoBF
            dttTipoColl = Me.OpenRecordset(strSQL)
            If dttTipoColl.Rows.Count = 0 Then Return False

            'Bisogna vedere se è un collegato a ciclo impiantisti associato al tbf cercato 
            Dim strTipoColl As String = GetTipoCollImpiantisti(NTSCInt(dttTipoColl.Rows(0)("tb_codcaum")))


            'Verifico il commesse
            With dttVerifica.Rows(0)
                ' The row must be open (ivm_vocechius 'N') and of type A, B or M. A non-blank
                ' strCodArt also restricts the article; a blank one leaves it out.
                strSQL = String.Format(" SELECT *, {0} AS xx_tipo
                    FROM imprevmov
                    INNER JOIN impreven ON impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers 
                    WHERE imprevmov.codditt = {1}
                      AND ivm_anno = {2}
                      AND ivm_serie = {3}
                      AND ivm_idproj = {4}
                      AND ivm_vers = {5}
                      AND ivm_commeca =  {6}
                      AND ipr_status = 'A' 
                      AND ivm_id = {7}
                      AND ivm_vocechius = 'N' 
                      AND ivm_tiporiga In ('A','B','M')
                      {8} ",
                       CLN__STD.CstrSQL(strTipoColl), 'tipo di collegamento from tbf cercato
                       CLN__STD.CstrSQL(strDitta), 'ditta corrente
                       NTSCInt(.Item("ipr_anno")), 'anno progetto
                       CLN__STD.CstrSQL(.Item("ipr_serie")), 'serie progetto
                       NTSCInt(.Item("ipr_idproj")), 'idproj
                       NTSCInt(.Item("ipr_vers")), 'versione
                       nCommeca,
                       nIdRigaPj,
                       IIf(String.IsNullOrWhiteSpace(strCodArt), "", " AND ivm_codart = " & CLN__STD.CstrSQL(strCodArt)).ToString) '==> o nella riga padre o nel figlio posso avere il commeca
            End With

            ' Link type C means the document type's causale has a non-blank tb_flimpiant. Any
            ' other value falls to the Else branch, including the empty string returned when the
            ' causale is not found.
            If strTipoColl = "C" Then
                'ordine da evadere
                Dim bConsentiEvsMultiDoc As Boolean = GetSettingBusDitt(strDitta, "BSIMGSPJ", "OPZIONI", ".", "ConsentiEvasioneMultiDoc", "0", "", "0")
                strSQL &= " AND ivm_constotcos = 'S' "

                ' When multi-document evasion is off (setting default "0") and tb_flimpiant is not
                ' 'A', the row must still have both quantity and packages left to consume. For
                ' example, quant 10 with quantcons 10 is excluded even if packages remain.
                If Not bConsentiEvsMultiDoc AndAlso dttTipoColl.Rows.Count > 0 AndAlso NTSCStr(dttTipoColl.Rows(0)("tb_flimpiant")) <> "A" Then
                    strSQL &= " AND ivm_quantcons < ivm_quant AND ivm_collicons < ivm_colli "
                End If

            Else
                ' Any other link type needs a row marked for revenue with quantity still to
                ' invoice. For example, quant 8 with quantfatt 8 is excluded.
                strSQL &= " AND ivm_constotric = 'S' AND ivm_quant-ivm_quantfatt > 0 "
            End If

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Marked Obsolete; delegates to the connection overload with Nothing. An exception here
    ''' returns 0, the default Integer.
    ''' </summary>
    <Obsolete>
    Public Overridable Function GetIDRigaProgetto() As Integer
        Try
            Return GetIDRigaProgetto(Nothing)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' A custom class registered through CheckInvokeCustomFunction can supply the id, and its
    ''' result is returned as an integer. Otherwise the new id is MAX(ivm_id)+1 over the whole
    ''' IMPREVMOV table, across every company and project. For example, a maximum of 41 gives 42.
    ''' The value is only read here, nothing is inserted. An exception returns 0.
    ''' </summary>
    Public Overridable Function GetIDRigaProgetto(ByRef dbConn As System.Data.Common.DbConnection) As Integer
        Dim strSQL As String = ""
        Dim dttProj As New DataTable
        Try
            Dim oCustResults As Object = Nothing
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), New ArrayList(New Object() {dbConn}), oCustResults) Then
                Return NTSCInt(oCustResults)
            End If


            'preso l'idriga piu grand, riprendo il progressivo
            strSQL = " SELECT MAX(ivm_id) AS ivm_id FROM IMPREVMOV "
            dttProj = Me.OpenRecordset(strSQL, , dbConn)

            'se non c'è la riga di progetto, allora lo inizializzo
            If dttProj.Rows.Count = 0 Then
                ' MAX always yields one row, so on an empty table this branch is not reached. The
                ' null maximum then goes through NTSCInt before the +1.
                Return 1
            End If

            'Altrimenti, incremento l'ultimo progressivo
            Return NTSCInt(dttProj.Rows(0)("ivm_id")) + 1

        Catch ex As Exception
            GestErr(ex, Me)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Finds the ivm_id of a type 'R' row linked to the document described by drET's et_tipork,
    ''' et_anno, et_serie and et_numdoc, in any project of the company. Returns the first match, 0
    ''' when there is none, and also 0 after an exception.
    ''' </summary>
    Public Overridable Function GetRigaRicavoProgetto(strDittaCorrente As String, drET As DataRow) As Integer
        Dim strSQL As String = ""
        Dim dttProj As New DataTable

        Try

            strSQL = " SELECT ivm_id FROM IMPREVMOV " &
                     " WHERE codditt = " & CLN__STD.CstrSQL(strDittaCorrente) &
                     " AND ivm_tiporiga = 'R' " &
                     " AND ivm_mmtipork = " & CLN__STD.CstrSQL(drET("et_tipork")) &
                     " AND ivm_mmanno = " & NTSCInt(drET("et_anno")) &
                     " AND ivm_mmserie = " & CLN__STD.CstrSQL(drET("et_serie")) &
                     " AND ivm_mmnumdoc = " & NTSCInt(drET("et_numdoc"))
            dttProj = Me.OpenRecordset(strSQL)
            If dttProj.Rows.Count = 0 Then
                Return 0
            End If

            Return NTSCInt(dttProj.Rows(0)("ivm_id"))

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Maps a causale to a link type. A blank or whitespace tb_flimpiant gives "F"; any other
    ''' value, for example "A", gives "C". A missing causale or an error gives "". The lookup is not
    ''' filtered by company.
    ''' </summary>
    Public Overridable Function GetTipoCollImpiantisti(nCausale As Integer) As String
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tb_flimpiant FROM tabcaum WHERE tb_codcaum = " & nCausale.ToString
            Dim dttTipoColl As DataTable = Me.OpenRecordset(strSQL)
            If dttTipoColl.Rows.Count = 0 Then Return ""

            'Bisogna vedere se è un collegato a ciclo impiantisti associato al tbf cercato 
            If dttTipoColl.Rows(0)("tb_flimpiant").ToString.Trim = "" Then
                Return "F"
            Else
                'C =  collegato al progetto
                Return "C"
            End If

        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try
    End Function

    Public Overridable Function GetRigheProgetto(strDitta As String, nAnno As Integer, strSerie As String, nIdProj As Integer, nVers As Integer,
                                                 strRighe As String) As DataTable
        Try
            ' Each comma-separated id is trimmed and converted with NTSCInt before it goes into
            ' the IN list, so only integer text reaches the SQL. For example, " 5, 7" becomes
            ' "5,7". A Nothing strRighe is treated as an empty string.
            Dim strRigheSicure As String = String.Join(",", If(strRighe, "").Split(","c).Select(Function(strId) NTSCInt(strId.Trim).ToString))
            Dim strSQL As String = " SELECT * FROM IMPREVMOV" &
                                   " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                                   " AND ivm_anno = " & nAnno.ToString &
                                   " AND ivm_serie = " & CLN__STD.CStrSQL(strSerie) &
                                   " AND ivm_idproj = " & nIdProj.ToString &
                                   " AND ivm_vers = " & nVers.ToString &
                                   " AND ivm_id IN (" & strRigheSicure & ")" &
                                   " ORDER BY ivm_ivlid, ivm_commeca, ivm_ordin "


            ' Rows come back ordered by ivm_ivlid, then ivm_commeca, then ivm_ordin. An exception
            ' returns an empty DataTable instead of Nothing.
            Return Me.OpenRecordset(strSQL)

        Catch ex As Exception
            GestErr(ex, Me)
            Return New DataTable
        End Try
    End Function

    'questa funzione va a prendere tutte le righe del KIT in base alla riga padre del KIT
    Public Overridable Function GetRigheKitProgetto(strDitta As String, nAnno As Integer, strSerie As String, nIdProj As Integer, nVers As Integer,
                                                    nKtRiga As Integer, nIvlId As Integer) As DataTable
        Try
            ' Unlike GetKitImprevmov, this also filters on ivm_ivlid and excludes the A/S parent
            ' rows, so only the kit's child rows are returned.
            Dim strSQL As String = " SELECT * FROM IMPREVMOV" &
                                   " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                                   " AND ivm_anno = " & nAnno.ToString &
                                   " AND ivm_serie = " & CLN__STD.CStrSQL(strSerie) &
                                   " AND ivm_idproj = " & nIdProj.ToString &
                                   " AND ivm_vers = " & nVers.ToString &
                                   " AND ivm_ktriga = " & nKtRiga.ToString &
                                   " AND ivm_ivlid = " & nIvlId.ToString &
                                   " AND ivm_flkit <> 'S' " &
                                   " AND ivm_flkit <> 'A' "

            Return Me.OpenRecordset(strSQL)

        Catch ex As Exception
            GestErr(ex, Me)
            Return New DataTable
        End Try
    End Function

    ''' <summary>
    ''' Returns True for every input; none of the parameters are read.
    ''' </summary>
    Public Overridable Function CercaRiferimentiProgetto(strDitta As String, strTipoRK As String, nAnno As Integer, strSerie As String, nNumDoc As Integer) As Boolean
        Try

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetDesTipoBF(strDitta As String, nCodTpbf As Integer) As String
        Try

            ' Returns the document type's description, or "" when the type does not exist for the
            ' company or the query fails.
            Dim dttCaum As DataTable = Me.OpenRecordset("SELECT tb_destpbf FROM tabtpbf WHERE codditt = " & CLN__STD.CstrSQL(strDitta) & " AND tb_codtpbf = " & nCodTpbf.ToString)
            If dttCaum.Rows.Count > 0 Then Return dttCaum.Rows(0)("tb_destpbf").ToString

            Return ""

        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try
    End Function

    Public Overridable Function GetFlagMatricole(strDitta As String, strCodart As String) As String
        Dim strSQL As String = ""
        Dim dttArti As New DataTable
        Try


            ' Returns the article's ar_gestmatr value as stored. "N" is returned when the article
            ' is not found for the company or the query throws.
            strSQL = " SELECT ar_gestmatr FROM artico " &
                    " WHERE codditt = " & CLN__STD.CstrSQL(strDitta) &
                    " AND ar_codart = " & CLN__STD.CstrSQL(strCodart)

            dttArti = Me.OpenRecordset(strSQL)
            If dttArti.Rows.Count = 0 Then Return "N"
            Return dttArti.Rows(0)("ar_gestmatr").ToString

        Catch ex As Exception
            GestErr(ex, Me)
            Return "N"
        End Try
    End Function

End Class
