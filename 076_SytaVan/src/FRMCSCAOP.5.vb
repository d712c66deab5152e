' Partial form class that shows operator availability over fifteen days, each split into morning
' and afternoon slots, and returns the chosen operator and date to its caller through the
' parameter object. Init creates and initializes the business entity. The load handler then uses
' that entity to read the customer service configuration, check the four time bounds and fill the
' grid. The confirm, list and daily-plan handlers map the two-digit day suffix of a grid column to
' an entry of strDataPrev and write the results into oParam before closing. strField is shared
' state: the focus-change handler sets it, and the list and daily-plan handlers read it.
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__STD.ENUM__PATB
Imports System.Drawing

Partial Public Class FRMCSCAOP
    Inherits SytaVan.FRM__CHIL

#Region " Init "
    ''' <summary>
    ''' Stores the menu, app and parameter references, builds the designer components, creates the
    ''' entity and hooks its remote events. It returns False, after showing the error text, when the
    ''' entity cannot be created, and in that case the form has no entity to work with.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__PATB, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim oCleCaopTmp As Object
        Dim strError As String

        oMenu = Menu
        oApp = oMenu.App

        ' When no company is passed, the application's current company is used.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        If Ditta <> "" Then DittaCorrente = Ditta

        ' oParam is kept by reference, so the button handlers below hand their results back to the
        ' caller by writing into it.
        oParam = Param
        InitializeComponent()
        'aggiusto Minimumsize
        Me.MinimumSize = Me.Size

        Me.MinimizeBox = False

        strError = ""
        oCleCaopTmp = Nothing
        ' The entity is created late-bound into an Object and only assigned to the typed field
        ' once creation has succeeded. On failure, strError carries the reason into the message.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSCAOP" _
                     , "BECSCAOP", oCleCaopTmp _
                     , strError, NTSRunInDebugMode, DittaCorrente) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222144843750, "ERRORE in fase di creazione Entity:" & NTSCrLf & "|" & strError & "|"))
            Return False
        End If
        oCleCaop = oCleCaopTmp
        'init remoting
        bRemoting = Menu.Remoting("BNCSCAOP", strRemoteServer, strRemotePort)
        'eseguo l'init dell'entity
        oCleCaop.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)
        ' Events raised by the entity, locally or through remoting, are routed to
        ' GestisciEventiEntity.
        AddHandler oCleCaop.RemoteEvent, New SytaVan.NTSEventHandler(AddressOf GestisciEventiEntity)
        Return True
    End Function
