' Prepares a print-selection form when it loads. It reads an optional call parameter to preset the
' print type, lead and account, loads the field list and the filter grid, and puts a default or
' full-range value in every criteria editor before reading user settings. Load must run before the
' closing handlers, because FormClosing releases a table instance id that Load takes, and
' FormClosed saves the names from the FILTRI1 table that Load builds. Load, CaricaCombo and
' FormClosing catch exceptions and pass them to GestError, but FormClosed has no handler of its
' own.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDP__STD
Imports SytaVan.CLDT__STD
Imports SytaVan.CLEBS__STD
Imports SytaVan.CLDBCRM_STD

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports DevExpress.XtraEditors.Controls

Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

#Region "Dichiarazioni"


    ''' <summary>
    ''' Overridable entry point for filling lists; any exception raised by CaricaFiltri is logged
    ''' here and does not reach the Load handler.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Try

            Call CaricaFiltri()

        Catch ex As Exception
            Dim ErrStr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMCSSTAA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            oCleStaa.bDaProgrammaEsterno = False
            ' The parameter is read by fixed positions: characters 1-2 give the print type, 4-12
            ' the lead and 14-22 the account. For example, "03 000000125 000000480" gives type 3,
            ' lead 125 and account 480. The same string is split by ";" again further down.
            If Not oCallParams Is Nothing AndAlso Not oCallParams.strParam = "" Then
                oCleStaa.bDaProgrammaEsterno = True
                oCleStaa.nTipoStampa = CLN__STD.NTSCInt(Mid(oCallParams.strParam, 1, 2))
                oCleStaa.lCodlead = CLN__STD.NTSCInt(Mid(oCallParams.strParam, 4, 9))
                oCleStaa.lConto = CLN__STD.NTSCInt(Mid(oCallParams.strParam, 14, 9))
            End If

            ' If the field list cannot be read, the form closes before the filter tables exist, so
            ' FormClosed checks whether FILTRI1 is missing.
            If Not CType(oMenu.oCleComm, CLELBMENU).LeggiCampiPerHlvl("movmag", dttCampi) Then
                Me.Close()
                Exit Sub
            End If

            ' Adds one extra row with "." and "N.A." to the loaded fields, then accepts changes so
            ' the row is treated as unchanged rather than new.
            dttCampi.Rows.Add(New Object() {".", "N.A.", 0, 0, _
                                                                     "", ""})
            dttCampi.AcceptChanges()

            Call CreaDatatableFiltri()

            ' The table is bound to the binding source first, and the grid is then bound to that
            ' source.
            dcFiltri1.DataSource = dsFiltri.Tables("FILTRI1")
            dsFiltri.AcceptChanges()
            grFiltri1.DataSource = dcFiltri1

            Call Me.InitControls()
            tsStaa.SelectedTabPageIndex = 0

            Me.CaricaCombo()

            oCleStaa.bGestAnaExt = oMenu.GetSettingBus("BS--CLIE", "OPZIONI", ".", "GestAnaext", "0", " ", "0")

            oCleStaa.strAccvis = "T"
            oCleStaa.bIsCrmUser = False
            ' strAccvis starts at "T" and is compared with "P" only after IsCrmUser has run. The
            ' operator's organization code is looked up only when that comparison matches.
            If oMenu.IsCrmUser(DittaCorrente, oCleStaa.bAmm, oCleStaa.strAccvis, oCleStaa.strAccmod, oCleStaa.strRegvis, oCleStaa.strRegmod) Then
                oCleStaa.bIsCrmUser = True
                If oCleStaa.strAccvis = "P" Then
                    oCleStaa.lCodorgaoperat = oMenu.RitornaCodorgaDaOpnome(DittaCorrente, oCleStaa.nCodcageoperat)
                End If
            End If

            ' Every criteria editor starts with an open range: 0 for codes, 0 to 999999999 for
            ' numeric ranges and 01/01/1900 to 31/12/2099 for dates.
            edData.Text = Now.ToShortDateString
            edCodlead.Text = "0"
            edCodchia.Text = "0"
            edConto.Text = "0"
            edCoddest.Text = "0"
            edConto.Enabled = False
            ckCoddest.Enabled = False
            edCoddest.Enabled = False
            edOp_Codart.Text = ""
            edOp_Matric1.Text = ""
            edOp_Oggetto.Text = ""
            edOp_Opresp.Text = "0"
            edOp_Opinc.Text = "0"
            edOp_Opricc.Text = "0"
            edOp_Datchiaini.Text = IntSetDate("01/01/1900")
            edOp_Datchiafin.Text = IntSetDate("31/12/2099")
            edOp_Numcontr.Text = "0"
            edOp_Idprepag.Text = "0"
            edOp_Numcontrp.Text = "0"
            edOp_Commecaini.Text = "0"
            edOp_Commecafin.Text = "999999999"
            edRi_Codart.Text = ""
            edRi_Codmaga.Text = "0"
            edAp_Commeca.Text = "0"
            edAp_Codtaco.Text = "0"
            edAp_Oggetto.Text = ""
            edAp_Opinc.Text = "0"
            edAp_Codcena.Text = "0"
            edAp_Codtchi.Text = "0"
            edAp_Idprepag.Text = "0"
            cbAp_confermato.SelectedValue = "E"
            edAc_Codattp.Text = "0"
            edAc_Commeca.Text = "0"
            edAc_Codtaco.Text = "0"
            edAc_Oggetto.Text = ""
            edAc_Opinc.Text = "0"
            edAc_Codcena.Text = "0"
            edAc_Codtchi.Text = "0"
            edAc_Idprepag.Text = "0"
            edRl_Codart.Text = ""
            ' Thirty spaces and thirty "z" characters form the widest serial-number range allowed
            ' by a 30-character field.
            edRl_Matricini.Text = "".PadLeft(30, " "c)
            edRl_Matricfin.Text = "".PadLeft(30, "z"c)
            edRl_Incarass.Text = "0"
            edNnc_Numcontrini.Text = "0"
            edNnc_Numcontrfin.Text = "999999999"
            edNnc_Codnntc.Text = "0"
            edNnc_Datastipini.Text = IntSetDate("01/01/1900")
            edNnc_Datastipfin.Text = IntSetDate("31/12/2099")
            edNnc_Datadec1ini.Text = IntSetDate("01/01/1900")
            edNnc_Datadec1fin.Text = IntSetDate("31/12/2099")
            edNnc_Datascanini.Text = IntSetDate("01/01/1900")
            edNnc_Datascanfin.Text = IntSetDate("31/12/2099")
            edNnc_Codcena.Text = "0"
            edNnc_Opabit.Text = "0"

            Call Ricambi(False)
            Call Attprevc(False)
            Call Attconsc(False)
            Call Matricole(False)
            Call Contratti(False)

            oCleStaa.nLastTab = 0

            edTitolo.Focus()

            ' The TTSUBQCRM id is taken only for CRM users. FormClosing still resets it for every
            ' user, passing whatever value lIITtsubqcrm holds.
            oCleStaa.lIITTNnmatrics = oMenu.GetTblInstId("TTNNMATRICS", False)
            If oCleStaa.bIsCrmUser Then
                oCleStaa.lIITtsubqcrm = oMenu.GetTblInstId("TTSUBQCRM", False)
            End If

            If oCleStaa.bDaProgrammaEsterno Then

                ' Print types 0 to 12 each check one option button; any other value leaves the
                ' choice made by earlier code unchanged.
                Select Case oCleStaa.nTipoStampa
                    Case 0
                        opTipoStampa0.Checked = True
                    Case 1
                        opTipoStampa1.Checked = True
                    Case 2
                        opTipoStampa2.Checked = True
                    Case 3
                        opTipoStampa3.Checked = True
                    Case 4
                        opTipoStampa4.Checked = True
                    Case 5
                        opTipoStampa5.Checked = True
                    Case 6
                        opTipoStampa6.Checked = True
                    Case 7
                        opTipoStampa7.Checked = True
                    Case 8
                        opTipoStampa8.Checked = True
                    Case 9
                        opTipoStampa9.Checked = True
                    Case 10
                        opTipoStampa10.Checked = True
                    Case 11
                        opTipoStampa11.Checked = True
                    Case 12
                        opTipoStampa12.Checked = True
                End Select

                ' A zero lead or account leaves the "0" default in the editor.
                If Not oCleStaa.lCodlead = 0 Then
                    edCodlead.Text = CLN__STD.NTSCStr(oCleStaa.lCodlead)
                End If

                If Not oCleStaa.lConto = 0 Then
                    edConto.Text = CLN__STD.NTSCStr(oCleStaa.lConto)
                End If

                ' Only types 0 to 7 map to a tab of the same index. Higher types keep the first
                ' tab, which was selected earlier.
                Select Case oCleStaa.nTipoStampa
                    Case 0
                        tsStaa.SelectedTabPageIndex = 0
                    Case 1
                        tsStaa.SelectedTabPageIndex = 1
                    Case 2
                        tsStaa.SelectedTabPageIndex = 2
                    Case 3
                        tsStaa.SelectedTabPageIndex = 3
                    Case 4
                        tsStaa.SelectedTabPageIndex = 4
                    Case 5
                        tsStaa.SelectedTabPageIndex = 5
                    Case 6
                        tsStaa.SelectedTabPageIndex = 6
                    Case 7
                        tsStaa.SelectedTabPageIndex = 7
                End Select

            End If

            ' The setting is read with "-1" as its default value.
            oCleStaa.bControllaDati = oMenu.GetSettingBus("BSCSSTAA", "OPZIONI", ".", "ControllaDati", "-1", " ", "-1")

            GctlApplicaDefaultValue(False)

            ' *************************************************************
            ' Qua devo caricarmi la datatable dttDefault che mi ha la struttra della tabella movful
            ' e, in più, le colonne info, descr e tipo del campo
            oCleStaa.GetTableStructMovIfil(dttDefault)
            ' Three descriptive columns are added after the table structure has been loaded, so
            ' ComponiDatatable receives both the structure and these extra columns.
            dttDefault.Columns.Add("xx_descr")
            dttDefault.Columns.Add("xx_info")
            dttDefault.Columns.Add("xx_tipo")

            ' The handler is called directly with no event arguments, so the controls match the
            ' checkbox state before the default table is built.
            Me.ckRinnovi_CheckedChanged(Me, Nothing)
            Call ComponiDatatable(dttDefault, Me)

            NtsTabPage2.Visible = False

            ' A second parameter form is recognized here: exactly three ";"-separated parts,
            ' beginning with "APRI" and "CONTRATTI". For example, "APRI;CONTRATTI;480" selects
            ' print type 10, sets the account to 480 and runs the grid report at once.
            If Not oCallParams Is Nothing AndAlso Not oCallParams.strParam = "" Then

                Dim sGruppo As String = oCallParams.strParam
                Dim sArrGruppo() As String = sGruppo.Split(";"c)

                If sArrGruppo.Length = 3 Then
                    If sArrGruppo(0) = "APRI" And sArrGruppo(1) = "CONTRATTI" Then

                        opTipoStampa10.Checked = True
                        edConto.Text = CLN__STD.NTSCStr(CLN__STD.NTSCInt(sArrGruppo(2)))

                        Call Me.ReportSuGriglia()
                    End If
                End If

            End If


        Catch ex As Exception
            Dim ErrStr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Releases the TTSUBQCRM instance id when the form closes.
    ''' </summary>
    Public Overridable Sub FRMCSSTAA_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            oMenu.ResetTblInstId("TTSUBQCRM", False, oCleStaa.lIITtsubqcrm)

        Catch ex As Exception
            Dim ErrStr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the filter names currently in the grid as a recent-use setting.
    ''' </summary>
    Public Overridable Sub FRMCSSTAA_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim sr As String = ""
        Dim i As Integer = 0

        If dsFiltri.Tables("FILTRI1") Is Nothing Then Exit Sub
        dsFiltri.Tables("FILTRI1").AcceptChanges()
        ' Joins the xx_nome value of each row, each followed by ";".
        For i = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1
            sr = sr & dsFiltri.Tables("FILTRI1").Rows(i)("xx_nome").ToString & ";"
        Next
        ' This removes the trailing ";", so rows "a" and "b" are saved as "a;b". With no rows in
        ' FILTRI1, sr stays empty and is saved as it is.
        If sr.Length > 0 Then sr = sr.Substring(0, sr.Length - 1)
        ' The joined names are saved under "Filtri1" in the RECENT section.
        oMenu.SaveSettingBus("BNCSSTAA", "RECENT", ".", "Filtri1", sr, " ", "NS.", "NS.", "...")

    End Sub

#End Region

End Class
