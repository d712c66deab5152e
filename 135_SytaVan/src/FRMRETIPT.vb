' Edits the retail card types of table TABRETT in one grid and, for the focused type, its
' promotion links of table RELINKPT in a second grid. Init must run before the form loads: it
' creates and initializes the CLERETIPT entity, and Load relies on it. Load then sets up the
' controls, adapts labels and fields to the company's supplementary-module flags, and binds dsTipt
' from oCleTipt.Apri. Each change of focused row reloads dsPromo through ApriPromo, along with the
' active catalogue name. Closing, row updates in either grid, the save button and printing all
' save through Salva, and all but the button stop when it returns False.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.DXperience
Imports DevExpress.XtraBars.BarManager
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMRETIPT
    Inherits SytaVan.FRM__CHIL


    '   CLE__MENU   oMenu 
    '   CLE__APP    oApp 
    Public oCleTipt As CLERETIPT
    ''' <summary>
    ''' dsTipt is filled once by oCleTipt.Apri in Load. dsPromo is replaced by ApriPromo on every
    ''' focused-row change, so it only ever holds the links of the current card type.
    ''' </summary>
    Public dsTipt As DataSet
    Public dsPromo As DataSet
    ''' <summary>
    ''' dcTipt feeds grTipt and dcPromo feeds grLink. Delete and restore pass the binding source of
    ''' the focused grid to the grid helpers.
    ''' </summary>
    Public dcTipt As New BindingSource
    Public dcPromo As New BindingSource
    ''' <summary>
    ''' oCallParams is kept from Init and read in Load. A strParam starting with "NUOV;" opens a new
    ''' row; otherwise the text from the sixth character on selects a row by code.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' These back the read-only Moduli properties below. Only ModuliSup_P is nonzero, and its value
    ''' equals 8192 + 33554432, the two masks that Load tests on the company's supplementary
    ''' modules.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = &H2002000
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property


    ''' <summary>
    ''' Sets the menu, application and company context before InitializeComponent. The company is
    ''' the Ditta argument when it is not empty, otherwise the application's current company.
    ''' Returns False if the entity cannot be created or its own Init fails.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim oTmp As Object
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' Inserito per il Ridimensionamento automatico
        InitializeComponent()
        ' Inserito per il Ridimensionamento automatico
        Me.MinimumSize = Me.Size
        Dim strMsg As String = ""
        ' NTSIstanziaDll returns the instance in oTmp and any error text in strMsg. On failure,
        ' the error is shown between bars and the form is not initialized.
        If SytaVan.CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRETIPT", "BERETIPT", oTmp, strMsg) = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128182574024687500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsg & "|"))
            Return False
        End If
        oCleTipt = oTmp
        bRemoting = Menu.Remoting("BNRETIPT", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleTipt.Init, so events the entity raises during
        ' initialization already reach GestisciEventiEntity.
        AddHandler oCleTipt.RemoteEvent, AddressOf GestisciEventiEntity
        ' "TABRETT" is the table name that Load later takes from dsTipt to bind dcTipt.
        If oCleTipt.Init(oApp, NTSScript, oMenu.oCleComm, "TABRETT", bRemoting, strRemoteServer, strRemotePort) = False Then
            Return False
        End If

        Return True
    End Function

    Public Overridable Sub FRMRETIPT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try

            ' Exceptions during disposal are swallowed, since the form is already closed and
            ' nothing can be done with them.
            dcTipt.Dispose()
            If Not dsTipt Is Nothing Then
                dsTipt.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub FRMRETIPT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' A False from Salva cancels the close. This includes the case where Salva hit an
            ' exception, because the function result then stays at its default of False.
            If Salva() = False Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRETIPT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The main panel stays hidden while controls and data are set up. If Apri fails, the
            ' form closes without ever showing it.
            pnAll.Visible = False
            ' Inizializzo i controlli
            InitControls()
            ' imposto le variabili sui moduli supplementari
            oCleTipt.bModGPE = oMenu.ModuliSupDittaDitt(Me.DittaCorrente) And 8192
            oCleTipt.bModCCC = oMenu.ModuliSupDittaDitt(Me.DittaCorrente) And 33554432

            ' When both flags are set, the usage combo is shown and both labels name cards and
            ' contracts. With only bModCCC, the prepaid check and the bottom panel are turned off.
            ' With neither flag, the designer layout stays as it is.
            If oCleTipt.bModCCC AndAlso oCleTipt.bModGPE Then
                tb_sologpv.Visible = True
                tb_sologpv.Enabled = True
                lbTipoCard.Text = oApp.Tr(Me, 130595760059918793, "Tipi Tessera\Contratti")
                Me.Text = oApp.Tr(Me, 130595802972045766, "Tipi Tessera\Contratti")
            ElseIf oCleTipt.bModCCC Then
                lbTipoCard.Text = oApp.Tr(Me, 130595760327352391, "Contratti")
                Me.Text = oApp.Tr(Me, 130595802993006384, "Contratti")
                tb_prepagata.Enabled = False
                tb_prepagata.Visible = False
                pnBottom.Enabled = False
            End If

            ImpostaMascheraRetail()
            ModificaMaschera()
            ' AcceptChanges after binding makes the loaded rows count as unchanged, so later
            ' change tracking only sees user edits.
            If oCleTipt.Apri(Me.DittaCorrente, dsTipt) = True Then
                dcTipt.DataSource = dsTipt.Tables("TABRETT")
                grTipt.DataSource = dcTipt
                dsTipt.AcceptChanges()
                GctlSetRoules()
                ' Test se stato chamato con un comando 
                If Not oCallParams Is Nothing Then
                    ' For example, a strParam whose characters from the sixth on are "15" moves
                    ' dcTipt to the first row whose tb_codrett reads "15". If strParam is shorter
                    ' than six characters, Mid returns "" and no row is searched.
                    If CStr(Microsoft.VisualBasic.Left(oCallParams.strParam, 5)) = "NUOV;" Then
                        If grvTipt.NTSAllowInsert = True Then
                            grvTipt.NTSNuovo("")
                        End If
                    ElseIf CStr(Microsoft.VisualBasic.Mid(oCallParams.strParam, 6)) <> "" Then

                        For nIndice As Integer = 0 To dcTipt.List.Count - 1
                            If CType(dcTipt.Item(nIndice), DataRowView)("tb_codrett").ToString = CStr(Microsoft.VisualBasic.Mid(oCallParams.strParam, 6)) Then
                                dcTipt.Position = nIndice
                                Exit For
                            End If
                        Next

                    End If


                End If
            Else
                Me.Close()
                Exit Sub
            End If

            pnAll.Visible = True

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub


    ''' <summary>
    ''' Load calls this after the module flags are applied and before ModificaMaschera and the data
    ''' load.
    ''' </summary>
    Public Overridable Sub ImpostaMascheraRetail()
        Try


        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Try
            ' Both settings default to 8,25 and Tahoma. Only when one differs is the whole control
            ' tree refonted, starting from the form.
            Dim decFont As Decimal = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Dim StrFontName As String = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            If decFont <> 8.25 Or StrFontName <> "Tahoma" Then ImpostaFont(Me, StrFontName, decFont)

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Works recursively. Each control keeps a single style, chosen in the order Bold, Italic,
    ''' Strikeout, Underline. For example, a bold italic label ends up only bold.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Try
            'variabile per impostare il font
            Dim fs As System.Drawing.FontStyle = Drawing.FontStyle.Regular
            Dim sngFont As Single
            fs = System.Drawing.FontStyle.Regular
            If oControl.Font.Bold = True Then
                fs = System.Drawing.FontStyle.Bold
            ElseIf oControl.Font.Italic = True Then
                fs = System.Drawing.FontStyle.Italic
            ElseIf oControl.Font.Strikeout = True Then
                fs = System.Drawing.FontStyle.Strikeout
            ElseIf oControl.Font.Underline = True Then
                fs = System.Drawing.FontStyle.Underline
            End If
            ' Only controls at the default 8.25 take the new size. With a setting of 10, an 8.25
            ' text box becomes 10, while a 12-point title stays 12.
            If oControl.Font.Size = 8.25 Then
                sngFont = dFont
            Else
                sngFont = oControl.Font.Size
            End If
            ' Controls are matched by their full type name. Editors get the full new font. Grids
            ' get it on their rows and header panel. Every other control changes only its family
            ' and keeps its own size.
            If oControl.GetType().ToString = "SytaVan.NTSComboBox" Or oControl.GetType().ToString = "SytaVan.NTSTextBoxNum" Or oControl.GetType().ToString = "SytaVan.NTSTextBoxStr" Or oControl.GetType().ToString = "SytaVan.NTSTextBoxData" Or oControl.GetType().ToString = "SytaVan.NTSMemoBox" Then
                'assegnazione del font
                oControl.Font = New Font(strFontName, sngFont, fs)
            ElseIf oControl.GetType().ToString = "SytaVan.NTSGrid" Then
                CType(CType(oControl, NTSGrid).MainView, SytaVan.NTSGridView).Appearance.Row.Font = New Font(strFontName, sngFont, fs)
                CType(CType(oControl, NTSGrid).MainView, SytaVan.NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, sngFont, fs)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, fs)
            End If
            For i As Integer = 0 To oControl.Controls.Count - 1
                ' Children receive the requested size dFont, not sngFont, so each child makes its
                ' own 8.25 test.
                Call ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next i
            Return True
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#Region " Code letto dalle GRIGLIE "

    ''' <summary>
    ''' A nonzero tb_codrett marks a row that already has a code. Such a row has its code and type
    ''' locked and its promotion grid enabled. A row with code 0 gets editable code and type but no
    ''' promotion grid. Salva also calls this handler with Nothing arguments to refresh after
    ''' saving.
    ''' </summary>
    Public Overridable Sub grvTipt_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvTipt.NTSFocusedRowChanged
        Dim strNomeCatal As String = ""
        Try
            If CLN__STD.NTSCInt(grvTipt.GetFocusedRowCellValue(tb_codrett)) <> 0 Then
                tb_codrett.Enabled = False
                tb_tipo.Enabled = False
                ' Type "N" is "No card" in the tb_tipo lookup built in InitControls, and such rows
                ' cannot edit the expiry date.
                If CLN__STD.NTSCStr(grvTipt.GetFocusedRowCellValue(tb_tipo)) = "N" Then
                    tb_dtscad.Enabled = False
                Else
                    GctlSetVisEnab(tb_dtscad)
                End If

                GctlSetEnable(grLink)
            Else
                GctlSetVisEnab(tb_codrett)
                GctlSetVisEnab(tb_tipo)
                grLink.Enabled = False
            End If
            ' If ApriPromo fails, the handler exits before rebinding, so grLink and lbCatal keep
            ' the previous row's data.
            If Not oCleTipt.ApriPromo(CLN__STD.NTSCInt(grvTipt.GetFocusedRowCellValue(tb_codrett)), dsPromo) Then
                Exit Sub
            End If
            dcPromo.DataSource = dsPromo.Tables("RELINKPT")
            grLink.DataSource = dcPromo
            dsPromo.AcceptChanges()

            oCleTipt.GetCatalogoAttivo(CLN__STD.NTSCInt(grvTipt.GetFocusedRowCellValue(tb_codrett)), strNomeCatal)
            lbCatal.Text = strNomeCatal

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub grvTipt_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvTipt.NTSBeforeRowUpdate
        Try
            ' Refusing the update keeps the grid on the current row when the save was cancelled or
            ' failed.
            If Salva() = False Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub grvLink_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvLink.NTSBeforeRowUpdate
        Try
            ' The link grid saves through the same Salva as the type grid, so saving commits both
            ' the type row and its promotions.
            If Salva() = False Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvTipt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvTipt.GotFocus
        Try
            ' The label of the focused grid turns bold and the other becomes regular. Both labels
            ' are derived from lbTipoCard's font, so they share its family and size.
            lbTipoCard.Font = New System.Drawing.Font(lbTipoCard.Font, Drawing.FontStyle.Bold)
            lbPromo.Font = New System.Drawing.Font(lbTipoCard.Font, Drawing.FontStyle.Regular)

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grvLink_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvLink.GotFocus
        Try
            lbTipoCard.Font = New System.Drawing.Font(lbTipoCard.Font, Drawing.FontStyle.Regular)
            lbPromo.Font = New System.Drawing.Font(lbTipoCard.Font, Drawing.FontStyle.Bold)

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvLink_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvLink.CustomDrawCell
        Try

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region
    Public Overridable Sub InitControls()
        ' Begin/end init brackets all setup. The closing call sits outside the Try, so it runs
        ' even when a step below throws.
        InitControlsBeginEndInit(Me, False)
        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Try
            ' Glyphs are set in their own Try, so a missing image file does not stop the rest of
            ' the setup.
            Try
                ' Images per la Toolbar 
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()

            ' Lookup rows for tb_tipo: the grid stores cod and shows val.
            dt.Columns.Add("cod", GetType(System.String))
            dt.Columns.Add("val", GetType(System.String))
            dt.Rows.Add("C", "Card")
            dt.Rows.Add("N", "No card")
            dt.AcceptChanges()

            ' Lookup rows for tb_sologpv, which Load shows only when both module flags are set.
            dt1.Columns.Add("cod", GetType(System.String))
            dt1.Columns.Add("val", GetType(System.String))
            dt1.Rows.Add("E", "Tessera\Contratto")
            dt1.Rows.Add("S", "Tessera")
            dt1.Rows.Add("N", "Contratto")
            dt1.Rows.Add("A", "Agente")
            dt1.AcceptChanges()
            grvTipt.NTSSetParam(oMenu, oApp.Tr(Me, 128230023372468841, "Griglia tipo tessera"))
            ' chiamata agli altri oggetti della grid
            tb_codrett.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129387153530625000, "Codice"), "0", 9, 0, 999999999)
            tb_desrett.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129387153530781250, "Descrizione"), 50)
            tb_dtscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129387153530937500, "Data scadenza"), True)
            tb_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129387153531093750, "Tipologia"), dt, "val", "cod")
            tb_prepagata.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129387153531093751, "Prepagata"), "S", "N")
            tb_sologpv.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130595928633510873, "Usata in"), dt1, "val", "cod")

            ' chiamata agli altri oggetti della grid
            grvLink.NTSSetParam(oMenu, oApp.Tr(Me, 129387153531562500, "Promozioni"))
            rel_codrepr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129387153531718750, "Promozione"), NTSCEnum.MenuTabelle.TIPTCORNT)
            xx_codrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129387160730156250, "Descr."), 0)
            rel_abilitato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129387153532031250, "Abilitato"), "S", "N")
            rel_prior.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129440763651860849, "Prior."), "0", 4, 0, 9999)
            ' Registers per-column background color fields for the link grid columns.
            grvLink.AddColumnBackColor("backcolor_rel_codrepr")
            grvLink.AddColumnBackColor("backcolor_rel_abilitato")
            grvLink.AddColumnBackColor("backcolor_rel_prior")
            '       si cicla sui controlType presenti nel DataEntry.Xml e si richiamano gli script
            NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Function Salva() As Boolean
        Try
            ' Commits the value still being edited in the focused control, so it is part of the
            ' row being saved.
            ValidaLastControl()

            'Salva le modifiche Fatte alla riga corrente
            Select Case grvTipt.NTSSalvaRigaCorrente(dcTipt, oCleTipt.RecordIsChanged, False)
                Case System.Windows.Forms.DialogResult.Abort
                Case System.Windows.Forms.DialogResult.Cancel
                    Salva = False
                    Exit Function
                Case System.Windows.Forms.DialogResult.Yes
                    If Not GctlControllaOutNotEqual() Then
                        Salva = False
                        Exit Function
                    End If
                    If oCleTipt.Salva(False) = False Then Salva = False : Exit Function
                    If oCleTipt.SalvaPromo(False) = False Then Salva = False : Exit Function
                Case System.Windows.Forms.DialogResult.No
                    tlbRipristina_ItemClick(Nothing, Nothing)
            End Select
            ' Re-applies the focus-dependent enabling and reloads promotions and catalogue for
            ' whatever row is now current.
            grvTipt_NTSFocusedRowChanged(Nothing, Nothing)
            Salva = True
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim strFiltro As String = ""
        Dim strSottoTitolo As String = ""
        Dim nValFormula As Integer = 0
        Dim retCall As Object
        Try

            ' Pending edits are saved first, and a failed or cancelled save prevents printing.
            If Salva() = False Then
                Exit Sub
            End If
            ' ReportPEInit returns Nothing when there is nothing to run. Otherwise it returns a
            ' two-dimensional array with one column per report.
            retCall = oMenu.ReportPEInit(oApp.Ditta, Me, "BSRETIPT", "Reports1", " ", 0, nDestin, "BERETIPT.RPT", , "tipi tesserai")
            If retCall Is Nothing Then
                Exit Sub
            End If
            ' Column 0 is skipped. For each later column, row 0 gives the report number passed to
            ' the selection-formula and run calls, and row 2 gives the formula, resolved against
            ' this form.
            For nIndice As Integer = 1 To UBound(retCall, 2)
                nValFormula = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(retCall, System.Array).GetValue(0, nIndice)), CrpeResolveFormula(Me, CType(retCall, System.Array).GetValue(2, nIndice)))
                nValFormula = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(retCall, System.Array).GetValue(0, nIndice)))
            Next

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            grvTipt.NTSNuovo()
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            'Salva le modifiche Fatte alla riga corrente
            Salva()
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            'Legge i Dati relativi al record Sul quale si vuole cancellare
            If grLink.Focused = True Then
                If grvLink.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                If grvLink.NTSDeleteRigaCorrente(dcPromo) Then
                    oCleTipt.SalvaPromo(True)
                End If
            Else
                If grvTipt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

                ' A card type is deleted only if TestPreCancella allows it and the user confirms a
                ' prompt that defaults to No. Then Salva(True) commits the deletion.
                If oCleTipt.TestPreCancella(grvTipt.NTSGetCurrentDataRow) Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129387198230937500, "Cancellare il tipo tessera?" & vbCrLf & "NOTA: verranno cancellati anche i collegamenti con le promozioni e i cataloghi premi")) = DialogResult.Yes Then
                        If grvTipt.NTSDeleteRigaCorrente(dcTipt) Then
                            oCleTipt.Salva(True)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            If grLink.Focused = True Then
                ' sender is Nothing only when Salva calls this handler for a No answer. That turns
                ' the second argument into False; a toolbar click passes True.
                If grvLink.NTSRipristinaRigaCorrenteBefore(dcPromo, IIf(sender Is Nothing, False, True)) = True Then
                    ' The entity restores the row at the binding source's current position under
                    ' its current filter, and the grid's After step then refreshes the display.
                    oCleTipt.RipristinaPromo(dcPromo.Position, dcPromo.Filter)
                    grvLink.NTSRipristinaRigaCorrenteAfter()
                End If
            Else
                If grvTipt.NTSRipristinaRigaCorrenteBefore(dcTipt, IIf(sender Is Nothing, False, True)) = True Then
                    oCleTipt.Ripristina(dcTipt.Position, dcTipt.Filter)
                    grvTipt.NTSRipristinaRigaCorrenteAfter()
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlMenu As New CLE__PATB
        Try
            NTSCallStandardZoom()
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' Print passes destination 1 and the screen print button passes 0. Both go through
            ' Stampa, so both save first.
            Stampa(1)
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is requested by sending an F1 keystroke rather than by calling a help routine
        ' directly.
        System.Windows.Forms.SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            ' Delegates printer setup for this form to the menu object.
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim strErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