#End Region

    Public Overridable Sub FRMCSCAOP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dTab As DataSet
        Dim dRow As DataRow
        Dim strErr As String
        Try
            'init dei controlli presenti nella context_menu, da mettere come prima riga del form_load
            InitControls()

            dTab = Nothing

            ' GetTabpecs fills dTab with the customer service configuration. With no TABPECS row
            ' for the current company, the form closes before anything else is loaded.
            oCleCaop.GetTabpecs(dTab)
            If dTab.Tables("TABPECS").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130078346859217338, "Attenzione!" + vbCrLf _
                            + "Impossibile utilizzare la funzionalità, prima configurare il programma 'Gestione customer service' per la ditta corrente."))
                Me.Close()
                Exit Sub
            End If

            ' Only the first configuration row is read.
            dRow = dTab.Tables("TABPECS").Rows(0)
            ' Each bound goes through ConvOra60Ora100 before being stored on the entity, and comes
            ' back through ConvOra100Ora60 when shown in the edit boxes below.
            oCleCaop.dInizioMattino = ConvOra60Ora100(NTSCDec(dRow("tb_orainizm")), oApp.NDecSuTempiDiba)
            oCleCaop.dFineMattino = ConvOra60Ora100(NTSCDec(dRow("tb_orafinem")), oApp.NDecSuTempiDiba)
            oCleCaop.dInizioPomeriggio = ConvOra60Ora100(NTSCDec(dRow("tb_orainizp")), oApp.NDecSuTempiDiba)
            oCleCaop.dFinePomeriggio = ConvOra60Ora100(NTSCDec(dRow("tb_orafinep")), oApp.NDecSuTempiDiba)

            dRow = Nothing

            strErr = ""
            ' Each failing check overwrites strErr, so only the last failing one is reported. For
            ' example, if morning start exceeds morning end and afternoon start exceeds afternoon
            ' end, only the afternoon message appears.
            If oCleCaop.dInizioMattino > oCleCaop.dFineMattino Then strErr = "L'orario di inizio mattino è superiore all'orario di fine mattino."
            If oCleCaop.dInizioMattino > oCleCaop.dInizioPomeriggio Then strErr = "L'orario di inizio mattino è superiore all'orario di inizio pomeriggio."
            If oCleCaop.dInizioMattino > oCleCaop.dFinePomeriggio Then strErr = "L'orario di inizio mattino è superiore all'orario di fine pomeriggio."
            If oCleCaop.dFineMattino > oCleCaop.dInizioPomeriggio Then strErr = "L'orario di fine mattino è superiore all'orario di inizio pomeriggio."
            If oCleCaop.dFineMattino > oCleCaop.dFinePomeriggio Then strErr = "L'orario di fine mattino è superiore all'orario di fine pomeriggio."
            If oCleCaop.dInizioPomeriggio > oCleCaop.dFinePomeriggio Then strErr = "L'orario di inizio pomeriggio è superiore all'orario di fine pomeriggio."
            If strErr <> "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129483833721490035, "Attenzione!" & vbCrLf & strErr & vbCrLf & "Zoom disponibilità operatori non eseguibile."))
                Me.Close()
                Exit Sub
            End If

            edMattinaini.Text = NTSCStr(ConvOra100Ora60(oCleCaop.dInizioMattino))
            edMattinafin.Text = NTSCStr(ConvOra100Ora60(oCleCaop.dFineMattino))
            edPomeriggioini.Text = NTSCStr(ConvOra100Ora60(oCleCaop.dInizioPomeriggio))
            edPomeriggiofin.Text = NTSCStr(ConvOra100Ora60(oCleCaop.dFinePomeriggio))
            '
            oCleCaop.lIITtcaop = oMenu.GetTblInstId("TTCAOP", False)
            ' The saved option defaults to "-1", which CBool turns into True, so unconfirmed
            ' entries are included until the user changes the setting.
            ckAncheNonConfermati.Checked = CBool(oMenu.GetSettingBus("BSCSCAOP", "OPZIONI", ".", "ckAncheNonConfermati", "-1", " ", "-1"))

            'definizione chiave della griglia
            If Not CaricaGriglia() Then
                Me.Close()
                Exit Sub
            End If

            'applico le proprietà editabilità/visibilità ai controlli
            GctlSetRoules()

        Catch ex As Exception
            ' Exceptions are logged and shown by GestError, and the form stays open in whatever
            ' state it reached.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#Region " EventiMenù "
    ''' <summary>
    ''' With an empty grid, the form closes without touching oParam, so the caller receives no
    ''' selection.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim r As DialogResult
        Dim strMess As String = ""
        Dim strErr As String
        Try
            If dsCaop Is Nothing Then Exit Sub
            If dsCaop.Tables("TTCAOP") Is Nothing Then Exit Sub
            If dsCaop.Tables("TTCAOP").Rows.Count > 0 Then

                ' This uses the column's Name rather than its FieldName. For "tt_tempo03m",
                ' Mid(name, 9, 2) gives "03", which selects strDataPrev(2), the third date.
                If Microsoft.VisualBasic.Left(grvCaop.FocusedColumn.Name, 8) = "tt_tempo" Then
                    oParam.strTipo = strDataPrev((NTSCInt(Mid(grvCaop.FocusedColumn.Name, 9, 2)) - 1))
                Else
                    strMess = "Attenzione!" + vbCrLf _
                                + "Non è stata selezionata una data." + vbCrLf _
                                + "Considerare la prima data della lista?"
                    r = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129742879846315193, strMess))
                    ' Answering No keeps the zoom open so the user can pick a day column.
                    If r = Windows.Forms.DialogResult.No Then Exit Sub
                    oParam.strTipo = strDataPrev(0)
                End If

                ' The operator code always comes from the focused row, whichever day was chosen.
                oParam.strOut = NTSCStr(grvCaop.NTSGetCurrentDataRow()("tt_codorga"))

            End If
            Me.Close()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Dim strErr As String
        Try
            Me.Close()
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the appointment list for the focused operator and day. If that modal form is not
    ''' cancelled, its chosen time, date and the operator are returned to the caller and the zoom
    ''' closes.
    ''' </summary>
    Public Overridable Sub cmdElenco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdElenco.Click
        Dim frmTmp2 As FRMCSHLEA = Nothing
        Dim oCleCaopTmp As New CLE__CLDP
        Dim strMess As String = ""
        Dim r As DialogResult
        Dim strErr As String
        Try
            If grvCaop.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            '18/11/2005 carico maga e data per la stampa che deve iniziare dalla stessa data selezionata nello zoom
            oCleCaop.lHleaCodorga = NTSCInt(grvCaop.NTSGetCurrentDataRow()("tt_codorga"))
            ' strField holds the FieldName of the last focused column, so the day can still be
            ' found after focus has moved to the button. Here the prefix test is case-insensitive.
            oCleCaop.strHleaData = strField
            If LCase(Microsoft.VisualBasic.Left(oCleCaop.strHleaData, 8)) <> "tt_tempo" Then
                strMess = "Attenzione!" + vbCrLf _
                            + "Non è stata selezionata una data." + vbCrLf _
                            + "Considerare la prima data della lista?"
                r = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129484725224551940, strMess))
                If r = Windows.Forms.DialogResult.No Then Exit Sub
                ' "01" is the first day, so it maps to strDataPrev(0) in the next step.
                oCleCaop.strHleaData = "01"
            Else
                oCleCaop.strHleaData = Mid(strField, 9, 2)
            End If
            ' The two-digit day becomes a zero-based index, for example "05" gives strDataPrev(4).
            oCleCaop.strHleaData = strDataPrev(NTSCInt(oCleCaop.strHleaData) - 1)
            '
            frmTmp2 = NTSNewFormModal("FRMCSHLEA")
            ' A fresh CLE__CLDP is passed to Init, while InitEntity shares this form's entity, so
            ' the sub-form's results (bAnnullato, strOra) come back through oCleCaop.
            frmTmp2.Init(oMenu, oCleCaopTmp, DittaCorrente, Nothing)
            frmTmp2.InitEntity(oCleCaop)
            frmTmp2.ckAncheNonConfermati.Checked = ckAncheNonConfermati.Checked
            frmTmp2.ShowDialog()

            ' If the sub-form was cancelled, the zoom stays open and oParam is left untouched.
            If oCleCaop.bAnnullato Then Exit Sub

            '23/05/2007
            oParam.strAlfpar = oCleCaop.strOra
            oParam.strTipo = oCleCaop.strHleaData
            oParam.strOut = NTSCStr(grvCaop.NTSGetCurrentDataRow()("tt_codorga"))
            Me.Close()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The modal form is disposed on every exit path, including early exits and exceptions.
            If Not frmTmp2 Is Nothing Then frmTmp2.Dispose()
            frmTmp2 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Works like cmdElenco but opens the daily plan. After that form returns, the grid can be
    ''' repositioned on the operator picked there.
    ''' </summary>
    Public Overridable Sub cmdPianoGiornaliero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPianoGiornaliero.Click
        Dim frmTmp2 As FRMCSHLPG = Nothing
        Dim oCleCaopTmp As New CLE__CLDP
        Dim dsOrga As DataSet
        Dim strMess As String = ""
        Dim r As DialogResult
        Dim strErr As String
        Dim i As Integer

        dsOrga = Nothing
        Try

            If grvCaop.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            oCleCaop.GetOrganig2(dsOrga)
            ' The daily plan is refused when the company has more than 30 linked operators.
            If dsOrga.Tables("ORGANIG").Rows.Count > 30 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129797356753587462, "Nell'anagrafica ditta sono presenti più di 30 nominativi collegati a tecnici/operai che usano il Cusomer Service. Rappresentazione non possibile"))
                Exit Sub
            End If

            'carico maga e data per la stampa che deve iniziare dalla stessa data selezionata nello zoom
            oCleCaop.strHlpgData = strField
            If LCase(Microsoft.VisualBasic.Left(oCleCaop.strHlpgData, 8)) <> "tt_tempo" Then
                strMess = "Attenzione!" + vbCrLf _
                            + "Non è stata selezionata una data." + vbCrLf _
                            + "Considerare la prima data della lista?"
                r = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129622819044074408, strMess))
                If r = Windows.Forms.DialogResult.No Then Exit Sub
                oCleCaop.strHlpgData = "01"
            Else
                oCleCaop.strHlpgData = Mid(strField, 9, 2)
            End If
            oCleCaop.strHlpgData = strDataPrev(NTSCInt(oCleCaop.strHlpgData) - 1)

            frmTmp2 = NTSNewFormModal("FRMCSHLPG")
            frmTmp2.Init(oMenu, oCleCaopTmp, DittaCorrente, Nothing)
            frmTmp2.InitEntity(oCleCaop)
            frmTmp2.ckAncheNonConfermati.Checked = ckAncheNonConfermati.Checked
            frmTmp2.ShowDialog()

            If oCleCaop.bAnnullato Then Exit Sub

            '13/03/2007
            oParam.strAlfpar = oCleCaop.strOra
            oParam.strTipo = oCleCaop.strHlpgData

            '07/01/2008 evito l'errore se non sono selezionati i dati tramite la griglia della form FRMCSHLPG
            If oCleCaop.lHlpgCodorga <> 0 Then
                For i = 0 To dcCaop.List.Count - 1
                    If CType(dcCaop.Item(i), DataRowView)("tt_codorga").ToString = oCleCaop.lHlpgCodorga.ToString Then
                        dcCaop.Position = i
                        Exit For
                    End If
                Next
            End If

            oParam.strOut = NTSCStr(grvCaop.NTSGetCurrentDataRow()("tt_codorga"))
            Me.Close()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmTmp2 Is Nothing Then frmTmp2.Dispose()
            frmTmp2 = Nothing
        End Try
    End Sub
