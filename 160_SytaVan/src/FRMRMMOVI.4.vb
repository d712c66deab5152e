' Prepares the controls of a movement form and reacts to events raised by its business entity.
' InitControls brackets all setup between two InitControlsBeginEndInit calls. In between it loads
' button images from the application's image directory, then gives every editor, check box, grid
' and grid column a translated caption and its formatting parameters. It also reads one menu
' setting that decides whether the four grids show their row indicator, and finishes by running
' the "InitControls" script hook. GestisciEventiEntity runs the base handler first and then turns
' a "STAMPAUDC" event into a StampaUdC call.
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL

    Public Overridable Sub InitControls()
        ' The closing call with True sits outside the outer Try, so it runs even when setup throws
        ' and the control is never left in its begin state.
        Me.InitControlsBeginEndInit(Me, False)

        Dim dt As New DataTable
        Dim ShowIndicator As Boolean

        Try

            ' Image loading has its own Try with an empty Catch. A missing or unreadable file only
            ' skips the loads after it, while the captions and grid setup below still run. Buttons
            ' after the failing line keep whatever image they already had.
            Try
                ' Each path joins ChildImageDir, a backslash and a file name. For example, a
                ' directory "Images" gives "Images\prev.gif".
                Me.cmdAnnullaApri.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\prev.gif")

                Me.cmdIndmovi.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\prev.gif")
                Me.cmdIndinfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\prev.gif")
                Me.cmdIndstrum.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\prev.gif")

                Me.cmdConfermaApri.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\next.gif")

                Me.cmdSuApri.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_up.gif")
                Me.cmdSuMovi.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_up.gif")
                Me.cmdSuInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_up.gif")
                Me.cmdGiuInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_down.gif")

                Me.cmdGiuInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_down.gif")

                Me.cmdGiuInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_down.gif")

                Me.cmdDxInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_right.gif")
                Me.cmdDxInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_right.gif")

                Me.cmdSxInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_left.gif")
                Me.cmdSxInfo.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\arrow_left.gif")

                Me.cmdFase.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.cmdTagl.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.cmdLotto.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.cmdComm.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.cmdMatr.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.cmdQta.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.cmdUbicaz.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")

            Catch ex As Exception
            End Try

            ' Every caption goes through oApp.Tr with the form, a numeric key and the Italian
            ' default text, so translations are looked up per form and key. The two warehouse
            ' editors below receive identical parameters and accept the same values.
            Me.cbMagaDest.NTSSetParam(oApp.Tr(Me, 128813522880402027, "Magazzino destinazione"))
            Me.cbMagaPar.NTSSetParam(oApp.Tr(Me, 128813522880872418, "Magazzino partenza"))
            ' Each check box on this form is given the same pair "S" and "N". Code that reads them
            ' must expect these two strings.
            Me.ckMaga.NTSSetParam(oMenu, oApp.Tr(Me, 128814127964349464, "Carica magazzini"), "S", "N")
            Me.edMagaDest.NTSSetParam(oMenu, oApp.Tr(Me, 128814127965130714, "Magazzino destinazione"), "0", 4, 0, 9999)
            Me.edMagapar.NTSSetParam(oMenu, oApp.Tr(Me, 128814127965443214, "Magazzino partenza"), "0", 4, 0, 9999)
            Me.edUbicaz.NTSSetParam(oMenu, oApp.Tr(Me, 128814156117383750, "Ubicazione"), 18)
            Me.cbUm.NTSSetParam(oApp.Tr(Me, 128817758982282635, "Unità di misura"))
            Me.cbTagl.NTSSetParam(oApp.Tr(Me, 128817758983844955, "Taglia"))
            Me.cbFase.NTSSetParam(oApp.Tr(Me, 128817758984313651, "Fase"))
            Me.edUbic.NTSSetParam(oMenu, oApp.Tr(Me, 128816746554244554, "Ubicazione"), 18)
            Me.edQta.NTSSetParam(oMenu, oApp.Tr(Me, 128816746554400808, "Quantità"), oApp.FormatQta, 9, 0, 999999999)
            Me.edMatr.NTSSetParam(oMenu, oApp.Tr(Me, 128816746554869570, "Matricola"), 30)
            Me.edComm.NTSSetParam(oMenu, oApp.Tr(Me, 128816746555025824, "Commessa"), "0", 18, 0, 999999999)
            Me.edLotto.NTSSetParam(oMenu, oApp.Tr(Me, 128816746555494586, "Lotto"), 50)
            Me.edArtico.NTSSetParam(oMenu, oApp.Tr(Me, 128816746557682142, "Articolo"), 0)
            Me.ckBestfit.NTSSetParam(oMenu, oApp.Tr(Me, 128818488408591178, "Dimensione automatica col."), "S", "N")
            Me.ckCollvel.NTSSetParam(oMenu, oApp.Tr(Me, 128818488408903686, "Colloca veloce"), "S", "N")
            Me.ckPrelColl.NTSSetParam(oMenu, oApp.Tr(Me, 128818488409059940, "Preleva e colloca automatico"), "S", "N")

            ' The default passed for the setting is "0". CBool turns a stored "0" into False and
            ' "1" into True. A value that is neither numeric nor boolean makes CBool throw, which
            ' sends control to the outer Catch and skips the rest of setup.
            ShowIndicator = CBool(oMenu.GetSettingBus("BSRMMENU", "OPZIONI", ".", "MostraBarraSinistraGriglie", "0", " ", "0"))
            ' One setting drives all four grids, so they always share the same indicator
            ' visibility.
            Me.grvApri.OptionsView.ShowIndicator = ShowIndicator
            Me.grvMovi.OptionsView.ShowIndicator = ShowIndicator
            Me.grvInfo.OptionsView.ShowIndicator = ShowIndicator
            Me.grvAbba.OptionsView.ShowIndicator = ShowIndicator


            ' Each grid gets its caption first, followed by its own columns. String columns take a
            ' length and a flag, and numeric columns take a format, a width and often a range.
            Me.grvApri.NTSSetParam(oMenu, oApp.Tr(Me, 128816746531743978, "Apri altro operatore"))
            Me.xx_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128816746531900232, "Nome"), 0, True)
            Me.xx_datmov.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128816746532056486, "Data"), True)

            Me.grvMovi.NTSSetParam(oMenu, oApp.Tr(Me, 128819240093913047, "Preleva/Colloca"))
            Me.mu_ubicazp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094069297, "Ubicaz."), 18, False)
            ' The article code column takes its length from CLN__STD.CodartMaxLen rather than a
            ' literal, so it follows the shared article-code limit.
            Me.mu_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094225547, "Cod. Art."), CLN__STD.CodartMaxLen, False)
            Me.xx_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094381797, "Descr."), 0, True)
            Me.mu_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128819240094538047, "Fase"), "0", 4, 0, 9999)
            Me.xx_lottox.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128819240094694297, "Lotto"), "0", 9, 0, 999999999)
            Me.mu_commecap.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128819240094850547, "Comm."), "0", 9, 0, 999999999)
            Me.mu_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240095006797, "Matric"), 30, True)
            ' Quantity columns use the "#,##0.00" format, so 1234.5 displays as 1,234.50 under an
            ' invariant culture.
            Me.mu_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128819240095163047, "Qta"), "#,##0.00", 15)
            Me.xx_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240095319297, "UMP"), 0, True)

            Me.grvInfo.NTSSetParam(oMenu, oApp.Tr(Me, 128818387281726560, "Informazioni"))
            Me.xx_barcode.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128818387282195472, "Barcode"), 0, True)
            Me.xx_maga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128818388362484230, "Magazzino"), "0", 4, 0, 9999)
            Me.xx_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128818388362640500, "Ubicazione"), 0, True)
            Me.xx_lotto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129192713571250000, "Lotto"), "0", 9)
            Me.xx_comm.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129192713555781250, "Commessa"), "0", 9)
            Me.xx_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128818388362953040, "Quantità"), "#,##0.00", 15)

            ' The grvAbba caption and columns are set the same way as the other grids.
            Me.grvAbba.NTSSetParam(oMenu, oApp.Tr(Me, 129654100468560319, "Abbassamenti"))
            Me.mm_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100468716544, "Articolo"), 0, True)
            Me.mm_lotto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129654100468872769, "Lotto"), "0", 9, 0, 999999999)
            Me.mm_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129654100469028994, "Fase"), "0", 4, 0, 9999)
            Me.xx_ubica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100469185219, "Ubicazione"), 0, True)
            Me.xx_quantabba.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129654100469341444, "Quantità"), "#,##0.00", 15)
            Me.xx_descrabba.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654104279993257, "Descr. articolo"), 0)

            ' These columns are configured after the grvAbba block without a grid call of their
            ' own.
            Me.mu_idpall.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100479027394, "UdC"), 18, False)
            Me.mu_tctaglia.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100479652294, "Taglia"), 5, False)
            Me.mu_magaz1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129654100480589644, "Mag. p."), "0", 4, 0, 9999)
            Me.mu_magaz2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129654100480902094, "Mag. d."), "0", 4, 0, 9999)
            Me.mu_ubicaza.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100481058319, "Ubic. d."), 18, False)
            Me.xx_ubic.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100481214544, "Picking"), 0, True)
            Me.xx_ubicst.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100481370769, "Stock"), 0, True)
            Me.mu_commecaa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129654100481526994, "Comm. d."), "0", 9, 0, 999999999)
            Me.xx_status.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129654100481683219, "Colore"), 0, True)

            Me.ckInfoComm.NTSSetParam(oMenu, oApp.Tr(Me, 129654100488244669, "Comm."), "S", "N")
            Me.ckInfoLotto.NTSSetParam(oMenu, oApp.Tr(Me, 129654100488400894, "Lotto"), "S", "N")
            Me.ckCommecaa.NTSSetParam(oMenu, oApp.Tr(Me, 129654100504804519, "Chiedi commessa destinaz."), "S", "N")

            ' Row colouring is registered on grvMovi through the backcolor_row field. The
            ' focused-row appearance set below is what keeps that colouring visible when the grid
            ' lacks focus.
            Me.grvMovi.AddColumnBackColor("backcolor_row")

            ' grvApri is made fully read-only, with delete, insert and update all turned off. The
            ' other grids only have insert turned off here.
            Me.grvApri.NTSAllowDelete = False
            Me.grvApri.NTSAllowInsert = False
            Me.grvApri.NTSAllowUpdate = False

            Me.grvMovi.NTSAllowInsert = False
            Me.grvInfo.NTSAllowInsert = False
            Me.grvInfo.NTSAllowInsert = False
            Me.grvInfo.NTSAllowInsert = False
            Me.grvAbba.NTSAllowInsert = False
            Me.grvAbba.NTSAllowInsert = False
            Me.grvAbba.NTSAllowInsert = False

            'per evidenziare il back color della riga anche se non ha il focus
            Me.grvMovi.OptionsSelection.EnableAppearanceFocusedRow = True

            ' The script hook runs last inside the Try, after every default is in place, so a
            ' script sees the configured controls. If the script throws, the error is logged like
            ' any other setup error.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' The exception goes to GestError together with the error-info setting and the log
            ' file. The method then continues to the closing InitControlsBeginEndInit call.
            Dim errMsg As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Events that are not this form's own remote events return before the base handler runs. For
    ''' accepted events the base handler always runs before this form's own dispatch.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If Not IsMyThrowRemoteEvent() Then Exit Sub
        MyBase.GestisciEventiEntity(sender, e)
        Try
            ' The event type is converted to a string before matching, and only "STAMPAUDC" is
            ' acted on. Any other type passes through with no extra work beyond the base handler.
            Select Case CLN__STD.NTSCStr(e.TipoEvento)

                Case "STAMPAUDC"
                    ' The event's Message is handed to StampaUdC unchanged.
                    StampaUdC(e.Message)

            End Select
        Catch ex As Exception
            ' Errors from the dispatch are logged through GestError and not rethrown, so the code
            ' that raised the event continues normally.
            Dim errMsg As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
