' Keeps a set of Crystal Reports print jobs in an in-memory DataTable, one row per job, keyed by a
' progressive job number. Load clones an empty template ReportDocument, loads the .rpt file into
' it and returns the number every other call needs. Callers then fill the row through SetJob or
' the setters for connection, parameters, formulas, selection, sorting and sections, and finally
' call Print to preview the report, print it or export it to PDF. Close, ExportToDiskPdf, the
' preview window's Disposed handler and Dispose release the report and remove the row. Job number
' 0 is never issued, so most methods treat it as "no job" and return at once; preview toolbar
' buttons carry the job number in their Tag so their click handlers can find the row again.
Imports System.IO
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

''' <summary>
''' oApp must be assigned before any call that can fail, because every Catch block builds its
''' NTSException from oApp.InfoError; oMenu is needed only by the publish button of the preview
''' toolbar.
''' </summary>
Public Class CRPE_NET
    '------------------------------------------------------------------------------------------------------------
    ' Classe gestione della stampa report
    '------------------------------------------------------------------------------------------------------------

    Private JOB As New DataTable                                             'Job di stampa
    ''' <summary>
    ''' Also supplies the databases used by SetConnection, the image directory for preview icons and
    ''' buttons, the output directory for exports and the translated messages.
    ''' </summary>
    Public oApp As CLE__APP = Nothing                                        'Applicazione
    ''' <summary>
    ''' Kept as Object and called late-bound, so RunChild is resolved at run time when the publish
    ''' button is pressed.
    ''' </summary>
    Public oMenu As Object = Nothing                                         'menu principale
    ''' <summary>
    ''' Only ever incremented, never reset, so job numbers start at 1 and are unique for the life of
    ''' the instance; 0 is therefore free to mean "no job" everywhere else.
    ''' </summary>
    Private nJobNetProgr As Integer = 0                                      'progressivo stampe 

    ''' <summary>
    ''' Template document that is never loaded itself; Load clones it so each job gets its own
    ''' ReportDocument.
    ''' </summary>
    Private oRepDoc As ReportDocument = Nothing

    ' Inizializza la tabella dei job
    '------------------------------------------------------------------------------------------------------------
    Public Sub New()

        ' Created before the columns are defined because Load depends on it for every job.
        oRepDoc = New ReportDocument         ' istanzio un report per fare il clone

        ' Every lookup in the class filters on this column with "nJob = n" and takes element (0)
        ' of the result, so a job number that is not in the table makes that index throw.
        JOB.Columns.Add("nJob", GetType(Integer))
        ' The column is typed but GetJob returns Object, so calls such as GetJob(n, "RPT").Close()
        ' are bound at run time, which requires Option Strict to be off for this file.
        JOB.Columns.Add("RPT", GetType(ReportDocument))

        ' form e oggetti visualizzazione in preview
        JOB.Columns.Add("oFrm", GetType(Form))
        ' Filled by Print when it previews or exports to PDF; oFrm_Disposed reads it back to
        ' release the viewer.
        JOB.Columns.Add("oView", GetType(CrystalReportViewer))
        ' The toolbar buttons are stored in the row so that oFrm_Disposed can detach their Click
        ' handlers and dispose them when the preview window goes away.
        JOB.Columns.Add("tlbRotate", GetType(ToolStripButton))
        JOB.Columns.Add("tlbPubblica", GetType(ToolStripButton))
        JOB.Columns.Add("tlbStampa", GetType(ToolStripButton))
        JOB.Columns.Add("tlbFiller2", GetType(ToolStripSeparator))
        JOB.Columns.Add("tlbExport", GetType(ToolStripButton))

        ' Chooses the preview path in Print; it also makes Close leave the job alone, since a
        ' previewed report is still shown and is freed by oFrm_Disposed instead.
        JOB.Columns.Add("bPrintToVideo", GetType(Boolean))
        ' When True, SetConnection passes the database name as the DSN instead of building a
        ' driver connection string.
        JOB.Columns.Add("bUsaDSN", GetType(Boolean))
        ' When True, SetConnection takes server, database and credentials from oApp.DbAp instead
        ' of oApp.Db.
        JOB.Columns.Add("bArcproc", GetType(Boolean))

        ' SetConnection updates subreport connections only when this is True; otherwise subreports
        ' keep whatever connection the .rpt file holds.
        JOB.Columns.Add("bSubreport", GetType(Boolean))

        ' per settaggio drv
        JOB.Columns.Add("PrnPrinterName", GetType(String))
        ' The Prn* integer columns default to -1, which Print's printer branch and tlbStampa_Click
        ' treat as "leave the driver setting unchanged".
        JOB.Columns.Add("PrnCopies", GetType(Integer))
        JOB.Columns.Add("PrnPaperOrientation", GetType(Integer))
        JOB.Columns.Add("PrnPrinterDuplex", GetType(Integer))
        JOB.Columns.Add("PrnScale", GetType(Integer))
        JOB.Columns.Add("PrnPrintQuality", GetType(Integer))
        JOB.Columns.Add("PrnYResolution", GetType(Integer))
        JOB.Columns.Add("PrnColor", GetType(Integer))
        ' Compared with PaperSize.RawKind of the printer's paper sizes, so it must hold a raw
        ' driver paper code.
        JOB.Columns.Add("PrnPaperSize", GetType(Integer))
        JOB.Columns.Add("PrnPaperLength", GetType(Integer))
        JOB.Columns.Add("PrnPaperWidth", GetType(Integer))
        ' Print assigns it to the report only when it differs from 0, and the printer branch
        ' matches it against PaperSource.RawKind.
        JOB.Columns.Add("PrnPaperSource", GetType(Integer))

        ' per settaggio grafiche anteprime
        JOB.Columns.Add("strPreviewCaption", GetType(String))
        ' Read by Print when configuring the viewer's export button.
        JOB.Columns.Add("bPreviewExportButton", GetType(Boolean))
        JOB.Columns.Add("bPreviewGroupTree", GetType(Boolean))
        ' Passed to CrystalReportViewer.Zoom after the viewer is built; the default 100 shows the
        ' page at full size.
        JOB.Columns.Add("lPreviewZoom", GetType(Integer))

        ' ditta e formule
        JOB.Columns.Add("Ditta", GetType(String))
        ' Table of Cod/Val pairs written by SetFormula; Print copies each Val into the formula
        ' field of the same name and then empties the table.
        JOB.Columns.Add("arFormule", GetType(DataTable))
        ' Cache of the report's own formula texts built by the first GetFormula call with
        ' upper-cased names; SetParametersValue looks up NAME_DEFAULT rows in it.
        JOB.Columns.Add("arFormuleGet", GetType(DataTable))

        ' These defaults are copied into each row created by JOB.NewRow in Load, so a freshly
        ' loaded job already has every option in its "not set" state.
        JOB.Columns("nJob").DefaultValue = 0
        JOB.Columns("RPT").DefaultValue = Nothing
        JOB.Columns("oFrm").DefaultValue = Nothing
        JOB.Columns("oView").DefaultValue = Nothing
        JOB.Columns("tlbRotate").DefaultValue = Nothing
        JOB.Columns("tlbPubblica").DefaultValue = Nothing
        JOB.Columns("tlbStampa").DefaultValue = Nothing
        JOB.Columns("tlbExport").DefaultValue = Nothing
        JOB.Columns("tlbFiller2").DefaultValue = Nothing
        JOB.Columns("bPrintToVideo").DefaultValue = False
        JOB.Columns("bUsaDSN").DefaultValue = False
        JOB.Columns("bArcproc").DefaultValue = False
        JOB.Columns("bSubreport").DefaultValue = False
        JOB.Columns("PrnPrinterName").DefaultValue = ""
        ' -1 is the "not set" marker tested before copying each of these values into
        ' PrinterSettings.
        JOB.Columns("PrnCopies").DefaultValue = -1
        JOB.Columns("PrnPaperOrientation").DefaultValue = -1
        JOB.Columns("PrnPrinterDuplex").DefaultValue = -1
        JOB.Columns("PrnScale").DefaultValue = -1
        JOB.Columns("PrnPrintQuality").DefaultValue = -1
        JOB.Columns("PrnYResolution").DefaultValue = -1
        JOB.Columns("PrnColor").DefaultValue = -1
        JOB.Columns("PrnPaperSize").DefaultValue = -1
        JOB.Columns("PrnPaperLength").DefaultValue = -1
        JOB.Columns("PrnPaperWidth").DefaultValue = -1
        JOB.Columns("PrnPaperSource").DefaultValue = -1
        JOB.Columns("strPreviewCaption").DefaultValue = ""
        JOB.Columns("bPreviewExportButton").DefaultValue = True
        JOB.Columns("bPreviewGroupTree").DefaultValue = False
        JOB.Columns("lPreviewZoom").DefaultValue = 100

        ' ditta e formule
        JOB.Columns("Ditta").DefaultValue = ""                      ' Ditta
        ' A default of Nothing is stored as DBNull.Value in new rows, which is why SetFormula,
        ' GetFormula and Print test these cells with Equals(DBNull.Value).
        JOB.Columns("arFormule").DefaultValue = Nothing             'formule
        JOB.Columns("arFormuleGet").DefaultValue = Nothing          'formule


    End Sub

    ' assegna una proprieta a un job
    '------------------------------------------------------------------------------------------------------------
    Public Function SetJob(ByVal nJob As Integer, ByVal strProperty As String, ByVal value As Object) As Boolean
        Try
            ' strProperty must be a column name; DataTable column lookup ignores case when no
            ' exact match exists, so "rpt" and "RPT" reach the same column. An unknown job or
            ' column throws and is rethrown as NTSException.
            JOB.Select("nJob = " & nJob.ToString)(0).Item(strProperty) = value
            ' Commits the edit at once so the row never stays Modified; every other writer in the
            ' class does the same.
            JOB.AcceptChanges()
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function


    ' legge la proprieta di un job
    '------------------------------------------------------------------------------------------------------------
    Public Function GetJob(ByVal nJob As Integer, ByVal strProperty As String) As Object
        Try
            ' Unset reference columns come back as DBNull.Value, not Nothing, so callers that test
            ' the result must allow for both.
            Return JOB.Select("nJob = " & nJob.ToString)(0).Item(strProperty)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    ' carica il report e  rende valido il job
    '------------------------------------------------------------------------------------------------------------
    Public Function Load(ByVal strRpt As String) As Integer
        Dim strRptName As String = ""     'nome del report

        ' The counter is advanced before anything can fail, so a job number is consumed even when
        ' loading the file throws.
        Try
            ' nuovo job
            '----------------------------
            nJobNetProgr += 1

            ' The title is the file name minus its last four characters: "C:\rpt\Fatture.rpt"
            ' gives "Fatture.rpt" and then "Fatture", which assumes a dot plus a three-letter
            ' extension.
            strRptName = Path.GetFileName(strRpt)
            strRptName = strRptName.Substring(0, strRptName.Length - 4).Trim()

            ' prepara la tabella
            '----------------------------
            JOB.Rows.Add(JOB.NewRow)
            ' The row just added is the last one in Rows, so it is addressed by Count - 1.
            With JOB.Rows(JOB.Rows.Count - 1)
                .Item("nJob") = nJobNetProgr
                ' Each job gets its own clone of the unloaded template, so jobs never share report
                ' state; "rpt" hits the RPT column because column names match without regard to
                ' case.
                .Item("rpt") = oRepDoc.Clone
                ' OpenReportByTempCopy makes Crystal open a temporary copy of the file rather than
                ' the file itself.
                .Item("RPT").Load(strRpt, OpenReportMethod.OpenReportByTempCopy)
                ' The title is later used as the caption of the parameter window shown by
                ' SetParametersValue.
                .Item("RPT").SummaryInfo.ReportTitle = strRptName
            End With
            JOB.AcceptChanges()

            ' The returned number is the handle every other method takes as nPjob.
            Return nJobNetProgr
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ' chiude il report. Se è un job, lo butta via.
    '------------------------------------------------------------------------------------------------------------
    Public Sub Close(ByVal nPjob As Integer)

        Try
            'Controlla job iniziale 
            If nPjob = 0 Then
                ' 0 is the "no job" value, so closing it does nothing.
                Exit Sub
            End If

            ' chiude e libera report se era un job
            If JOB.Select("nJob = " & nPjob.ToString).Length > 0 Then
                ' chiude rpt se ne ha ancora dietro uno
                If CBool(GetJob(nPjob, "bPrintToVideo")) Then
                    ' A previewed job stays alive because its viewer still shows the report;
                    ' oFrm_Disposed releases it when the preview window is disposed.
                    Exit Sub
                Else
                    ' Closes and disposes the document, clears the cell and deletes the row, so
                    ' the job number is invalid afterwards; a number not in the table is ignored
                    ' without error.
                    GetJob(nPjob, "RPT").Close()
                    GetJob(nPjob, "RPT").Dispose()
                    SetJob(nPjob, "RPT", Nothing)
                    JOB.Select("nJob = " & nPjob.ToString)(0).Delete()
                    JOB.AcceptChanges()
                End If
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    ' imposta la connessione per le tabelle tenendo conto dell'eventuale sottocartella
    '------------------------------------------------------------------------------------------------------------
    Public Function SetConnection(ByVal nPjob As Integer) As Boolean

        ' ho sempre bisogno di questo 
        Dim strConnect As String = ""

        ' connessione attuale

        Dim SERVERDB As String = CType(oApp.Db, CLA__DBAS).ServerDB            ' xdittaxxCND
        ' Starts from the application's main database; the Bis and ARCPROC steps below may replace
        ' some of these four values before the connection string is built.
        Dim DSN As String = CType(oApp.Db, CLA__DBAS).Nome                     ' xdittaxxCND
        Dim UID As String = CType(oApp.Db, CLA__DBAS).NomeUt
        Dim PWD As String = CType(oApp.Db, CLA__DBAS).PwdUt

        ' 0 means no job: nothing to connect, reported as success.
        Dim crConnectionInfo As CrystalDecisions.Shared.ConnectionInfo = Nothing

        Try
            If nPjob = 0 Then Return True


            ' .....Correzione Bisitems
            If CLN__STD.IsBis Then
                ' Estrazione del database attuale
                Dim nBase As Integer = CType(oApp.Db, CLA__DBAS).Connect.ToUpper.IndexOf("DATABASE=")
                ' Under CLN__STD.IsBis the database name is taken from the live connection string
                ' rather than from Nome.
                If nBase > -1 Then
                    ' 9 is the length of "DATABASE=", so nBase moves to the first character of the
                    ' name.
                    nBase = nBase + 9
                    Dim nSpazio As Integer = CType(oApp.Db, CLA__DBAS).Connect.ToUpper.IndexOf(";", nBase)
                    ' The search ran on an upper-cased copy, but Substring runs on the original,
                    ' so the name keeps its case: "...;Database=Ditta01;uid=..." gives DSN
                    ' "Ditta01".
                    DSN = CType(oApp.Db, CLA__DBAS).Connect.Substring(nBase, nSpazio - nBase)
                End If
            End If

            ' Or evaluates both sides, so the first table's server name is always read; the second
            ' database is used either when the job asks for it or when the report was designed
            ' against a server named ARCPROC.
            If GetJob(nPjob, "bArcproc") Or GetJob(nPjob, "RPT").Database.Tables(0).LogOnInfo.ConnectionInfo.ServerName.ToUpper = "ARCPROC" Then
                SERVERDB = CType(oApp.DbAp, CLA__DBAS).ServerDB            ' xdittaxxCND
                DSN = CType(oApp.DbAp, CLA__DBAS).Nome                     ' xdittaxxCND
                UID = CType(oApp.DbAp, CLA__DBAS).NomeUt
                PWD = CType(oApp.DbAp, CLA__DBAS).PwdUt
            End If

            ' cerca il nome del database da utilizzare

            If GetJob(nPjob, "bUsaDSN") = False Then
                ' A user name of "*" selects Windows authentication, so no credentials go into the
                ' string.
                If UID = "*" Then
                    ' Example with server SRV and database D1: "Driver={SQL
                    ' Server};Server=SRV;Database=D1;Trusted_Connection=Yes".
                    strConnect = "Driver={SQL Server};Server=" + SERVERDB + ";Database=" + DSN + ";Trusted_Connection=Yes"
                Else
                    strConnect = "Driver={SQL Server};Server=" + SERVERDB + ";Database=" + DSN + ";uid=" + UID + ";pwd=" + PWD
                End If
                ' The main report's connection is replaced through DataSourceConnections.Item(0),
                ' so only its first connection is set.
                GetJob(nPjob, "RPT").DataSourceConnections.Clear()

                If UID = "*" Then
                    ' The third argument True marks the connection as using integrated security,
                    ' matching the trusted string built above.
                    GetJob(nPjob, "RPT").DataSourceConnections.Item(0).SetConnection(strConnect, DSN, True)

                Else
                    GetJob(nPjob, "RPT").DataSourceConnections.Item(0).SetConnection(strConnect, DSN, False)
                    ' With SQL authentication the credentials are passed again through SetLogon
                    ' after the connection is set.
                    GetJob(nPjob, "RPT").DataSourceConnections.Item(0).SetLogon(UID, PWD)
                End If

                ' ha anche le subreport
                If CBool(GetJob(nPjob, "bSubreport")) Then
                    Dim nSub As Integer = 0
                    ' Every connection of every subreport is set the same way as the main report,
                    ' reaching each subreport through OpenSubreport by name.
                    For nSub = 0 To (GetJob(nPjob, "RPT").Subreports.Count - 1)

                        Dim nNumDSN As Integer = 0
                        For nNumDSN = 0 To (GetJob(nPjob, "RPT").Subreports(nSub).DataSourceConnections.Count - 1)
                            If UID = "*" Then
                                GetJob(nPjob, "RPT").OpenSubreport(GetJob(nPjob, "RPT").Subreports(nSub).Name).DataSourceConnections(nNumDSN).SetConnection(strConnect, DSN, True)
                            Else
                                GetJob(nPjob, "RPT").OpenSubreport(GetJob(nPjob, "RPT").Subreports(nSub).Name).DataSourceConnections(nNumDSN).SetConnection(strConnect, DSN, False)
                                GetJob(nPjob, "RPT").OpenSubreport(GetJob(nPjob, "RPT").Subreports(nSub).Name).DataSourceConnections(nNumDSN).SetLogon(UID, PWD)
                            End If
                        Next nNumDSN
                    Next nSub
                End If

            Else
                ' DSN mode needs no connection string: the name is passed both as server and as
                ' database and credentials always go through SetLogon.
                strConnect = ""
                GetJob(nPjob, "RPT").DataSourceConnections.Clear()
                GetJob(nPjob, "RPT").DataSourceConnections.Item(0).SetConnection(DSN, DSN, False)
                GetJob(nPjob, "RPT").DataSourceConnections.Item(0).SetLogon(UID, PWD)
                ' ha anche le subreport
                If CBool(GetJob(nPjob, "bSubreport")) Then
                    Dim nSub As Integer = 0
                    For nSub = 0 To (GetJob(nPjob, "RPT").Subreports.Count - 1)

                        Dim nNumDSN As Integer = 0
                        For nNumDSN = 0 To (GetJob(nPjob, "RPT").Subreports(nSub).DataSourceConnections.Count - 1)

                            GetJob(nPjob, "RPT").OpenSubreport(GetJob(nPjob, "RPT").Subreports(nSub).Name).DataSourceConnections(nNumDSN).SetConnection(DSN, DSN, False)
                            GetJob(nPjob, "RPT").OpenSubreport(GetJob(nPjob, "RPT").Subreports(nSub).Name).DataSourceConnections(nNumDSN).SetLogon(UID, PWD)

                        Next nNumDSN
                    Next nSub
                End If


            End If


            ' tutto ok
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    ' riempimento parametri (nel report il valore è sempre un oggetto)
    '------------------------------------------------------------------------------------------------------------
    Public Function SetParametersValue(ByVal nPjob As Integer, ByVal dttRepPrint As DataTable, ByRef oFrmParent As FRM__CHIL) As Boolean

        Dim dttParFromRep As DataTable = Nothing
        Dim strDefault As String = ""
        Dim oRpt As ReportDocument
        Dim nPar As Integer

        Try
            ' 0 means no job: nothing to ask, reported as success.
            If nPjob = 0 Then Return True
            oRpt = CType(GetJob(nPjob, "RPT"), ReportDocument)
            ' Parameters are addressed by position here; that position is stored in the "index"
            ' column and reused by SetParameterValue below.
            For nPar = 0 To oRpt.DataDefinition.ParameterFields.Count - 1
                If oRpt.DataDefinition.ParameterFields(nPar).Kind = FieldKind.ParameterField Then
                    Dim strFormName As String = CType(oRpt.DataDefinition.ParameterFields(nPar), FieldDefinition).FormulaName
                    ' Parameters whose formula name begins with "{?Pm-" and those flagged IsLinked
                    ' are skipped, so only the ones left get a row in the table and are asked to
                    ' the user.
                    If (Not strFormName.StartsWith("{?Pm-") And Not oRpt.DataDefinition.ParameterFields(nPar).ParameterFieldUsage2 = ParameterFieldUsage2.IsLinked) Then

                        '----------------------------
                        ' controlli prinicipali
                        '----------------------------
                        If oFrmParent Is Nothing Then
                            ' Checked only once a parameter to ask is found, so reports without
                            ' such parameters work with a Nothing parent form.
                            Throw New NTSException(oApp.Tr(Me, 130301891146939370, "Il report deve chiede dei parametri di avvio all'utente, ma al motore di stampa non è stato passato il riferimento alla Form del Child che ha chiamato la stampa"))
                        End If


                        '----------------------------
                        ' prepara la tabella pars
                        '----------------------------
                        If dttParFromRep Is Nothing Then
                            ' The table is created lazily, so staying Nothing after the loop means
                            ' there was nothing to ask.
                            dttParFromRep = New DataTable
                            dttParFromRep.TableName = "params"

                            dttParFromRep.Columns.Add("index", GetType(Integer))
                            dttParFromRep.Columns.Add("nome", GetType(String))
                            dttParFromRep.Columns.Add("prompt", GetType(String))
                            dttParFromRep.Columns.Add("type", GetType(String))
                            dttParFromRep.Columns.Add("format", GetType(String))
                            dttParFromRep.Columns.Add("default", GetType(Object))
                            dttParFromRep.Columns.Add("values", GetType(String))
                            dttParFromRep.Columns.Add("min", GetType(Object))
                            dttParFromRep.Columns.Add("max", GetType(Object))
                            dttParFromRep.Columns.Add("valueout", GetType(Object))
                            dttParFromRep.Columns.Add("vals", GetType(Object))
                            dttParFromRep.Columns.Add("valn", GetType(Object))
                            dttParFromRep.Columns.Add("valc", GetType(Object))
                            dttParFromRep.Columns.Add("vald", GetType(Object))

                        End If

                        '----------------------------
                        ' aggiunge la linea 
                        '----------------------------
                        dttParFromRep.Rows.Add(dttParFromRep.NewRow)
                        With dttParFromRep.Rows(dttParFromRep.Rows.Count - 1)

                            ' nPar is the position in ParameterFields, the key later passed to
                            ' oRpt.SetParameterValue.
                            .Item("index") = nPar
                            .Item("nome") = CType(oRpt.DataDefinition.ParameterFields(nPar), FieldDefinition).Name

                            ' Missing or blank prompt text falls back to the parameter name.
                            If oRpt.DataDefinition.ParameterFields(nPar).PromptText IsNot Nothing AndAlso oRpt.DataDefinition.ParameterFields(nPar).PromptText.Trim <> "" Then
                                .Item("prompt") = oRpt.DataDefinition.ParameterFields(nPar).PromptText
                            Else
                                ' prompt è uguale a nome
                                .Item("prompt") = CType(oRpt.DataDefinition.ParameterFields(nPar), FieldDefinition).Name
                            End If

                            ' Type, edit mask and the list of values are passed to the parameter
                            ' window together with the prompt.
                            .Item("type") = CType(oRpt.DataDefinition.ParameterFields(nPar), FieldDefinition).ValueType
                            .Item("format") = oRpt.DataDefinition.ParameterFields(nPar).EditMask
                            .Item("default") = Nothing

                            ' carica i discrete values
                            .Item("values") = ""
                            Dim nVal As Integer = 0
                            ' Only discrete default values are listed; range values are skipped by
                            ' the type-name test.
                            For nVal = 0 To oRpt.DataDefinition.ParameterFields(nPar).DefaultValues.Count - 1

                                If (oRpt.DataDefinition.ParameterFields(nPar).DefaultValues(nVal)).GetType.ToString = "CrystalDecisions.Shared.ParameterDiscreteValue" Then
                                    ' Each value is written as "value|description§": values 1 "Sì"
                                    ' and 2 "No" build "1|Sì§2|No§".
                                    .Item("values") += CType(oRpt.DataDefinition.ParameterFields(nPar).DefaultValues(nVal), ParameterDiscreteValue).Value.ToString & "|" & CLN__STD.NTSCStr(CType(oRpt.DataDefinition.ParameterFields(nPar).DefaultValues(nVal), ParameterDiscreteValue).Description) & "§"
                                End If

                            Next

                            ' Drops the trailing separator, turning "1|Sì§2|No§" into "1|Sì§2|No";
                            ' an empty list stays "".
                            If .Item("values") <> "" Then .Item("values") = .Item("values").ToString.Substring(0, .Item("values").ToString.Length - 1)

                            ' impostazione
                            .Item("min") = Nothing
                            .Item("max") = Nothing
                            ' valueout is what the parameter window fills in and what
                            ' SetParameterValue receives.
                            .Item("valueout") = Nothing

                            Dim oRow As DataRow = JOB.Select("nJob = " & nPjob.ToString)(0)

                            ' Looks up the default in arFormuleGet under the upper-cased name with
                            ' spaces turned to underscores plus "_DEFAULT": parameter "Data
                            ' inizio" looks for "DATA_INIZIO_DEFAULT". The CType needs GetFormula
                            ' to have built that table first; a DBNull cell makes it throw.
                            Dim arRow_Dflt() As DataRow = CType(oRow("arFormuleGet"), DataTable).Select("Cod = " & CLN__STD.CStrSQL(CType(oRpt.DataDefinition.ParameterFields(nPar), FieldDefinition).Name.ToString.Replace(" ", "_").ToUpper & "_DEFAULT"))

                            ' Valore di DEFAULT
                            If arRow_Dflt.Length > 0 Then
                                ' The default is the text of a report formula, so a string literal
                                ' arrives wrapped in single quotes.
                                strDefault = CLN__STD.NTSCStr(arRow_Dflt(0).Item("val"))
                                ' "'ABC'" becomes "ABC"; text not both starting and ending with a
                                ' quote is kept unchanged.
                                If strDefault.StartsWith("'") And strDefault.EndsWith("'") Then
                                    strDefault = strDefault.Substring(1, strDefault.Length - 2)
                                End If
                                .Item("valueout") = strDefault
                            End If

                        End With

                        ' Committing per row keeps the table free of pending changes when it is
                        ' passed to the parameter window.
                        dttParFromRep.AcceptChanges()

                    End If
                End If
            Next

            ' se creato la tabella di parametri (non è detto perchè devono chiederne di avvio al lancio)
            If dttParFromRep Is Nothing Then Return True

            ' riempie i parametri
            oFrmParent.CrpeShowFormParam(oRpt.SummaryInfo.ReportTitle, dttParFromRep)
            ' A table left without columns after the window closes is taken as a refusal: False is
            ' returned and no parameter is set.
            If dttParFromRep.Columns.Count = 0 Then Return False

            ' setta i parametri indentificandoli col numero
            Dim ro As DataRow
            For Each ro In dttParFromRep.Rows
                ' Parameters are set by position, so the index saved earlier must still match the
                ' report's ParameterFields order.
                oRpt.SetParameterValue(ro.Item("index"), ro.Item("valueOut"))

                ' carica di ritorno il valore passato
                If dttRepPrint IsNot Nothing Then
                    ' dttRepPrint is optional; when given, the row whose "job" matches collects
                    ' every value passed to the report.
                    Dim arRep() As DataRow = dttRepPrint.Select("job = " & nPjob.ToString)
                    ' Appends "§index|value" for each parameter, so two parameters 0 and 1 with
                    ' values ABC and 5 add "§0|ABC§1|5".
                    If arRep.Length > 0 Then arRep(0).Item("par") += "§" & CLN__STD.NTSCStr(ro.Item("index")) & "|" & CLN__STD.NTSCStr(ro.Item("valueOut"))
                End If
            Next

            ' tutto ok
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' Runs on success, refusal and error alike, so the parameter table never outlives the
            ' call.
            If dttParFromRep IsNot Nothing Then
                dttParFromRep.Clear()
                dttParFromRep.Dispose()
                dttParFromRep = Nothing
            End If
        End Try
    End Function
    ' lancio della stampa (se no ParPrintToWindow restituisce il numero di pagine)
    '------------------------------------------------------------------------------------------------------------
    Public Function Print(ByVal nPjob As Integer, ByVal bPerExportPdf As Boolean, ByVal strPdfName As String) As Integer

        ' nRetPages is only returned through the Exit_Function label, used by the PDF export path;
        ' the preview and printer paths return 1.
        Dim i As Integer = 0, nRetPages As Integer = 0

        ' oggetti specifici video
        Dim oView As CrystalReportViewer = Nothing
        Dim myMethodInfo As System.Reflection.MethodInfo
        Dim myToolStrip As ToolStrip = Nothing
        Dim oCtrTab As Control
        Dim oTab As TabControl

        ' A job number of 0 gives -1, telling callers that nothing was printed.
        Try

            ' chiamata introdotta per gestire l'errore black
            If nPjob = 0 Then Return -1

            ' lancio la stampa
            Dim ardata() As DataRow
            Dim dttData As DataTable
            Dim nCountForm As Integer

            ' Formulas queued by SetFormula are applied now, just before printing, and only when
            ' at least one was queued.
            If JOB.Select("nJob = " & nPjob.ToString)(0).Item("arFormule").Equals(DBNull.Value) = False Then

                dttData = JOB.Select("nJob = " & nPjob.ToString)(0).Item("arFormule")

                If Not dttData Is Nothing Then

                    If dttData.Rows.Count > 0 Then
                        'for each per il giro per le formule che ho settato e che voglio stampare
                        For nCountForm = 0 To (GetJob(nPjob, "RPT").DataDefinition.FormulaFields.count - 1)

                            ' Each report formula field is looked up by name in the queued Cod
                            ' values; DataTable.Select compares without regard to case by default.
                            ardata = dttData.Select("Cod = " & CLN__STD.CStrSQL(GetJob(nPjob, "RPT").DataDefinition.FormulaFields(nCountForm).Name))

                            'ho individuato che per questo campo ho settato la formula
                            If ardata.Length > 0 Then
                                ' The queued value replaces the whole formula text of the matching
                                ' field.
                                GetJob(nPjob, "RPT").DataDefinition.FormulaFields(nCountForm).Text = CLN__STD.NTSCStr(ardata(0).Item("val"))
                            End If
                        Next nCountForm
                    End If

                    ' The queue is emptied after use, so formulas must be set again before a
                    ' second Print of the same job.
                    dttData.Clear()
                    dttData.AcceptChanges()

                End If

            End If

            ' These print options are copied to the report on every path, including preview and
            ' PDF export.
            GetJob(nPjob, "RPT").PrintOptions.PrinterName = GetJob(nPjob, "PrnPrinterName")
            GetJob(nPjob, "RPT").PrintOptions.PaperOrientation = GetJob(nPjob, "PrnPaperOrientation")
            GetJob(nPjob, "RPT").PrintOptions.PrinterDuplex = GetJob(nPjob, "PrnPrinterDuplex")
            GetJob(nPjob, "RPT").PrintOptions.PaperSize = GetJob(nPjob, "PrnPaperSize")

            'Impostazioni valide solo per laser con vassoni multipli (bypass, alto, basso, ecc)
            If GetJob(nPjob, "PrnPaperSource") <> 0 Then
                ' Paper source is copied only when it differs from 0.
                GetJob(nPjob, "RPT").PrintOptions.PaperSource = GetJob(nPjob, "PrnPaperSource")
            End If

            ' set le gestioni stampa per la chiamata e lo scarico parametri
            Dim oRow As DataRow = JOB.Select("nJob = " & nPjob.ToString)(0)

            ' se stampo a video o PDF
            If CBool(GetJob(nPjob, "bPrintToVideo")) = True OrElse bPerExportPdf = True Then

                ' PDF export also needs a viewer, but only preview gets a window to host it.
                oRow("oView") = New CrystalReportViewer
                oView = CType(oRow("oView"), CrystalReportViewer)
                ' oView is the row's viewer under a local name; the two refer to the same object.
                oView.Name = "oView"

                If bPerExportPdf = False Then      ' solo se non stampo su pdf

                    ' The wait cursor is reset in the Finally block whatever happens.
                    Cursor.Current = Cursors.WaitCursor

                    oRow("oFrm") = New Form

                    ' The Tag carries the job number so oFrm_Disposed can find the row when the
                    ' window is closed.
                    oRow("oFrm").Tag = nPjob

                    ' Handle dell'evento dispose sulla form
                    AddHandler CType(oRow("oFrm"), Form).Disposed, AddressOf oFrm_Disposed

                    ' The caption comes from the job's strPreviewCaption; tlbPubblica_Click and
                    ' tlbExport_Click later cut file names from this same caption.
                    oRow("oFrm").Name = "frmPreview"
                    oRow("oFrm").Text = GetJob(nPjob, "strPreviewCaption")
                    oRow("oFrm").ShowInTaskbar = True
                    oRow("oFrm").WindowState = FormWindowState.Maximized

                    ' setta l' icona per la preview
                    '--------------------------------
                    Try
                        ' Icon choice: friend.ico when CLN__STD.FRIENDLY, else rpt.ico if present,
                        ' else child.ico; any failure leaves the default icon.
                        If CLN__STD.FRIENDLY Then
                            oRow("oFrm").Icon = New System.Drawing.Icon(oApp.ChildImageDir & "\" & "friend.ico")
                        Else
                            If File.Exists(oApp.ChildImageDir & "\" & "rpt.ico") Then
                                oRow("oFrm").Icon = New System.Drawing.Icon(oApp.ChildImageDir & "\" & "rpt.ico")
                            Else
                                oRow("oFrm").Icon = New System.Drawing.Icon(oApp.ChildImageDir & "\" & "child.ico")
                            End If
                        End If
                    Catch
                    End Try

                    ' The viewer fills the whole preview window.
                    oView.Parent = oRow("oFrm")
                    oView.Dock = DockStyle.Fill

                End If

                'gestione della parte grafica dell'anteprima che ho sovrascritto
                oView.ActiveViewIndex = -1
                ' Common viewer settings for preview and export; the viewer's own refresh,
                ' parameter, close and print buttons are hidden because the class adds its own
                ' print and export buttons.
                oView.BorderStyle = BorderStyle.FixedSingle
                oView.Cursor = System.Windows.Forms.Cursors.Default
                oView.Location = New System.Drawing.Point(0, 0)
                oView.ShowParameterPanelButton = False
                oView.ShowRefreshButton = False
                oView.Size = New System.Drawing.Size(780, 517)
                oView.TabIndex = 0

                ' ShowCopyButton is set through reflection so the code runs against viewer
                ' versions that lack the property; when GetMethod returns Nothing the step is
                ' skipped.
                myMethodInfo = oView.GetType().GetMethod("set_ShowCopyButton")
                If Not myMethodInfo Is Nothing Then
                    myMethodInfo.Invoke(oView, New Object() {False})
                End If

                oView.ShowLogo = False


                ' The group tree button follows the job's bPreviewGroupTree option.
                oView.ShowGroupTreeButton = CBool(GetJob(nPjob, "bPreviewGroupTree"))
                oView.ShowExportButton = CBool(GetJob(nPjob, "bPreviewExportButton"))
                oView.ShowCloseButton = False
                oView.ShowPrintButton = False
                oView.ShowExportButton = False

                ' The side panel opens on the group tree only when its button is shown.
                If oView.ShowGroupTreeButton Then
                    oView.ToolPanelView = ToolPanelViewType.GroupTree
                Else
                    oView.ToolPanelView = ToolPanelViewType.None
                End If
                oView.EnableRefresh = False
                oView.EnableDrillDown = False

                ' The viewer shows the job's own document, so oFrm_Disposed later closes that same
                ' object through ReportSource.
                oView.ReportSource = GetJob(nPjob, "RPT")

                'La parte non è disponibile qundo esporto su pdf
                If bPerExportPdf = False Then

                    '-----------------------------------------------
                    ' carica la toolBar ///////////////////////////
                    '-----------------------------------------------

                    ' imposta la toolbar e relazione la barra del viewer passato
                    If oView.ShowGroupTreeButton = False Then

                        'Cerca il tabcontrol che è in questo caso il primo controllo
                        For Each oCtrTab In oView.Controls
                            ' Without the group tree, the first child whose type name contains
                            ' "PageView" is the page area; its tab strip is shrunk to a
                            ' 1-pixel-high button row and the area is moved to the top, hiding the
                            ' page tabs.
                            If oCtrTab.GetType.ToString.Contains("PageView") = True Then
                                If oCtrTab.Controls.Count > 0 Then
                                    ' Only the first control of the page area is treated as the
                                    ' TabControl; the loop stops at the first page area found.
                                    oTab = CType(oCtrTab.Controls(0), TabControl)

                                    oTab.SizeMode = TabSizeMode.Fixed
                                    oTab.ItemSize = New System.Drawing.Size(0, 1)
                                    oTab.Appearance = TabAppearance.Buttons
                                End If

                                oCtrTab.Top = 0

                                Exit For

                            End If

                        Next

                    End If


                    myToolStrip = Nothing

                    For i = 0 To (oView.Controls.Count - 1)
                        ' Finds the viewer's own toolbar by type name; the buttons below are added
                        ' to it, so it must exist when preview is used.
                        If oView.Controls(i).GetType.ToString.IndexOf("ToolStrip") > -1 Then
                            myToolStrip = CType(oView.Controls(i), ToolStrip)
                            Exit For
                        End If

                    Next i

                    ' The rotate button is appended at the end of the viewer's toolbar, unlike the
                    ' other buttons which are inserted at the front.
                    oRow("tlbRotate") = New ToolStripButton
                    AddHandler CType(oRow("tlbRotate"), ToolStripButton).Click, AddressOf tlbRotate_Click

                    oRow("tlbRotate").Text = "Ruota"
                    oRow("tlbRotate").ToolTipText = oApp.Tr(Me, 130300438291311928, "Ruota la pagina")
                    Try
                        oRow("tlbRotate").Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_rotate.gif")
                        oRow("tlbRotate").Text = ""
                    Catch ex As Exception
                        'Button senza immagine
                    End Try

                    ' When the image loads, the button shows only the picture, because its text is
                    ' then set to "".
                    myToolStrip.Items.Add(oRow("tlbRotate"))

                    ' Refresh is enabled again after the common setup turned it off;
                    ' tlbRotate_Click calls RefreshReport on this viewer.
                    oView.EnableRefresh = True

                    oRow("tlbPubblica") = New ToolStripButton
                    ' The job number in the Tag is how tlbPubblica_Click finds the job.
                    oRow("tlbPubblica").Tag = nPjob
                    AddHandler CType(oRow("tlbPubblica"), ToolStripButton).Click, AddressOf tlbPubblica_Click

                    oRow("tlbPubblica").Text = "Nuovo post"
                    oRow("tlbPubblica").ToolTipText = oApp.Tr(Me, 130443760279313954, "Nuovo post")
                    Try
                        oRow("tlbPubblica").Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "RETAIL_altricrediti.gif")
                        oRow("tlbPubblica").Text = ""
                    Catch ex As Exception
                        'Button senza immagine
                    End Try

                    oRow("tlbFiller2") = New ToolStripSeparator

                    'dopo che ho lanciato il pubblica lo disabilito fino alla rilettura dello stesso
                    oRow("tlbPubblica").Enabled = False

                    ' The publish button is enabled only when the user's SocialUser value is not
                    ' "N".
                    If oApp.User.SocialUser <> "N" Then
                        oRow("tlbPubblica").Enabled = True
                    End If


                    ' Print button, Tag set to the job number for tlbStampa_Click.
                    oRow("tlbStampa") = New ToolStripButton
                    oRow("tlbStampa").Tag = nPjob
                    AddHandler CType(oRow("tlbStampa"), ToolStripButton).Click, AddressOf tlbStampa_Click

                    oRow("tlbStampa").Text = "Stampa"
                    oRow("tlbStampa").ToolTipText = oApp.Tr(Me, 130443760241811034, "Stampa")
                    Try
                        oRow("tlbStampa").Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_print.gif")
                        oRow("tlbStampa").Text = ""
                    Catch ex As Exception
                        'Button senza immagine
                    End Try

                    oRow("tlbExport") = New ToolStripButton
                    oRow("tlbExport").Tag = nPjob
                    AddHandler CType(oRow("tlbExport"), ToolStripButton).Click, AddressOf tlbExport_Click

                    oRow("tlbExport").Text = "Esporta"
                    oRow("tlbExport").ToolTipText = oApp.Tr(Me, 130443760215126592, "Esporta")
                    Try
                        oRow("tlbExport").Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_export.gif")
                        oRow("tlbExport").Text = ""
                    Catch ex As Exception
                        'Button senza immagine
                    End Try

                    ' carica
                    myToolStrip.Items.Insert(0, oRow("tlbFiller2"))
                    ' Inserting each at position 0 in reverse order leaves the toolbar starting
                    ' with publish, print, export and the separator, followed by the viewer's own
                    ' items.
                    myToolStrip.Items.Insert(0, oRow("tlbExport"))
                    myToolStrip.Items.Insert(0, oRow("tlbStampa"))
                    myToolStrip.Items.Insert(0, oRow("tlbPubblica"))

                    ' carica le immagini
                    Try
                        ' The four inserted items shift the viewer's items by 4; when the group
                        ' tree button is shown the offset grows by 2 more.
                        If oView.ShowGroupTreeButton = True Then
                            i = 2
                        Else
                            i = 0
                        End If

                        ' With no group tree, items 4 to 7 get the navigation images and items 11
                        ' and 12 the zoom images; any index that does not exist lands in the Catch
                        ' and the remaining images are skipped.
                        myToolStrip.Items(4 + i).Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_movefirst.gif")
                        myToolStrip.Items(5 + i).Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_moveprevious.gif")
                        myToolStrip.Items(6 + i).Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_movenext.gif")
                        myToolStrip.Items(7 + i).Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_movelast.gif")
                        myToolStrip.Items(11 + i).Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_zoom.gif")
                        myToolStrip.Items(12 + i).Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\" & "prn_lente.gif")
                    Catch
                        ' eventuali mancanze di immagini
                    End Try

                End If
                ' Zoom is applied on both paths, after the toolbar is set up.
                oView.Zoom(CInt(GetJob(nPjob, "lPreviewZoom")))

                ' PDF export writes the file directly from the document; the viewer was only
                ' configured, never shown.
                If bPerExportPdf = True Then
                    '***************************************************
                    ' esportazione su pdf  senza visualizzare la form
                    '***************************************************
                    CType(GetJob(nPjob, "RPT"), ReportDocument).ExportToDisk(ExportFormatType.PortableDocFormat, strPdfName)

                    ' libera tutto
                    oView.Dispose()

                    ' Restituisce il numero delle pagine
                    nRetPages = GetTotalPageCount(nPjob)

                    ' Jumps past "Return 1" to the label below, so the PDF path returns the page
                    ' count instead; the Finally block still runs on the way.
                    GoTo Exit_Function

                Else
                    '***************************************************************
                    ' se va al video visualizza la form ///////////////////////////
                    '***************************************************************

                    oRow("oFrm").Show()

                    ' libera eventuali problemi
                    If GetTotalPageCount(nPjob) = 0 Then

                        ' chiude la form
                        oRow("oFrm").Close()

                        ' A report with no pages closes and disposes its window right away, which
                        ' fires oFrm_Disposed and frees the job.
                        Try
                            ' libera la form
                            oRow("oFrm").Dispose()
                        Catch ex As Exception
                        End Try
                    End If

                End If

            Else
                '***************************************************
                ' settaggio generico della driver della stampante
                ' agisco solo se lo compilo (-1)
                '***************************************************

                Dim printerSettings As New Printing.PrinterSettings

                ' set le gestioni drv stampa
                printerSettings.PrinterName = GetJob(nPjob, "PrnPrinterName")
                ' Each driver setting is copied only when it is not -1, so unset options keep the
                ' printer's defaults.
                If GetJob(nPjob, "PrnCopies") <> -1 Then
                    printerSettings.Copies = GetJob(nPjob, "PrnCopies")
                End If

                If GetJob(nPjob, "PrnPrinterDuplex") <> -1 Then
                    printerSettings.Duplex = GetJob(nPjob, "PrnPrinterDuplex")
                End If

                If GetJob(nPjob, "PrnPaperOrientation") <> -1 Then
                    ' PrnPaperOrientation 2 means landscape; any other set value means portrait.
                    printerSettings.DefaultPageSettings.Landscape = (GetJob(nPjob, "PrnPaperOrientation") = 2)
                End If

                If GetJob(nPjob, "PrnColor") <> -1 Then
                    ' PrnColor 1 means monochrome; any other set value means colour.
                    If GetJob(nPjob, "PrnColor") = 1 Then
                        printerSettings.DefaultPageSettings.Color = False
                    Else
                        printerSettings.DefaultPageSettings.Color = True
                    End If
                End If

                ' After this, the size is matched against the printer's own list of paper sizes by
                ' RawKind; when none matches, the default stays.
                printerSettings.DefaultPageSettings.PaperSize.RawKind = GetJob(nPjob, "PrnPaperSize")

                Dim x As Integer = 0
                Dim y As Integer = 0
                ' The first paper size with the same RawKind becomes the page's paper size.
                For x = 0 To printerSettings.PaperSizes.Count - 1
                    If printerSettings.PaperSizes.Item(x).RawKind = GetJob(nPjob, "PrnPaperSize") Then
                        printerSettings.DefaultPageSettings.PaperSize = printerSettings.PaperSizes.Item(x)
                        Exit For
                    End If
                Next

                ' The paper source is matched the same way; the default -1 matches only if the
                ' driver reports a source with that raw kind.
                For y = 0 To printerSettings.PaperSources.Count - 1
                    If printerSettings.PaperSources.Item(y).RawKind = GetJob(nPjob, "PrnPaperSource") Then
                        printerSettings.DefaultPageSettings.PaperSource = printerSettings.PaperSources.Item(y)
                        Exit For
                    End If
                Next

                ' Prints with these settings; False means the copies are not collated.
                CType(GetJob(nPjob, "RPT"), ReportDocument).PrintToPrinter(printerSettings, printerSettings.DefaultPageSettings, False)

            End If

            oRow = Nothing

            ' tutto ok
            Return 1


        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' Restores the normal cursor on every exit, including the GoTo to Exit_Function.
            Cursor.Current = Cursors.Default

        End Try
' Reached only by the GoTo from the PDF export branch, returning the page count counted after the
' export.
Exit_Function:
        Return nRetPages
    End Function
    '--------------------------------
    ' imposta la formula di selezione dei record
    '--------------------------------
    Public Sub RecordSelectionFormula(ByVal nPjob As Integer, ByVal strFormula As String)
        Try
            If nPjob = 0 Then Exit Sub

            ' The formula replaces any selection formula stored in the .rpt file.
            GetJob(nPjob, "RPT").RecordSelectionFormula = strFormula

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    '--------------------------------
    ' legge la formula di recordsearch
    '--------------------------------
    Public Function GetRecordSelectionFormula(ByVal nPjob As Integer) As String

        ' Unlike most methods this one has no Catch, so an unknown job surfaces as the
        ' NTSException raised inside GetJob.
        If nPjob = 0 Then Return ""

        Return GetJob(nPjob, "RPT").RecordSelectionFormula
    End Function

    '--------------------------------
    ' imposta la formula di groupsearch su oggetto rpt
    '--------------------------------
    Public Sub GroupSelectionFormula(ByVal nPjob As Integer, ByVal strFormula As String)
        Try
            If nPjob = 0 Then Exit Sub

            GetJob(nPjob, "RPT").DataDefinition.GroupSelectionFormula = strFormula

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub

    '--------------------------------
    ' legge la formula di groupsearch
    '--------------------------------
    Public Function GetGroupSelectionFormula(ByVal nPjob As Integer) As String

        Try
            If nPjob = 0 Then Return ""
            ' Any failure, including an unknown job, gives "" instead of an exception.
            Return GetJob(nPjob, "RPT").DataDefinition.GroupSelectionFormula
        Catch
            Return ""
        End Try

    End Function

    '--------------------------------
    ' Setta una porzione della formula di grouping (condizione del testo)
    '--------------------------------
    Public Sub SetGroupCondition(ByVal nPjob As Integer, ByVal sectionCode As Integer, ByVal ConditionField As String, ByVal Condition As Integer, ByVal SortDirection As Integer)

        Dim vFieldDef As FieldDefinition
        Dim strTable As String
        Dim strField As String
        Dim strCampo As String

        Try
            If nPjob = 0 Then Exit Sub
            ' Codes count groups from 3000: 3000 selects group 0 and 3002 selects group 2.
            sectionCode = sectionCode - 3000


            ' prima isola il nome del campo raw togliendo le graffe
            strCampo = ConditionField.Substring(1, ConditionField.Length - 2)

            'isola nome tabella e campo
            strTable = strCampo.Substring(0, strCampo.IndexOf("."))
            ' ConditionField has the form "{TABLE.FIELD}": the braces are stripped and the text is
            ' split at the first dot, giving table and field names.
            strField = strCampo.Substring(strCampo.IndexOf(".") + 1)

            ' The field must exist in that table of the report's database, otherwise the lookup
            ' throws and is rethrown.
            vFieldDef = GetJob(nPjob, "RPT").Database.Tables(strTable).Fields.Item(strField)

            ' The group's condition field and condition value are changed together on the same
            ' group.
            GetJob(nPjob, "RPT").DataDefinition.Groups(sectionCode).ConditionField = vFieldDef
            GetJob(nPjob, "RPT").DataDefinition.Groups(sectionCode).GroupOptions.Condition = Condition

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub

    '--------------------------------
    ' Setta le informazioni di formattazione della sezione
    '--------------------------------
    Public Sub SetSectionFormat(ByVal nPjob As Integer, ByVal sectionCode As Integer, ByVal nVisible As Integer, ByVal nNewPageBefore As Integer, ByVal nNewPageAfter As Integer, _
                                    ByVal nKeepTogether As Integer, ByVal nSuppressBlankSection As Integer, ByVal nResetPageNAfter As Integer, ByVal nPrintAtBottomOfPage As Integer, _
                                    ByVal lBackgroundColor As Integer, ByVal nUnderlaySection As Integer, _
                                    ByVal nShowArea As Integer, ByVal nFreeFormPlacement As Integer)

        Dim i As Integer
        Dim sectionNum As Integer = 0


        Try
            If nPjob = 0 Then Exit Sub

            ' conversione code
            Select Case sectionCode
                ' Codes in thousands become the numeric section kind compared below; any code not
                ' listed, such as 6000, leaves sectionNum at 0.
                Case 1000
                    sectionNum = 1
                Case 2000
                    sectionNum = 2
                Case 3000
                    sectionNum = 3
                Case 4000
                    sectionNum = 4
                Case 5000
                    sectionNum = 5
                Case 7000
                    sectionNum = 7
                Case 8000
                    sectionNum = 8
            End Select

            ' Turns the kind into the index of the first section of that kind, since a report can
            ' hold several sections of one kind.
            For i = 0 To GetJob(nPjob, "RPT").ReportDefinition.Sections.Count - 1

                If GetJob(nPjob, "RPT").ReportDefinition.Sections(i).Kind = sectionNum Then
                    sectionNum = i
                    Exit For
                End If

            Next i

            With GetJob(nPjob, "RPT").ReportDefinition.Sections(sectionNum).SectionFormat

                ' Integer flags are assigned to Boolean properties, so any non-zero value counts
                ' as True.
                .EnableSuppress = nVisible
                .EnableNewPageBefore = nNewPageBefore
                .EnableNewPageAfter = nNewPageAfter
                .EnableKeepTogether = nKeepTogether
                .EnableSuppressIfBlank = nSuppressBlankSection
                .EnableResetPageNumberAfter = nResetPageNAfter
                .EnablePrintAtBottomOfPage = nPrintAtBottomOfPage
                ' lBackgroundColor is read as a 32-bit ARGB value: -1 is &HFFFFFFFF, opaque white.
                .BackgroundColor = System.Drawing.Color.FromArgb(lBackgroundColor)
                .EnableUnderlaySection = nUnderlaySection
                .EnableSuppress = nShowArea

            End With

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    '--------------------------------
    ' Legge le informazioni di formattazione della sezione
    '--------------------------------
    Public Sub GetSectionFormat(ByVal nPjob As Integer, ByRef sectionCode As Integer, ByRef nVisible As Integer, ByRef nNewPageBefore As Integer, ByRef nNewPageAfter As Integer, _
                                    ByRef nKeepTogether As Integer, ByRef nSuppressBlankSection As Integer, ByRef nResetPageNAfter As Integer, ByRef nPrintAtBottomOfPage As Integer, _
                                    ByRef lBackgroundColor As Integer, ByRef nUnderlaySection As Integer, _
                                    ByRef nShowArea As Integer, ByRef nFreeFormPlacement As Integer)

        Dim i As Integer
        Dim sectionNum As Integer = 0

        Try
            If nPjob = 0 Then Exit Sub

            ' conversione code
            Select Case sectionCode
                ' Same code-to-kind table as SetSectionFormat; sectionCode is passed ByRef but
                ' left as it was.
                Case 1000
                    sectionNum = 1
                Case 2000
                    sectionNum = 2
                Case 3000
                    sectionNum = 3
                Case 4000
                    sectionNum = 4
                Case 5000
                    sectionNum = 5
                Case 7000
                    sectionNum = 7
                Case 8000
                    sectionNum = 8
            End Select

            ' Picks the first section of the requested kind, as in SetSectionFormat.
            For i = 0 To GetJob(nPjob, "RPT").ReportDefinition.Sections.Count - 1

                If GetJob(nPjob, "RPT").ReportDefinition.Sections(i).Kind = sectionNum Then
                    sectionNum = i
                    Exit For
                End If

            Next i

            With GetJob(nPjob, "RPT").ReportDefinition.Sections(sectionNum).SectionFormat

                ' Booleans converted to Integer in VB give -1 for True and 0 for False, so callers
                ' receive -1/0 rather than 1/0.
                nVisible = .EnableSuppress
                nNewPageBefore = .EnableNewPageBefore
                nNewPageAfter = .EnableNewPageAfter
                nKeepTogether = .EnableKeepTogether
                nSuppressBlankSection = .EnableSuppressIfBlank
                nResetPageNAfter = .EnableResetPageNumberAfter
                nPrintAtBottomOfPage = .EnablePrintAtBottomOfPage
                ' Returns the colour as a signed ARGB integer, the form SetSectionFormat expects
                ' back.
                lBackgroundColor = .BackgroundColor.ToArgb
                nUnderlaySection = .EnableUnderlaySection
                nShowArea = .EnableSuppress

            End With

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub
    '--------------------------------
    ' imposta una formula 
    '--------------------------------
    Public Sub SetFormula(ByVal nPjob As Integer, ByVal formulaName As String, ByVal formulaString As String)

        Dim oRow As DataRow, OldR As DataRow
        Dim ar() As DataRow
        Dim i As Integer

        Try
            ' 0 means no job: the formula is dropped without error.
            If nPjob = 0 Then Exit Sub

            oRow = JOB.Select("nJob = " & nPjob.ToString)(0)

            ' The queue table is created on the first SetFormula call for the job, with text
            ' columns Cod and Val.
            If oRow("arFormule").Equals(DBNull.Value) = True Then
                oRow("arFormule") = New DataTable
                CType(oRow("arFormule"), DataTable).Columns.Add("Cod")
                CType(oRow("arFormule"), DataTable).Columns.Add("Val")
            End If

            ' Entries already queued under this name are deleted first, so the last call for a
            ' name wins.
            ar = CType(oRow("arFormule"), DataTable).Select("Cod = " & CLN__STD.CStrSQL(formulaName))

            For i = 0 To ar.Length - 1
                OldR = ar(i)
                OldR.Delete()
            Next

            ' Only queued here; Print copies the text into the report's formula field and then
            ' empties the queue.
            CType(oRow("arFormule"), DataTable).Rows.Add(New Object() {formulaName, formulaString})

            ' Deleted rows leave the table now, leaving exactly one entry per name.
            CType(oRow("arFormule"), DataTable).AcceptChanges()

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    '--------------------------------
    ' Legge una formula 
    '--------------------------------
    Public Function GetFormula(ByVal nPjob As Integer, ByVal formulaName As String) As String
        Dim oRow As DataRow
        Dim ar() As DataRow
        Dim i As Integer

        Try
            If nPjob = 0 Then Return ""

            oRow = JOB.Select("nJob = " & nPjob.ToString)(0)

            ' The cache is built once per job from the report's own formula texts; later
            ' SetFormula calls go to arFormule and are not seen here.
            If oRow("arFormuleGet").Equals(DBNull.Value) = True Then

                oRow("arFormuleGet") = New DataTable
                CType(oRow("arFormuleGet"), DataTable).Columns.Add("Cod")
                CType(oRow("arFormuleGet"), DataTable).Columns.Add("Val")

                ' Names are stored upper-cased, so lookups below work whatever case the caller
                ' uses.
                For i = 0 To GetJob(nPjob, "RPT").DataDefinition.FormulaFields.count - 1

                    CType(oRow("arFormuleGet"), DataTable).Rows.Add(New Object() {GetJob(nPjob, "RPT").DataDefinition.FormulaFields(i).Name.ToString.ToUpper, GetJob(nPjob, "RPT").DataDefinition.FormulaFields(i).Text})

                Next i
            End If

            ' "Total" and "TOTAL" find the same row; an unknown name returns "".
            ar = CType(oRow("arFormuleGet"), DataTable).Select("Cod = " & CLN__STD.CStrSQL(formulaName.ToUpper))

            If ar.Length > 0 Then
                Return CLN__STD.NTSCStr(ar(0).Item("val"))
            Else
                Return ""
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ' Setta le indicazioni di ordinamento al livello Report-object
    '--------------------------------
    Public Sub SetNthSortField(ByVal nPjob As Integer, ByVal SortNumber As Integer, ByVal SortFieldName As String, ByVal Direction As Integer)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim esiste As Boolean = False
        Dim vFieldDef0 As FieldDefinition = Nothing       'temp del campo di ordinamento
        Dim vFieldDef1 As FieldDefinition = Nothing
        Dim iDir0 As Integer = 0
        Dim vFieldDef2 As FieldDefinition = Nothing
        Dim iDir1 As Integer = 0
        Dim nNumSort As Integer = 0                      'num di sort trovati
        Dim nSortEffettivo As Integer = -1               'num effettivo del sort da agganciare
        Dim vFieldCriteri As FieldDefinition = Nothing   'campo preso per ricerca criterio di ordinamento  
        Dim strTable As String                           'gestione del field di riferimento
        Dim strField As String
        Dim strCampo As String
        Dim oRepDoc As ReportDocument                    'Posizione Report

        Try
            ' 0 means no job: nothing to sort.
            If nPjob = 0 Then Exit Sub

            ' The local oRepDoc hides the class field of the same name; here it is the job's own
            ' document.
            oRepDoc = CType(GetJob(nPjob, "RPT"), ReportDocument)

            ' SortFieldName comes as "{TABLE.FIELD}"; after trimming, the first and last
            ' characters are removed.
            SortFieldName = SortFieldName.Trim
            ' isolo nome tabella e campo togliendo graffe inizio e fine
            strCampo = SortFieldName.Substring(1, SortFieldName.Length - 2)

            ' A name that ended in "}}" would still end in "}" here, so one more brace is removed.
            If strCampo(strCampo.Length - 1) = "}" Then
                strCampo = strCampo.Substring(0, strCampo.Length - 1)
            End If

            'nome tabella e campo
            strTable = strCampo.Substring(0, strCampo.IndexOf("."))
            ' Table and field are split at the first dot and used to find the field in the
            ' report's database, which must exist.
            strField = strCampo.Substring(strCampo.IndexOf(".") + 1)

            'trovo il vero campo nel report
            vFieldCriteri = oRepDoc.Database.Tables(strTable).Fields(strField)

            '//////////////////////////////////////////////////////////////
            'trovo se esiste nei record già ordinati il campo che cerco ^/^
            '//////////////////////////////////////////////////////////////

            For j = 0 To oRepDoc.DataDefinition.SortFields.Count - 1
                ' Every sort of field type already present is counted and also moves the target
                ' slot: with two such sorts, SortNumber 0 addresses SortFields(2).
                If (oRepDoc.DataDefinition.SortFields(j).SortType = CrystalDecisions.Shared.SortFieldType.FieldSortField) Then
                    nNumSort += 1
                    SortNumber += 1
                End If
            Next

            'carico se ho il campo a quella posizione e lo cambio e basta
            If oRepDoc.DataDefinition.SortFields(SortNumber).Field.FormulaName = vFieldCriteri.FormulaName Then
                ' The field already sits at the target slot, so nothing changes, not even its
                ' direction.
                Return
            End If

            'trovo se ho già ordinato il sortfield nel resto dei Sort
            For i = 0 To oRepDoc.DataDefinition.SortFields.Count - 1
                ' Looks for the field anywhere else in the sort list; nSortEffettivo stays -1 when
                ' it is absent.
                If oRepDoc.DataDefinition.SortFields(i).Field.FormulaName = vFieldCriteri.FormulaName Then
                    nSortEffettivo = i
                    Exit For
                End If
            Next

            '/////////////////////////////////////////////////////////
            'Se non esiste aggiungo il nuovo campo di ordinamento ^/^
            '/////////////////////////////////////////////////////////
            If nSortEffettivo = -1 Then
                ' A field not yet sorted on replaces whatever sort sits at the target slot, with
                ' the requested direction.
                oRepDoc.DataDefinition.SortFields(SortNumber).Field = vFieldCriteri
                oRepDoc.DataDefinition.SortFields(SortNumber).SortDirection = CType(Direction, SortDirection)
                Return
            End If
            'quindi esiste proseguo solo se un ordinamento successivo
            If nSortEffettivo <= nNumSort Then    'non lo debbo cambiare
                ' A field already sorted at an index not above the count of field sorts is left
                ' where it is.
                Exit Sub
            Else
                'prendo quello che voglio spostare
                For i = 0 To CType(oRepDoc.Database.Tables(strTable).Fields.Count, Integer) - 1
                    ' Picks vFieldDef1, the first field of the same table that no sort uses; a
                    ' field named "ts" counts as unused even when a sort uses it.
                    esiste = True
                    For j = 0 To oRepDoc.DataDefinition.SortFields.Count - 1

                        ' Names are compared in lower case, so the match ignores case.
                        If oRepDoc.DataDefinition.SortFields(j).Field.Name.ToLower = oRepDoc.Database.Tables(strTable).Fields(i).Name.ToLower And oRepDoc.Database.Tables(strTable).Fields(i).Name.ToLower <> "ts" Then
                            esiste = False
                            Exit For
                        End If
                    Next
                    If (esiste) Then
                        ' vFieldDef1 is the placeholder used by the swaps below.
                        vFieldDef1 = oRepDoc.Database.Tables(strTable).Fields(i)
                        Exit For
                    End If
                Next i

                '/////////////
                'Primo caso 
                '/////////////

                'quelli in mezzo se esistono
                If (nSortEffettivo > SortNumber) Then
                    '///////////////////////////
                    ' indici in modo decrescente, ricordo il numero di sort!
                    '///////////////////////////
                    For i = nSortEffettivo - 1 To SortNumber Step -1
                        ' Moves the field up by swapping neighbours from nSortEffettivo - 1 down
                        ' to SortNumber: from index 5 to target 3 it swaps (4,5) then (3,4), and
                        ' the old 3 and 4 shift to 4 and 5.
                        vFieldDef0 = oRepDoc.DataDefinition.SortFields(i).Field


                        iDir0 = oRepDoc.DataDefinition.SortFields(i).SortDirection
                        vFieldDef2 = oRepDoc.DataDefinition.SortFields(i + 1).Field
                        iDir1 = oRepDoc.DataDefinition.SortFields(i + 1).SortDirection

                        ' Slot i first gets the placeholder, so during each swap it never holds
                        ' the same field as slot i + 1; both fields and directions are exchanged.
                        oRepDoc.DataDefinition.SortFields(i).Field = vFieldDef1

                        oRepDoc.DataDefinition.SortFields(i + 1).Field = vFieldDef0
                        oRepDoc.DataDefinition.SortFields(i + 1).SortDirection = CType(iDir0, SortDirection)
                        ' Slot i ends with the field that was at i + 1, including its direction.
                        oRepDoc.DataDefinition.SortFields(i).Field = vFieldDef2
                        oRepDoc.DataDefinition.SortFields(i).SortDirection = CType(iDir1, SortDirection)


                    Next
                Else
                    '/////////////
                    'Secondo caso
                    '/////////////
                    For i = nSortEffettivo To SortNumber - 1

                        ' Moves the field down by swapping neighbours from nSortEffettivo up to
                        ' SortNumber - 1: from index 2 to target 4 it swaps (2,3) then (3,4).
                        vFieldDef0 = oRepDoc.DataDefinition.SortFields(i).Field

                        iDir0 = oRepDoc.DataDefinition.SortFields(i).SortDirection
                        vFieldDef2 = oRepDoc.DataDefinition.SortFields(i + 1).Field
                        iDir1 = oRepDoc.DataDefinition.SortFields(i + 1).SortDirection

                        ' Same placeholder-then-swap sequence as in the first case.
                        oRepDoc.DataDefinition.SortFields(i).Field = vFieldDef1

                        oRepDoc.DataDefinition.SortFields(i + 1).Field = vFieldDef0
                        oRepDoc.DataDefinition.SortFields(i + 1).SortDirection = CType(iDir0, SortDirection)
                        oRepDoc.DataDefinition.SortFields(i).Field = vFieldDef2
                        oRepDoc.DataDefinition.SortFields(i).SortDirection = CType(iDir1, SortDirection)

                    Next

                End If
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub

    ' restituisce il numero totale di pagine del report del job
    '------------------------------------------------------------------------------------------------------------
    Public Function GetTotalPageCount(ByVal nPjob As Integer) As Integer
        Dim oRet As Integer
        Try
            ' 0 means no job: no pages.
            If nPjob = 0 Then Return 0

            ' Asks the format engine for the last page number, which formats the report if needed.
            oRet = GetJob(nPjob, "RPT").FormatEngine.GetLastPageNumber(New CrystalDecisions.Shared.ReportPageRequestContext())

            Return oRet

        Catch ' se non lo trova esce senza errori
            ' Any failure is reported as 0 pages; Print relies on 0 to close an empty preview
            ' window.
            Return 0

        End Try

    End Function

    '------------------------------------------------------------------------------------------------------------
    ' Esporta il report in formato Pdf specificando il path del pdf da creare
    ' Restituisce il numero della pagine effettivamente stampate
    '------------------------------------------------------------------------------------------------------------
    Sub ExportToDiskPdf(ByVal nPjob As Integer, ByVal strPdfName As String, ByVal bStampaPdfUsaPDFCreator As Boolean, ByRef nPrintPages As Integer)

        Try
            ' Exports and then closes the job, by passing False for bNoCloseJob.
            ExportToDiskPdf(nPjob, strPdfName, bStampaPdfUsaPDFCreator, nPrintPages, False)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' Esporta il report in formato Pdf specificando il path del pdf da creare
    ' Restituisce il numero della pagine effettivamente stampate
    '------------------------------------------------------------------------------------------------------------
    Sub ExportToDiskPdf(ByVal nPjob As Integer, ByVal strPdfName As String, ByVal bStampaPdfUsaPDFCreator As Boolean, ByRef nPrintPages As Integer, ByVal bNoCloseJob As Boolean)

        Dim bPDFCreatorRegModify As Boolean = False
        Dim oRegKey As Microsoft.Win32.RegistryKey
        Dim oRegKeyRipristino As Microsoft.Win32.RegistryKey

        Dim strPDFCreatorCurrentFilename As String = ""
        Dim strPDFCreatorCurrentOptions1 As String = ""
        Dim strPDFCreatorCurrentOptions2 As String = ""
        Dim strPDFCreatorCurrentOptions3 As String = ""
        Dim strPDFCreatorCurrentOptions4 As String = ""
        Dim strPDFCreatorCurrentOptions5 As String = ""
        Dim strPDFCreatorCurrentOptions6 As String = ""
        Dim strPDFCreatorCurrentOptions7 As String = ""


        Dim i As Integer

        Try
            ' -1 tells callers the export did not run; it stays -1 for job 0 or for a job number
            ' not in the table.
            nPrintPages = -1

            ' 0 means no job: nothing to export.
            If nPjob = 0 Then Exit Sub

            'Se sto stampando pdf su pdfcreator valutare la situazione dei registri
            If JOB.Select("nJob = " & nPjob.ToString).Length > 0 Then

                ' Two ways to produce the PDF: printing to the PDF printer whose autosave settings
                ' live under the registry key opened below, or Crystal's own export.
                If bStampaPdfUsaPDFCreator = True Then

                    'Registri per pdf creator
                    ' HKEY_CURRENT_USER\SOFTWARE\PDFCreator\Program 
                    oRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\PDFCreator\Program", True)
                    ' A missing key stops the export with a translated message before any registry
                    ' value is changed.
                    If oRegKey Is Nothing Then
                        Throw New System.Exception(oApp.Tr(Me, 130354794868824663, "Stampa su PDF: non è stato installato 'PDFCreator.exe', oppure dopo averlo installato non si è entrati con l'utente corrente di Windows nel programma PDFCreator.exe in menu 'Stampante->opzioni' e salvato"))
                    Else

                        'LETTURA VALORI ATTUALI
                        strPDFCreatorCurrentFilename = oRegKey.GetValue("AutosaveFilename")
                        ' The current settings are saved so the Finally block can write them back
                        ' after the print.
                        strPDFCreatorCurrentOptions1 = oRegKey.GetValue("AutosaveFormat")
                        strPDFCreatorCurrentOptions2 = oRegKey.GetValue("AutosaveDirectory")

                        strPDFCreatorCurrentOptions3 = oRegKey.GetValue("UseAutosave")
                        strPDFCreatorCurrentOptions4 = oRegKey.GetValue("AutosaveStartStandardProgram")
                        strPDFCreatorCurrentOptions5 = oRegKey.GetValue("UseAutosaveDirectory")
                        strPDFCreatorCurrentOptions6 = oRegKey.GetValue("SendEmailAfterAutoSaving")
                        strPDFCreatorCurrentOptions7 = oRegKey.GetValue("ShowAnimation")

                        ' Set before the first write, so the Finally block restores the values
                        ' even if a later write fails.
                        bPDFCreatorRegModify = True

                        'IMPOSTAZIONE MIA
                        oRegKey.SetValue("UseAutosave", "1")                                        'attiviamo l'utilizzo della cartella autosave
                        ' Autosave is pointed at the requested folder and file name, so the PDF
                        ' lands exactly at strPdfName.
                        oRegKey.SetValue("AutosaveDirectory", Path.GetDirectoryName(strPdfName))    'cartella directory autosave
                        oRegKey.SetValue("AutosaveFilename", Path.GetFileName(strPdfName))          'nome del file
                        oRegKey.SetValue("AutosaveFormat", "0")                                     'formato pdf, oppure png, ecc
                        oRegKey.SetValue("AutosaveStartStandardProgram", "")                        'non lanciare programmi terzi
                        oRegKey.SetValue("UseAutosaveDirectory", "1")                               'utilizzare cartella autosave
                        oRegKey.SetValue("SendEmailAfterAutoSaving", "")                            'non inviare email
                        oRegKey.SetValue("ShowAnimation", "1")                                      'mostra animazione di stampa in corso

                        ' The key is closed before printing so the printer reads the updated
                        ' values.
                        oRegKey.Close()
                        oRegKey = Nothing


                        ' The job is switched to direct printing of one copy on the printer named
                        ' "PDFCreator", overriding whatever the caller set.
                        SetJob(nPjob, "PrnPrinterName", "PDFCreator")
                        SetJob(nPjob, "PrnCopies", 1)
                        SetJob(nPjob, "bPrintToVideo", False)
                        ' Print follows its printer branch here, so its return value carries no
                        ' page count.
                        Print(nPjob, False, "")

                        ' Pages are counted after printing; the PDF file itself may still be in
                        ' progress.
                        nPrintPages = GetTotalPageCount(nPjob)

                        i = 0
                        ' Waits for the file in 500 ms steps and gives up after six steps, about
                        ' three seconds; the file may still be missing when the loop ends.
                        While (File.Exists(strPdfName) = False)
                            System.Threading.Thread.Sleep(500)  'Meno di mezzo secondo non è sufficiente
                            i += 1
                            'PDFCREATOR IMPIEGA MASSIMO 5 SECONDI PER GENERARE IL FILE
                            If i > 5 Then Exit While
                        End While

                        ' Lets pending window messages run before the extra one-second pause.
                        Application.DoEvents()

                        ' The fixed pause runs even when the file appeared early.
                        System.Threading.Thread.Sleep(1000)  ' Si ci vuole un secondo e mezzo circa prima di chiudere il form di log

                    End If

                Else

                    ' Orientation is applied only when set; Print copies the same value again
                    ' before exporting.
                    If GetJob(nPjob, "PrnPaperOrientation") <> -1 Then
                        GetJob(nPjob, "RPT").PrintOptions.PaperOrientation = GetJob(nPjob, "PrnPaperOrientation")
                    End If
                    ' Print's PDF branch exports and returns the page count.
                    nPrintPages = Print(nPjob, True, strPdfName)

                End If

                ' The job is released unless the caller keeps it; tlbPubblica_Click keeps it
                ' because the preview is still showing the report.
                If Not bNoCloseJob Then

                    GetJob(nPjob, "RPT").Close()
                    GetJob(nPjob, "RPT").Dispose()
                    SetJob(nPjob, "RPT", Nothing)
                    JOB.Select("nJob = " & nPjob.ToString)(0).Delete()
                End If

                ' Also commits the deletion, so the row leaves the table.
                JOB.AcceptChanges()

            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        Finally

            ' Restores the printer's autosave settings only if this call changed them, on success
            ' and on error alike.
            If bStampaPdfUsaPDFCreator = True And bPDFCreatorRegModify = True Then

                oRegKeyRipristino = Registry.CurrentUser.OpenSubKey("SOFTWARE\PDFCreator\Program", True)

                ' Each value goes back under the name it was read from, in any order.
                oRegKeyRipristino.SetValue("UseAutosave", strPDFCreatorCurrentOptions3)                'attiviamo l'utilizzo della cartella autosave
                oRegKeyRipristino.SetValue("AutosaveDirectory", strPDFCreatorCurrentOptions2)          'cartella directory autosave
                oRegKeyRipristino.SetValue("AutosaveFilename", strPDFCreatorCurrentFilename)           'nome del file
                oRegKeyRipristino.SetValue("AutosaveFormat", strPDFCreatorCurrentOptions1)             'formato pdf, oppure png, ecc
                oRegKeyRipristino.SetValue("AutosaveStartStandardProgram", strPDFCreatorCurrentOptions4)               'non lanciare programmi terzi
                oRegKeyRipristino.SetValue("UseAutosaveDirectory", strPDFCreatorCurrentOptions5)               'utilizzare cartella autosave
                oRegKeyRipristino.SetValue("SendEmailAfterAutoSaving", strPDFCreatorCurrentOptions6)                    'non inviare email
                oRegKeyRipristino.SetValue("ShowAnimation", strPDFCreatorCurrentOptions7)                       'mostra animazione di stampa in corso

                oRegKeyRipristino.Close()
                oRegKeyRipristino = Nothing

            End If

        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------
    ' restituisce il numero di versione della dll
    '------------------------------------------------------------------------------------------------------------
    Function CrpeVersion() As Integer
        ' Builds a throwaway ReportDocument only to read its assembly-qualified name.
        Try
            ' da 0 a 99
            Dim RptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            ' The name contains "Version=" followed by the assembly version with dot-separated
            ' parts.
            Dim myAss As String = RptDoc.GetType.AssemblyQualifiedName
            RptDoc.Dispose()
            RptDoc = Nothing

            ' 8 is the length of "Version=", so nPos is the first digit of the major version.
            Dim nPos As Integer = myAss.IndexOf("Version=") + 8
            Dim nPunto As Integer = myAss.IndexOf(".", nPos)
            ' Only the digits up to the first dot are kept, so the result is the major version
            ' number alone.
            Return CInt(Val(myAss.Substring(nPos, nPunto - nPos)))

        Catch
            ' Any failure reports version 0.
            Return 0
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    ' Restituisce la query SQL che serve per il lancio delle query
    '------------------------------------------------------------------------------------------------------------
    Function GetSQLQuery(ByVal nPjob As Integer) As String
        ' un job senza report non ha ricerche
        If nPjob = 0 Then Return ""

        ' Returns "" for every job.
        Return ""

    End Function

    '------------------------------------------------------------------------------------------------------------
    ' evento disposed gestito per liberare la form dei report .rpt
    '------------------------------------------------------------------------------------------------------------
    Public Sub oFrm_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        ' sender is the preview window, whose Tag holds the job number set by Print; it is read
        ' late-bound.
        Dim nJob As Integer = sender.tag

        Try
            ' Handles cleanup for one job: viewer, report and toolbar buttons; any exception ends
            ' it silently through the empty Catch.
            With JOB.Select("nJob = " & nJob.ToString)(0)

                ' elimina il viewer
                '----------------------------
                RemoveHandler CType(.Item("oFrm"), Form).Disposed, AddressOf oFrm_Disposed

                ' The viewer's ReportSource is the job's own document, so it is closed and
                ' disposed here before the job itself.
                If Not .Item("oView") Is Nothing Then
                    If Not .Item("oView").ReportSource Is Nothing Then
                        ' Closing the viewer's report here releases the same document that the RPT
                        ' column holds.
                        CType(.Item("oView").ReportSource, ReportDocument).Close()
                        CType(.Item("oView").ReportSource, ReportDocument).Dispose()
                    End If

                    .Item("oView").Dispose()
                    .Item("oView") = Nothing

                End If

                ' elimina il report
                '----------------------------
                If JOB.Select("nJob = " & nJob.ToString).Length > 0 Then
                    ' The job row is deleted only when it still exists and still has a report.
                    If GetJob(nJob, "RPT") IsNot Nothing Then
                        GetJob(nJob, "RPT").Close()
                        GetJob(nJob, "RPT").Dispose()
                        SetJob(nJob, "RPT", Nothing)                             'report
                        ' After this the job number is no longer valid for GetJob or SetJob.
                        JOB.Select("nJob = " & nJob.ToString)(0).Delete()
                        JOB.AcceptChanges()
                    End If
                End If

                ' elimina gli accessori della toolbar
                '----------------------------

                If Not .Item("tlbRotate") Is Nothing Then
                    ' Each toolbar button gets its Click handler removed before it is disposed,
                    ' matching the AddHandler calls in Print.
                    RemoveHandler CType(.Item("tlbRotate"), ToolStripButton).Click, AddressOf tlbRotate_Click
                    .Item("tlbRotate").Dispose()
                    .Item("tlbRotate") = Nothing
                End If

                If Not .Item("tlbPubblica") Is Nothing Then
                    RemoveHandler CType(.Item("tlbPubblica"), ToolStripButton).Click, AddressOf tlbPubblica_Click

                    .Item("tlbPubblica").Dispose()
                    .Item("tlbPubblica") = Nothing
                End If

                If Not .Item("tlbStampa") Is Nothing Then
                    RemoveHandler CType(.Item("tlbStampa"), ToolStripButton).Click, AddressOf tlbStampa_Click

                    .Item("tlbStampa").Dispose()
                    .Item("tlbStampa") = Nothing
                End If

                If Not .Item("tlbExport") Is Nothing Then
                    RemoveHandler CType(.Item("tlbExport"), ToolStripButton).Click, AddressOf tlbExport_Click

                    .Item("tlbExport").Dispose()
                    .Item("tlbExport") = Nothing
                End If


            End With

        Catch
            ' disposed da con default
        End Try

    End Sub

    Public Sub tlbRotate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim viewer As CrystalReportViewer = Nothing

        Try

            ' The button's owner is the viewer's toolbar, whose parent is the viewer itself.
            viewer = CType(CType(sender, ToolStripButton).Owner.Parent, CrystalReportViewer)

            ' Toggles between landscape and portrait on the document shown by the viewer.
            If viewer.ReportSource.PrintOptions.PaperOrientation = PaperOrientation.Landscape Then
                viewer.ReportSource.PrintOptions.PaperOrientation = PaperOrientation.Portrait
            Else
                viewer.ReportSource.PrintOptions.PaperOrientation = PaperOrientation.Landscape
            End If

            ' Refreshing re-renders the report with the new orientation.
            viewer.RefreshReport()


        Catch ex As Exception
            ' Errors are shown as text instead of being rethrown, since this runs from a button
            ' click.
            MsgBox(ex.ToString)

        End Try
    End Sub

    Public Sub tlbPubblica_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim nJob As Integer
        Dim strNomeFile As String

        Try

            ' Esporta il report su file
            '------------------------------------
            Try

                ' The job number comes from the button's Tag; 0 means no job.
                nJob = CType(CType(sender, ToolStripButton).Tag, Integer)
                If nJob = 0 Then Return
                strNomeFile = ""

                'Estensione
                If JOB.Select("nJob = " & nJob.ToString).Length > 0 Then
                    ' The file name is cut from the preview caption, which must contain a "[".
                    strNomeFile = GetJob(nJob, "strPreviewCaption")

                    ' Keeps the text before the first "[": "Fatture clienti [Ditta01]" gives
                    ' "Fatture clienti"; a caption with no "[" throws and the inner Catch ends the
                    ' click silently.
                    strNomeFile = strNomeFile.Substring(0, strNomeFile.IndexOf("[")).Trim()
                    strNomeFile = strNomeFile.Replace("\", "_")
                    strNomeFile = strNomeFile.Replace("/", "_")
                    strNomeFile = strNomeFile.Replace(":", "_")
                    strNomeFile = strNomeFile.Replace("*", "_")
                    strNomeFile = strNomeFile.Replace("?", "_")
                    strNomeFile = strNomeFile.Replace("""", "_")
                    strNomeFile = strNomeFile.Replace("<", "_")
                    strNomeFile = strNomeFile.Replace(">", "_")
                    strNomeFile = strNomeFile.Replace("|", "_")
                    ' Characters not allowed in Windows file names, and dots, all become "_", so
                    ' the name cannot carry its own extension.
                    strNomeFile = strNomeFile.Replace(".", "_")

                    Cursor.Current = Cursors.WaitCursor
                    ' Exports with bNoCloseJob True so the report stays usable in the open
                    ' preview; the wait cursor is reset in the Finally block.
                    Call ExportToDiskPdf(nJob, oApp.AscDir & "\" & strNomeFile & ".pdf", False, 0, True)
                    Cursor.Current = Cursors.Default

                    Dim datiPub As New CLE__CLDP

                    ' The path of the exported PDF goes to the child through strPar1 of the data
                    ' object.
                    datiPub.strPar1 = oApp.AscDir & "\" & strNomeFile & ".pdf"

                    ' Ditta comes from the job's Ditta column, empty unless set through SetJob.
                    oMenu.RunChild("SytaVan", "FRMXXNEWP", "", GetJob(nJob, "Ditta"), "", "BNXXSOCI", datiPub, "", False, True)

                    Try
                        ' The temporary PDF is deleted once RunChild returns; a failed delete is
                        ' ignored.
                        System.IO.File.Delete(oApp.AscDir & "\" & strNomeFile & ".pdf")
                    Catch ex As Exception
                    End Try

                End If

            Catch
            End Try

        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Sub

    Public Sub tlbStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nJob As Integer = 0
        Dim prntDlg As PrintDialog = Nothing
        Dim prntSettings As Printing.PrinterSettings = Nothing

        Try

            ' The job number comes from the button's Tag; 0 means no job.
            nJob = CType(CType(sender, ToolStripButton).Tag, Integer)
            If nJob = 0 Then Return

            ' The dialog lets the user choose a printer and a page range but not the current page,
            ' the selection or printing to file.
            prntDlg = New PrintDialog

            ' imposta tutti gli attributi
            '----------------------------
            prntDlg.UseEXDialog = True
            prntDlg.ShowHelp = False
            prntDlg.PrintToFile = False
            prntDlg.AllowCurrentPage = False
            prntDlg.AllowPrintToFile = False
            prntDlg.AllowSelection = False
            ' Page ranges are allowed; the dialog writes the user's choices into prntSettings.
            prntDlg.AllowSomePages = True

            prntSettings = New Printing.PrinterSettings

            ' imposta le gestioni drv stampa (a job that names no printer, as a preview's, prints on the default one)
            If GetJob(nJob, "PrnPrinterName") <> "" Then prntSettings.PrinterName = GetJob(nJob, "PrnPrinterName")
            ' The job's driver settings are applied as in Print: -1 leaves the default,
            ' orientation 2 is landscape, colour 1 is monochrome.
            If GetJob(nJob, "PrnCopies") <> -1 Then
                prntSettings.Copies = GetJob(nJob, "PrnCopies")
            End If

            If GetJob(nJob, "PrnPrinterDuplex") <> -1 Then
                prntSettings.Duplex = GetJob(nJob, "PrnPrinterDuplex")
            End If

            If GetJob(nJob, "PrnPaperOrientation") <> -1 Then
                ' PrnPaperOrientation 2 means landscape.
                prntSettings.DefaultPageSettings.Landscape = (GetJob(nJob, "PrnPaperOrientation") = 2)
            End If

            If GetJob(nJob, "PrnColor") <> -1 Then
                If GetJob(nJob, "PrnColor") = 1 Then
                    prntSettings.DefaultPageSettings.Color = False
                Else
                    prntSettings.DefaultPageSettings.Color = True
                End If
            End If

            ' Paper size and source are then matched against the printer's lists by RawKind,
            ' keeping the default when none matches.
            prntSettings.DefaultPageSettings.PaperSize.RawKind = GetJob(nJob, "PrnPaperSize")

            Dim x As Integer = 0
            Dim y As Integer = 0

            ' The first paper size with the job's RawKind is selected.
            For x = 0 To prntSettings.PaperSizes.Count - 1
                If prntSettings.PaperSizes.Item(x).RawKind = GetJob(nJob, "PrnPaperSize") Then
                    prntSettings.DefaultPageSettings.PaperSize = prntSettings.PaperSizes.Item(x)
                    Exit For
                End If
            Next

            For y = 0 To prntSettings.PaperSources.Count - 1
                If prntSettings.PaperSources.Item(y).RawKind = GetJob(nJob, "PrnPaperSource") Then
                    prntSettings.DefaultPageSettings.PaperSource = prntSettings.PaperSources.Item(y)
                    Exit For
                End If
            Next

            ' The dialog starts from the job's settings and edits the same object, so whatever the
            ' user changes is what gets printed.
            prntDlg.PrinterSettings = prntSettings

            ' Cancel prints nothing.
            If prntDlg.ShowDialog = DialogResult.Cancel Then Exit Sub

            ' Prints with the settings the user confirmed, not collated.
            GetJob(nJob, "RPT").PrintToPrinter(prntSettings, prntSettings.DefaultPageSettings, False)

        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            If prntDlg IsNot Nothing Then prntDlg.Dispose()
            prntDlg = Nothing
            prntSettings = Nothing

        End Try

    End Sub

    Public Sub tlbExport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nJob As Integer = 0
        Dim strExportFileName As String = "", strPDFFullPath As String
        Dim oForm As Form = Nothing
        Dim oLblDestination As Label = Nothing
        Dim oLblFormat As Label = Nothing
        Dim oCmdCancel As Button = Nothing
        Dim oCmdOK As Button = Nothing
        Dim oDestination As ComboBox = Nothing
        Dim oFormat As ComboBox = Nothing
        Dim strSuffix As String = ""


        Try

            ' The job number comes from the button's Tag; 0 means no job.
            nJob = CType(CType(sender, ToolStripButton).Tag, Integer)
            If nJob = 0 Then Return

            'Informazioni su primo form
            oForm = New Form

            oLblFormat = New Label
            oLblDestination = New Label
            oCmdCancel = New Button
            oCmdOK = New Button
            oDestination = New ComboBox
            oFormat = New ComboBox

            ' lblFormato
            '-------------------
            oLblFormat.AutoSize = True
            oLblFormat.Location = New System.Drawing.Point(12, 21)
            oLblFormat.Name = "Label1"
            oLblFormat.Size = New System.Drawing.Size(88, 13)
            oLblFormat.TabIndex = 0
            oLblFormat.Text = "Formato di export"

            ' lblDestinazione
            '-------------------
            oLblDestination.AutoSize = True
            oLblDestination.Location = New System.Drawing.Point(12, 60)
            oLblDestination.Name = "Label2"
            oLblDestination.Size = New System.Drawing.Size(68, 13)
            oLblDestination.TabIndex = 1
            oLblDestination.Text = "Destinazione"

            ' cmdCancel
            '-------------------
            oCmdCancel.Location = New System.Drawing.Point(177, 103)
            oCmdCancel.Name = "cmdCancel"
            oCmdCancel.Size = New System.Drawing.Size(75, 23)
            oCmdCancel.TabIndex = 2
            oCmdCancel.Text = "Annulla"
            oCmdCancel.UseVisualStyleBackColor = True

            ' cmdOk
            '-------------------
            oCmdOK.Location = New System.Drawing.Point(292, 103)
            oCmdOK.Name = "cmdOk"
            oCmdOK.Size = New System.Drawing.Size(75, 23)
            oCmdOK.TabIndex = 3
            oCmdOK.Text = "Esporta"
            oCmdOK.UseVisualStyleBackColor = True


            ' cbFormat
            '-------------------
            oFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            oFormat.FormattingEnabled = True
            ' The texts here are also the keys of the export If chain below; a new format needs an
            ' entry in both places with identical text.
            oFormat.Items.AddRange(New Object() {"Pdf (*.pdf)", "Rpt (*.rpt)", "Csv (*.csv)", "Excel 97-2003 (*.xls)", "Excel 97-2003 solo dati (*.xls)", "Excel (*.xlsx)", "Word (*.doc)", "Xml (*.xml)", "Rtf (*.rtf)", "Html (*.html)"})
            oFormat.Location = New System.Drawing.Point(127, 18)
            oFormat.Name = "cbFormat"
            oFormat.Size = New System.Drawing.Size(240, 21)
            oFormat.TabIndex = 4
            ' Pdf and Disco are preselected, so OK without changes exports a PDF to disk.
            oFormat.Text = "Pdf (*.pdf)"


            ' cbDestination
            '-------------------
            oDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            oDestination.FormattingEnabled = True
            oDestination.Items.AddRange(New Object() {"Disco", "e-mail"})
            oDestination.Location = New System.Drawing.Point(127, 57)
            oDestination.Name = "cbDestination"
            oDestination.Size = New System.Drawing.Size(240, 21)
            oDestination.TabIndex = 5
            oDestination.Text = "Disco"


            ' frmExport
            '-------------------
            oForm.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            oForm.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            oForm.ClientSize = New System.Drawing.Size(379, 142)
            oForm.Controls.Add(oDestination)
            oForm.Controls.Add(oFormat)
            oForm.Controls.Add(oCmdOK)
            oForm.Controls.Add(oCmdCancel)
            oForm.Controls.Add(oLblDestination)
            oForm.Controls.Add(oLblFormat)
            oForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            oForm.Name = "frmExport"
            oForm.ShowInTaskbar = False
            oForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            oForm.Text = "Esporta report"
            oForm.ResumeLayout(False)


            ' OK stores "destination|format" in the form's Tag; Cancel leaves Tag as Nothing.
            AddHandler oCmdOK.Click, AddressOf frmExport_cmdOk_Click
            AddHandler oCmdCancel.Click, AddressOf frmExport_cmdCancel_Click

            strExportFileName = ""
            ' Modal: the code below runs only after one of the two handlers closes the form.
            oForm.ShowDialog()

            ' A Nothing Tag leaves strExportFileName empty, meaning the user cancelled.
            If Not oForm.Tag Is Nothing Then strExportFileName = oForm.Tag.ToString

            'Rilascio eventi
            RemoveHandler oCmdOK.Click, AddressOf frmExport_cmdOk_Click
            RemoveHandler oCmdCancel.Click, AddressOf frmExport_cmdCancel_Click

            ' The dialog's controls and form are released before exporting, whatever the user
            ' chose.
            For Each ctlRem As Control In oForm.Controls
                ctlRem.Dispose()
                ctlRem = Nothing
            Next

            oForm.Dispose()
            oForm = Nothing

            ' Cancelled: no file is written.
            If strExportFileName = "" Then Exit Sub

            'Nome file in AscDir con estensione del tipo scelto
            strPDFFullPath = GetJob(nJob, "strPreviewCaption")

            ' Same caption-to-name rule as the publish button: text before the first "[" with
            ' forbidden characters and dots turned into "_".
            strPDFFullPath = strPDFFullPath.Substring(0, strPDFFullPath.IndexOf("[")).Trim()
            strPDFFullPath = strPDFFullPath.Replace("\", "_")
            strPDFFullPath = strPDFFullPath.Replace("/", "_")
            strPDFFullPath = strPDFFullPath.Replace(":", "_")
            strPDFFullPath = strPDFFullPath.Replace("*", "_")
            strPDFFullPath = strPDFFullPath.Replace("?", "_")
            strPDFFullPath = strPDFFullPath.Replace("""", "_")
            strPDFFullPath = strPDFFullPath.Replace("<", "_")
            strPDFFullPath = strPDFFullPath.Replace(">", "_")
            strPDFFullPath = strPDFFullPath.Replace("|", "_")
            strPDFFullPath = strPDFFullPath.Replace(".", "_")
            ' The default location is the application's AscDir; the disk destination may change it
            ' below.
            strPDFFullPath = oApp.AscDir & "\" & strPDFFullPath

            ' The extension comes from the last five characters of the choice: "Pdf (*.pdf)" gives
            ' ".pdf)" and then ".pdf", "Excel (*.xlsx)" gives "xlsx)" and then "xlsx".
            strSuffix = Right(strExportFileName, 5).Replace(")", "").Trim
            ' A leading dot, left by three-letter extensions, is removed so only one dot is added
            ' below.
            If strSuffix.Substring(0, 1) = "." Then strSuffix = strSuffix.Substring(1)

            strPDFFullPath += "." & strSuffix

            '-----------------------------------------------------------
            'Se scelto DISCO apro finestra di dialogo per confermare il nome e il path, se e-mail continuo senza dialogo
            If strExportFileName.Substring(0, 5) = "Disco" Then
                'APERTURA DI FINESTRA DI DIALOGO PER IL NOME DEL FILE

                Dim dlgSave As New SaveFileDialog
                dlgSave.ShowHelp = False
                dlgSave.InitialDirectory = Path.GetDirectoryName(strPDFFullPath)
                dlgSave.FileName = Path.GetFileName(strPDFFullPath)
                ' The filter is built from the format text: "Pdf (*.pdf)" becomes "Pdf |*.pdf",
                ' one description and one pattern.
                dlgSave.Filter = strExportFileName.Substring(strExportFileName.IndexOf("|") + 1).Replace("(", "|").Replace(")", "")
                dlgSave.FilterIndex = 0



                ' Cancel in the save dialog stops the export; otherwise the chosen path replaces
                ' the default.
                If dlgSave.ShowDialog = DialogResult.Cancel Then Exit Sub
                strPDFFullPath = dlgSave.FileName
            End If

            'Cancellazione file se già esistente
            If File.Exists(strPDFFullPath) Then File.Delete(strPDFFullPath)

            '-----------------------------------------------------------
            Cursor.Current = Cursors.WaitCursor

            ' The format is the part after "|", compared exactly with the combo texts.
            Dim strFormato As String = strExportFileName.Substring(strExportFileName.IndexOf("|") + 1).Trim()                           'porzione dopo la barretta verticale

            ' One branch per combo entry maps the text to the matching Crystal export format; a
            ' text with no branch exports nothing.
            If strFormato = "Pdf (*.pdf)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.PortableDocFormat, strPDFFullPath)

            ElseIf strFormato = "Rpt (*.rpt)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.CrystalReport, strPDFFullPath)

            ElseIf strFormato = "Csv (*.csv)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.CharacterSeparatedValues, strPDFFullPath)

            ElseIf strFormato = "Excel 97-2003 (*.xls)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.Excel, strPDFFullPath)

            ElseIf strFormato = "Excel 97-2003 solo dati (*.xls)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.ExcelRecord, strPDFFullPath)

            ElseIf strFormato = "Excel (*.xlsx)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.ExcelWorkbook, strPDFFullPath)

            ElseIf strFormato = "Word (*.doc)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.WordForWindows, strPDFFullPath)

            ElseIf strFormato = "Xml (*.xml)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.Xml, strPDFFullPath)

            ElseIf strFormato = "Rtf (*.rtf)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.RichText, strPDFFullPath)

            ElseIf strFormato = "Html (*.html)" Then
                GetJob(nJob, "RPT").ExportToDisk(ExportFormatType.HTML40, strPDFFullPath)

            End If

            Cursor.Current = Cursors.Default

            ' For e-mail the file stays in AscDir and its path becomes the attachment list, split
            ' on "+".
            If strExportFileName.Substring(0, 6) = "e-mail" Then
                Dim invia As New CLE__SEND
                invia.Init(oApp, Nothing, Nothing, "", False, "", "")
                ' Only the attachment is filled in; the other arguments are left empty or zero.
                invia.InviaMail("", "", "", "", "", strPDFFullPath.Split("+"c), False, "", "", "", 0, 0, "", True, "-", 0, " ", 0, 0, 0, 0, 0)
            Else
                'Informazione che il file è stato creato
                oApp.MsgBoxInfo(oApp.Tr(Me, 130443825080430233, "File generato correttamente"))

            End If

        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub

    '--------------------------------------------------------------
    ' Evento pulsante OK da form di scelta del formato di uscita
    '--------------------------------------------------------------
    Public Sub frmExport_cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Finds the combos by their Name inside the form and stores e.g. "Disco|Pdf (*.pdf)" in
        ' the form's Tag for tlbExport_Click.
        CType(sender, Button).FindForm.Tag = CType(sender, Button).FindForm.Controls("cbDestination").Text & "|" & CType(sender, Button).FindForm.Controls("cbFormat").Text
        CType(sender, Button).FindForm.Close()
    End Sub

    '--------------------------------------------------------------
    ' Evento pulsante Cancel da form scelta formato di uscita
    '--------------------------------------------------------------
    Public Sub frmExport_cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closing without setting Tag is what tlbExport_Click reads as cancel.
        CType(sender, Button).FindForm.Close()
    End Sub


    ' dispose
    '------------------------------------------------------------------------------------------------------------
    Public Sub Dispose()
        Dim ro As DataRow
        Try

            ' Releases every job still in the table, previewed or not.
            For Each ro In JOB.Rows
                ' Open previews are cleaned up by calling the Disposed handler directly, with the
                ' window as sender so its Tag gives the job number.
                If ro.Item("oFrm") IsNot Nothing AndAlso Not ro.Item("oFrm").Equals(DBNull.Value) Then
                    oFrm_Disposed(ro.Item("oFrm"), Nothing)
                End If

                ' Reports of jobs without a window are disposed here and their rows marked
                ' deleted.
                If ro.Item("RPT") IsNot Nothing Then
                    ro.Item("RPT").Dispose()
                    ro.Item("RPT") = Nothing
                    ' Delete only marks the row, so the loop goes on over the same rows;
                    ' AcceptChanges below removes them.
                    ro.Delete()
                End If
            Next

            ' After this the table is empty of deleted rows; any error along the way is swallowed
            ' so Dispose never throws.
            JOB.AcceptChanges()

        Catch
        End Try

    End Sub

End Class