#End Region

#Region " Custom Draw dati "

    Public Overridable Sub grvCaop_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvCaop.NTSFocusedColumnChanged
        'memorizzo l'ultima colonna focalizzata per aprire il piano di lavoro sul giorno corrispondente
        Dim strMess As String
        Try
            ' Keeps the FieldName, for example "tt_tempo07p", which the list and daily-plan
            ' handlers read.
            strField = e.FocusedColumn.FieldName
        Catch ex As Exception
            strMess = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvCaop_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvCaop.CustomDrawCell
        Dim strMess As String
        Try
        Catch ex As Exception
            strMess = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvMaga_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs)
        Dim strMess As String
        Try
        Catch ex As Exception
            strMess = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Gives a row one backcolor column per slot and fills it from the slot text, then returns
    ''' True. After an exception it returns False, the Boolean default.
    ''' </summary>
    Public Overridable Function AssegnaColoriGriglia(ByRef dtrT As DataRow) As Boolean

        Dim i As Integer = 0
        Dim k As String = ""
        Dim rowS As System.Data.DataRowState
        Dim strMess As String

        Try
            ' A missing row counts as success and nothing is changed.
            If dtrT Is Nothing Then Return True
            rowS = dtrT.RowState
            ' The 30 colour columns (days 01 to 15, suffixes m and p) are added once per table;
            ' the first of them serves as the marker for the whole set.
            If Not dtrT.Table.Columns.Contains("backcolor_tt_tempo01m") Then
                For i = 1 To 15
                    dtrT.Table.Columns.Add("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "m", GetType(System.Int32))
                    dtrT.Table.Columns.Add("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "p", GetType(System.Int32))
                Next
            End If

            'inizializzo i biacnchi
            For i = 1 To 15
                ' -1 is the starting value for every slot, and it is what remains on a row without
                ' an operator.
                dtrT.Item("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "m") = -1
                dtrT.Item("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "p") = -1
            Next


            ' A row with an empty operator code keeps every slot at -1.
            If NTSCStr(dtrT("tt_codorga")) = "" Then Return True 'tabella vuota => non eseguo nessuna colorazione

            For i = 1 To 15
                k = NTSCStr(dtrT("tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "m"))
                ' Only the text before the first colon is tested, trimmed. For example, "X:...",
                ' "0:..." and "10:..." all become red because they contain an X or a 0, while
                ' "2:30" becomes green.
                If k.IndexOf(":") > -1 Then k = k.Substring(0, k.IndexOf(":")).Trim
                If InStr(1, k, "0") <> 0 Or InStr(1, k, "X") <> 0 Then
                    ' A slot containing 0 or X turns yellow instead of red when it also contains
                    ' "-".
                    If InStr(1, k, "-") = 0 Then
                        dtrT("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "m") = Color.Red.ToArgb
                    Else
                        dtrT("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "m") = Color.Yellow.ToArgb
                    End If
                Else
                    dtrT("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "m") = Color.Green.ToArgb
                End If
            Next

            For i = 1 To 15
                ' The afternoon slots follow the same rule as the morning ones.
                k = NTSCStr(dtrT("tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "p"))
                If k.IndexOf(":") > -1 Then k = k.Substring(0, k.IndexOf(":")).Trim
                If InStr(1, k, "0") <> 0 Or InStr(1, k, "X") <> 0 Then
                    If InStr(1, k, "-") = 0 Then
                        dtrT("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "p") = Color.Red.ToArgb
                    Else
                        dtrT("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "p") = Color.Yellow.ToArgb
                    End If
                Else
                    dtrT("backcolor_tt_tempo" & Microsoft.VisualBasic.Right("0" & i.ToString, 2) & "p") = Color.Green.ToArgb
                End If
            Next

            ' Without this, the colour writes would leave the row Modified. Rows that were already
            ' Added or Modified keep their state.
            If rowS = DataRowState.Unchanged Then dtrT.AcceptChanges()

            Return True

        Catch ex As Exception
            strMess = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

End Class
