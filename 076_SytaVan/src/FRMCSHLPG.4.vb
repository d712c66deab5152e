' Shows a read-only grid in which each row is an hour and up to 14 text columns are paired with
' colour codes, filled through the shared oCleCaop entity for the day held in its strHlpgData.
' InitEntity must run before the form loads, because Load calls Carica, which reads and writes
' oCleCaop. Carica refills the captions and grid data each time the day or the confirmation
' checkbox changes, and AssegnaColoriGriglia turns each colour code into a background colour. The
' form reports its outcome through oCleCaop: strOra and lHlpgCodorga are set on confirm,
' bAnnullato marks cancellation, and strDaatElenco carries bracketed codes to the FRMCSDAAT detail
' form.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports System.data
Imports System.data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP


Partial Public Class FRMCSHLPG
    Inherits SytaVan.FRM__CHIL


    '------------------------------------------------------------------------------
    Public Overridable Sub InitControls()
        ' Both calls to InitControlsBeginEndInit bracket the setup; the closing call sits after
        ' the Try, so it still runs if a parameter call throws.
        Try
            '
            InitControlsBeginEndInit(Me, False)

            ' "S" and "N" are the values the checkbox stands for when checked and unchecked.
            ckAncheNonConfermati.NTSSetParam(oMenu, oApp.Tr(Me, 130511778639616101, "Anche non confermati"), "S", "N")

            grvHlpg.NTSSetParam(oMenu, oApp.Tr(Me, 129484775048201341, "Calendario"))

            ' Row key fields share the grid with the display fields but carry no visible meaning;
            ' numeric keys are limited to 9 digits, from 0 to 999999999.
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775048357557, "codditt"), 0, True)
            instid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775048513773, "instid"), "0", 9, 0, 999999999)
            tt_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775048669989, "tt_riga"), "0", 9, 0, 999999999)
            xx_ora.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484786526513473, "Ora"), 0, True)
            tt_ora.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775048982421, "Ora"), "#,##0.00", 15)
            ' Each tt_testoNN text column is paired with the tt_ncolNN column of the same number,
            ' which holds its colour code; Carica overwrites these captions on every load.
            tt_testo01.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775049138637, "28/04/2011 0.00.00 gio"), 0, True)
            tt_ncol01.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775049294853, "Col1"), "0", 9, 0, 999999999)
            tt_testo02.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775049451069, "29/04/2011 0.00.00 ven"), 0, True)
            tt_ncol02.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775049607285, "Col2"), "0", 9, 0, 999999999)
            tt_testo03.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775049763501, "30/04/2011 0.00.00 sab"), 0, True)
            tt_ncol03.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775049919717, "Col3"), "0", 9, 0, 999999999)
            tt_testo04.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775050075933, "01/05/2011 0.00.00 dom"), 0, True)
            tt_ncol04.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775050232149, "Col4"), "0", 9, 0, 999999999)
            tt_testo05.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775050388365, "02/05/2011 0.00.00 lun"), 0, True)
            tt_ncol05.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775050544581, "Col5"), "0", 9, 0, 999999999)
            tt_testo06.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775050700797, "03/05/2011 0.00.00 mar"), 0, True)
            tt_ncol06.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775050857013, "Col6"), "0", 9, 0, 999999999)
            tt_testo07.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051013229, "04/05/2011 0.00.00 mer"), 0, True)
            tt_ncol07.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775051169445, "Col7"), "0", 9, 0, 999999999)
            tt_testo08.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051325661, "05/05/2011 0.00.00 gio"), 0, True)
            tt_ncol08.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775051481877, "Col8"), "0", 9, 0, 999999999)
            tt_testo09.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051638093, "06/05/2011 0.00.00 ven"), 0, True)
            tt_ncol09.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775051794309, "Col9"), "0", 9, 0, 999999999)
            tt_testo10.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051950525, "07/05/2011 0.00.00 sab"), 0, True)
            tt_ncol10.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775052106741, "Col10"), "0", 9, 0, 999999999)
            tt_testo11.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775052262957, "08/05/2011 0.00.00 dom"), 0, True)
            tt_ncol11.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775052419173, "Col11"), "0", 9, 0, 999999999)
            tt_testo12.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775052575389, "09/05/2011 0.00.00 lun"), 0, True)
            tt_ncol12.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775052731605, "Col12"), "0", 9, 0, 999999999)
            tt_testo13.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775052887821, "10/05/2011 0.00.00 mar"), 0, True)
            tt_ncol13.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775053044037, "Col13"), "0", 9, 0, 999999999)
            tt_testo14.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775053200253, "11/05/2011 0.00.00 mer"), 0, True)
            tt_ncol14.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775053356469, "Col14"), "0", 9, 0, 999999999)
            ' Registers backcolor_tt_testo01 to backcolor_tt_testo14 with the grid;
            ' AssegnaColoriGriglia adds these columns to the table and fills them per row, so the
            ' two lists of names must stay in step.
            Dim myi As Integer
            For myi = 1 To 14
                grvHlpg.AddColumnBackColor("backcolor_tt_testo" & Microsoft.VisualBasic.Right("0" & myi.ToString(), 2))
            Next
            '
            grvHlpg.Enabled = False
            grvHlpg.NTSAllowInsert = False

            '***INIZIO***
            'Inserimento nel FRMxxx corrispondente dopo la definizione 
            'dei campi di testata e Prima della definizione dei campi di dettaglio
            NTSScriptExec("InitControls", Me, Nothing)
            '***FINE***
            '
        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
        '
    End Sub
    '------------------------------------------------------------------------------

    Public Overridable Sub InitEntity(ByRef cleCaop As CLECSCAOP)
        '
        oCleCaop = cleCaop
        '
        oCleCaop.AddHandler_CLE_Evento(AddressOf GestisciEventiEntity)

    End Sub
    ''' <summary>
    ''' Order matters: controls are configured before Carica sets their captions and binds data.
    ''' bAnnullato is set to True last, so any close other than cmdOk reports a cancellation.
    ''' </summary>
    Public Overridable Sub FRMCSHLPG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            Carica()
            GctlSetRoules()
            '
            oCleCaop.bAnnullato = True
            '
        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The plan of the day is read again with or without the activities that customer service has not confirmed.</summary>
    Public Overridable Sub ckAncheNonConfermati_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAncheNonConfermati.CheckedChanged
        Try
            Carica()
        Catch ex As Exception
            Dim strMsgError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the hour from the focused row. lHlpgCodorga defaults to 0 and gets a value only when
    ''' the focus is on a tt_testo column whose caption starts with a number. Example: caption "7
    ''' ROSSI" gives lHlpgCodorga 7. Captions built by Carica always have a space after their
    ''' leading value.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            If grvHlpg.NTSGetCurrentDataRow() IsNot Nothing Then
                oCleCaop.strOra = NTSCStr(grvHlpg.NTSGetCurrentDataRow()("xx_ora"))
                oCleCaop.lHlpgCodorga = 0
                If Microsoft.VisualBasic.Left(grvHlpg.FocusedColumn.FieldName.ToLower, 8) = "tt_testo" Then
                    'PER LA GIORNATA CORRENTE
                    If IsNumeric(Mid(grvHlpg.FocusedColumn.Caption, 1, InStr(grvHlpg.FocusedColumn.Caption, " ") - 1).Trim) Then
                        oCleCaop.lHlpgCodorga = NTSCInt(Mid(grvHlpg.FocusedColumn.Caption, 1, InStr(grvHlpg.FocusedColumn.Caption, " ") - 1).Trim)
                    End If
                End If

            End If
            '
            oCleCaop.bAnnullato = False
            '
            Me.Close()
        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Leaves bAnnullato as True, the value Load set.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Collects every code written between square brackets in the focused cell into a
    ''' comma-separated list. That list goes to the detail form through oCleCaop.strDaatElenco.
    ''' </summary>
    Public Overridable Sub cmdDettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDettaglio.Click
        Dim Frm As FRMCSDAAT = Nothing
        Dim inizio, fine As Integer
        Dim dCurg As New CLE__CLDP
        Dim strOrigine As String = ""
        Dim strElenco As String = ""
        Try
            ' Uses the column Name here, while cmdOk_Click uses FieldName, so both must keep the
            ' tt_testo prefix.
            If LCase(Microsoft.VisualBasic.Left(grvHlpg.FocusedColumn.Name, 8)) <> "tt_testo" Then
                Exit Sub
            End If

            If Trim(grvHlpg.FocusedColumn.Name) = "" Then Exit Sub
            strOrigine = Trim(grvHlpg.FocusedValue.ToString())

            If InStr(1, strOrigine, "[") = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130511821712954440, "Posizionarsi sulla cella dell'attività di cui evidenziare il dettaglio"))
                Exit Sub
            End If

            ' Each pass cuts out the first bracketed code and drops the text up to its closing
            ' bracket. Example: "[12] A [34] B" gives "12," then "12,34,", and the third pass
            ' finds no "[" and stops.
            strElenco = ""
            Do
                inizio = InStr(1, strOrigine, "[")
                fine = InStr(1, strOrigine, "]")
                If inizio <> 0 Then

                    strElenco = strElenco & Mid(strOrigine, inizio + 1, fine - inizio - 1) & ","
                    strOrigine = Mid(strOrigine, fine + 1)
                End If
            Loop While inizio <> 0
            '
            If Trim(strElenco) = "" Then
                Exit Sub
            End If
            '
            strElenco = Mid(strElenco, 1, Len(strElenco) - 1)
            '
            oCleCaop.strDaatElenco = strElenco
            '
            Frm = CType(NTSNewFormModal("FRMCSDAAT"), FRMCSDAAT)
            'INIZIALIZZAZIONE E LOAD DELLA MASCHERA
            Frm.Init(oMenu, dCurg, DittaCorrente, Nothing)
            Frm.InitEntity(oCleCaop)
            '
            Frm.ShowDialog()


        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on success and on error, so the modal form is always disposed once created.
            If Not Frm Is Nothing Then Frm.Dispose()
            Frm = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Moves back one day but never before today. DateAdd on a date-only value gives midnight, and
    ''' Now includes the time, so stepping back from today always yields today again.
    ''' </summary>
    Public Overridable Sub cmdPrecedente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrecedente.Click
        Try
            If DateAdd("d", -1, CDate(Me.oCleCaop.strHlpgData)) < Now() Then
                Me.oCleCaop.strHlpgData = Now.ToShortDateString
            Else
                Me.oCleCaop.strHlpgData = DateAdd("d", -1, CDate(Me.oCleCaop.strHlpgData)).ToShortDateString
            End If
            Carica()
        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Moves forward one day; the same check snaps any resulting day earlier than now back to
    ''' today.
    ''' </summary>
    Public Overridable Sub cmdSuccessivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuccessivo.Click
        Try
            If DateAdd("d", 1, CDate(Me.oCleCaop.strHlpgData)) < Now() Then
                Me.oCleCaop.strHlpgData = Now.ToShortDateString
            Else
                Me.oCleCaop.strHlpgData = DateAdd("d", 1, CDate(Me.oCleCaop.strHlpgData)).ToShortDateString
            End If
            Carica()
        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds column captions and grid data for oCleCaop.strHlpgData and returns True. On an
    ''' exception the error is logged and the function falls through to its default result, False.
    ''' </summary>
    Public Overridable Function Carica() As Boolean
        Try
            '
            'VADO A VEDERE LE ATTIVITA'
            Dim myColorrow(30) As Integer
            Dim myi As Integer
            Dim myJ As Integer
            Dim mytot As Integer
            Dim colone(30) As String
            Dim rig As String
            '
            Dim nomecol As String
            '
            rig = ""
            nomecol = ""
            '
            lbDataPiano.Text = oCleCaop.strHlpgData
            ' strDataPianoGG is set before HlpgRiempiTmpTable runs, so that call sees the
            ' displayed day.
            oCleCaop.strDataPianoGG = oCleCaop.strHlpgData

            ' myColorrow, colone and mytot are read after this call. Only the first mytot entries
            ' are used, and entry i-1 belongs to column i.
            Call oCleCaop.HlpgRiempiTmpTable(myColorrow, colone, mytot, ckAncheNonConfermati.Checked)

            ' Slots up to mytot are shown with caption "<colour value> <text>", cut to 15
            ' characters; the rest are hidden with empty captions. Example: mytot 2,
            ' myColorrow(0)=5, colone(0)="ROSSI" gives tt_testo01 caption "5 ROSSI"; tt_testo03 is
            ' hidden. cmdOk_Click later reads the leading value back from this caption.
            For myi = 1 To 30
                nomecol = "tt_testo" & Microsoft.VisualBasic.Right("0" & CLN__STD.NTSCStr(myi), 2)
                If myi <= mytot Then
                    rig = myColorrow(myi - 1) & " "
                    rig += colone(myi - 1)
                    'Assegnamento delle colonne
                    Call GctlSetVisEnab(grvHlpg.Columns.Item(nomecol), True)
                Else
                    grvHlpg.Columns.Item(nomecol).Visible = False
                    rig = ""
                End If
                '
                rig = Microsoft.VisualBasic.Left(rig, 15)
                grvHlpg.Columns.Item(nomecol).Caption = rig
            Next


            ' dsHlpg is refilled here, and the binding source is re-pointed at its TTHLEA table
            ' each time.
            oCleCaop.HlpgApriFilesAzienda(dsHlpg)

            dcHlpg.DataSource = dsHlpg.Tables("TTHLEA")

            Dim dtrT As DataRow

            ' Colours are assigned before the grid is bound, so the first paint already has the
            ' backcolor columns.
            For Each dtrT In dsHlpg.Tables("TTHLEA").Rows
                AssegnaColoriGriglia(dtrT)
            Next

            grHlpg.DataSource = dcHlpg

            Return True

        Catch ex1 As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex1, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Try
        End Try

    End Function

    Public Overridable Sub grvHlpg_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvHlpg.CustomDrawCell

        Try
            '
        Catch ex1 As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex1, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Writes a background ARGB value for each of the 14 text columns of one row into
    ''' backcolor_tt_testoNN, using -1 for no colour. Returns True, including for a Nothing row; on
    ''' an exception it returns the default False.
    ''' </summary>
    Public Overridable Function AssegnaColoriGriglia(ByRef dtrT As System.Data.DataRow) As Boolean
        Dim myi As Integer = 0
        Dim rowState As DataRowState
        Dim Stringa As String
        Dim colo As String
        Dim clColori As System.Drawing.Color

        Try

            If dtrT Is Nothing Then
                Return True
            End If
            ' Saved before any writes, because setting the backcolor fields changes the row state.
            rowState = dtrT.RowState
            ' The first row processed adds the 14 Integer columns to the shared table; later rows
            ' find them already present.
            If Not dtrT.Table.Columns.Contains("backcolor_tt_testo01") Then
                For myi = 1 To 14
                    dtrT.Table.Columns.Add("backcolor_tt_testo" & Microsoft.VisualBasic.Right("0" & myi.ToString(), 2), GetType(Integer))
                Next
            End If
            'Mi scorro le varie colonne
            For myi = 1 To 14
                Stringa = myi.ToString("00")
                ' Reset to -1 first, so empty cells, a colour code of -1 and unrecognised codes
                ' all end without colour.
                dtrT("backcolor_tt_testo" & Stringa) = -1
                If NTSCStr(dtrT("tt_testo" & Stringa)) = "" Then Continue For
                If Not NTSCStr(dtrT("tt_ncol" & Stringa)) = "-1" Then
                    'Effettuiamo la differenziazione in base al codice colore
                    colo = NTSCStr(dtrT("tt_ncol" & Stringa))
                    ' Each recognised code maps to one fixed System.Drawing colour. Example:
                    ' tt_ncol03 = "255" sets backcolor_tt_testo03 to Color.Red.ToArgb(). Codes are
                    ' compared as strings, so "255.0" would not match.
                    If colo = "33023" Then                ' = "ARANCIONE"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Orange.ToArgb()
                    ElseIf colo = "16776960" Then         '= "AZZURRINO"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.LightBlue.ToArgb()
                    ElseIf colo = "16777215" Then         ' = "BIANCO"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.LightYellow.ToArgb()
                    ElseIf colo = "16711680" Then         '= "BLU"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Blue.ToArgb()
                    ElseIf colo = "16711935" Then         ' = "FUXIA"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Fuchsia.ToArgb()
                    ElseIf colo = "65535" Then            ' = "GIALLO"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Yellow.ToArgb()
                    ElseIf colo = "12632256" Then         ' = "GRIGIO SCURO"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Gray.ToArgb()
                    ElseIf colo = "16761024" Then         ' = "VIOLA"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Violet.ToArgb()
                    ElseIf colo = "0" Then                ' = "NERO"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Cyan.ToArgb()
                    ElseIf colo = "12632319" Then         ' = "ROSA"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Pink.ToArgb()
                    ElseIf colo = "255" Then              '= "ROSSO"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Red.ToArgb()
                    ElseIf colo = "65280" Then            ' = "VERDE"
                        dtrT("backcolor_tt_testo" & Stringa) = System.Drawing.Color.Green.ToArgb()
                    End If
                End If
            Next
            '
            If rowState = DataRowState.Unchanged Then dtrT.AcceptChanges()
            '
            Return True

        Catch ex As Exception
            Dim strMsgError As String
            'ERRORE
            strMsgError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Try
        End Try

    End Function

End Class
