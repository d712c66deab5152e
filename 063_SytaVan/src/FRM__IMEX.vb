' Collects options for exporting or importing settings to or from a .rbs file and hands them to a
' CLE__GREG entity. Init stores the menu, app, parameters and current company, and InitEntity must
' supply the entity before Load, because Load and every handler read oCleGreg. On Load, bEsporta
' decides whether the export or the import frame is shown, and "*" placeholders for user and
' company are replaced. cmdOK checks the file name and the selections, then calls Esportazione or
' Importazione, and closes the form unless the entity sets bNoSost. Paired controls send their
' CheckedChanged events to shared *_Click methods, which enable the dependent fields.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports SytaVan.CLN__STD

Partial Public Class FRM__IMEX
    Inherits FRM__CHIL

	''' <summary>
	''' Entity that does the actual export or import; it is set only by InitEntity and must be
	''' non-null before the form loads.
	''' </summary>
	Public oCleGreg As CLE__GREG
	Public oCallParams As CLE__CLDP

	''' <summary>
	''' Returns True on every path; errors thrown here are not caught and go straight to the caller.
	''' </summary>
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param
        ' An empty Ditta falls back to the application's company, so DittaCorrente is always set
        ' before Load resolves a "*" company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        Call InitializeComponent()
        ' MinimumSize is taken after InitializeComponent so the designer size becomes the smallest
        ' size the user can drag the form to.
        MinimumSize = Size
        Return True
    End Function

    ''' <summary>
    ''' The parameter calls sit between the two InitControlsBeginEndInit calls; the closing call is
    ''' outside the Try, so it runs even when a parameter call fails and GestError reports it.
    ''' </summary>
    Public Overridable Sub InitControls()
        Call InitControlsBeginEndInit(Me, False)
        Try
            Call ckHow.NTSSetParam(oMenu, oApp.Tr(Me, 128333967841698746, "Sovr. cartelle e proprietà già esistenti"), "S", "N")
            Call edUtenteImp.NTSSetParam(oMenu, oApp.Tr(Me, 128333967841854606, "Utente import"), 40)
            Call opFiltroImp1.NTSSetParam(oMenu, oApp.Tr(Me, 128333967842010466, "Importa sostituendo nome utente:"), "S")
            Call opFiltroImp0.NTSSetParam(oMenu, oApp.Tr(Me, 129024310725361548, "Importa con nome utente da file"), "S")
            Call opExport1.NTSSetParam(oMenu, oApp.Tr(Me, 129024310773331526, "Esporta anche sottocartelle"), "S")
            Call opExport0.NTSSetParam(oMenu, oApp.Tr(Me, 129024310833958078, "Esporta ramo singolo"), "S")
            Call ckImEx6.NTSSetParam(oMenu, oApp.Tr(Me, 129024310871927800, "&Sicurezza"), "S", "N")
            Call ckImEx4.NTSSetParam(oMenu, oApp.Tr(Me, 128333967842478046, "&DCOM"), "S", "N")
            Call ckImEx3.NTSSetParam(oMenu, oApp.Tr(Me, 128333967842633906, "&Recent"), "S", "N")
            Call ckImEx2.NTSSetParam(oMenu, oApp.Tr(Me, 128333967842789766, "&Opzioni"), "S", "N")
            Call ckImEx7.NTSSetParam(oMenu, oApp.Tr(Me, 128333967842945626, "Controlli Aggiuntivi (NEWCTRL)"), "S", "N")
            Call ckImEx8.NTSSetParam(oMenu, oApp.Tr(Me, 128333967843101486, "Gest. Eventi (ALE)"), "S", "N")
            Call ckImEx9.NTSSetParam(oMenu, oApp.Tr(Me, 128333967843257346, "Pers. Globali (ALP)"), "S", "N")
            Call ckImEx5.NTSSetParam(oMenu, oApp.Tr(Me, 128333967843413206, "Re&port"), "S", "N")
            Call ckImEx1.NTSSetParam(oMenu, oApp.Tr(Me, 128333967843569066, "Layout di &Form"), "S", "N")
            Call ckImEx0.NTSSetParam(oMenu, oApp.Tr(Me, 129024311022400402, "Layout di &Griglia"), "S", "N")
            Call ckDipAzienda1.NTSSetParam(oMenu, oApp.Tr(Me, 129024311080683144, "N&on dipendente da azienda"), "S", "N")
            Call edAziendaExp.NTSSetParam(oMenu, oApp.Tr(Me, 128333967843880786, "Azienda export"), 40)
            Call ckDipAzienda0.NTSSetParam(oMenu, oApp.Tr(Me, 128333967844192506, "Di&pendente da azienda"), "S", "N")
            Call ckDipOperatore1.NTSSetParam(oMenu, oApp.Tr(Me, 128333967844348366, "&Non dipendente da operatore"), "S", "N")
            Call edUtenteExp.NTSSetParam(oMenu, oApp.Tr(Me, 128333967844504226, "Utente export"), 40)
            Call ckDipOperatore0.NTSSetParam(oMenu, oApp.Tr(Me, 128333967844815946, "D&ipendente da operatore"), "S", "N")

            ' Lookups are attached to the three free-text fields; the import and export user boxes
            ' share the operator lookup, and the company box uses the company lookup.
            Call edUtenteImp.NTSSetParamZoom("ZOOMOPERAT")
            Call edAziendaExp.NTSSetParamZoom("ZOOMTABANAZ")
            Call edUtenteExp.NTSSetParamZoom("ZOOMOPERAT")

            ' The script hook runs last, after every control has its parameters, so a script sees
            ' the configured controls.
            Call NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Call InitControlsBeginEndInit(Me, True)
    End Sub

	''' <summary>
	''' Subscribes GestisciEventiEntity to the entity's RemoteEvent; call this before showing the
	''' form.
	''' </summary>
	Public Overridable Sub InitEntity(ByRef cleGreg As CLE__GREG)
		oCleGreg = cleGreg
		AddHandler oCleGreg.RemoteEvent, AddressOf Me.GestisciEventiEntity
	End Sub
	Public Overridable Sub FRM__IMEX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call InitControls()

            ' An empty path label defaults to "BUSINESS" and is written back into the entity as
            ' well as shown.
            If oCleGreg.strLbPath = "" Then
                oCleGreg.strLbPath = "BUSINESS"
            End If
            lbPath.Text = oCleGreg.strLbPath

            ' "*" stands for the current user or company; it is replaced in the entity itself, so
            ' later export calls see the real names.
            If oCleGreg.strNomeUt = "*" Then
                oCleGreg.strNomeUt = oApp.User.Nome
            End If
            If oCleGreg.strNomeAz = "*" Then
                oCleGreg.strNomeAz = DittaCorrente
            End If
            ' Only the frame for the current direction is visible; on import the user box starts
            ' disabled and opFiltroImp_Click enables it.
            If oCleGreg.bEsporta = True Then
                fmExport.Visible = True
                fmImport.Visible = False
                edUtenteExp.Text = oCleGreg.strNomeUt
                edAziendaExp.Text = oCleGreg.strNomeAz
            Else
                fmExport.Visible = False
                fmImport.Visible = True
                edUtenteImp.Enabled = False
                edUtenteImp.Text = oCleGreg.strNomeUt
            End If
            ' All ten category boxes start checked, but only ckImEx2, ckImEx3 and ckImEx5 are
            ' passed on by Esportazione and Importazione.
            ckImEx0.Checked = True
            ckImEx1.Checked = True
            ckImEx2.Checked = True
            ckImEx3.Checked = True
            ckImEx4.Checked = True
            ckImEx5.Checked = True
            ckImEx6.Checked = True
            ckImEx7.Checked = True
            ckImEx8.Checked = True
            ckImEx9.Checked = True

            Me.Text = oCleGreg.strCaption
            Call GctlSetRoules()
            ' The cursor is reset on both the success and the error path.
            Me.Cursor = Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

	''' <summary>
	''' Both operator-dependency controls call this, and only ckDipOperatore0 decides whether the
	''' export user field is enabled.
	''' </summary>
	Public Overridable Sub ckDipOperatore_Click()
		Try
			If ckDipOperatore0.Checked = True Then
				lbUtenteExport.Enabled = True
				edUtenteExp.Enabled = True
			Else
				lbUtenteExport.Enabled = False
				edUtenteExp.Enabled = False
			End If
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	''' <summary>
	''' Same pattern as ckDipOperatore_Click: the company field follows ckDipAzienda0 alone.
	''' </summary>
	Public Overridable Sub ckDipAzienda_Click()
		Try
			If ckDipAzienda0.Checked = True Then
				lbAziendaExport.Enabled = True
				edAziendaExp.Enabled = True
			Else
				lbAziendaExport.Enabled = False
				edAziendaExp.Enabled = False
			End If
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	''' <summary>
	''' Choosing the replace-user option enables the user box and moves focus to it; the
	''' keep-from-file option disables it.
	''' </summary>
	Public Overridable Sub opFiltroImp_Click()
		Try
			If opFiltroImp0.Checked = True Then
				edUtenteImp.Enabled = False
			Else
				edUtenteImp.Enabled = True
				edUtenteImp.Focus()
			End If
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	''' <summary>
	''' Each pair of controls sends both of its CheckedChanged events to one method, so changing
	''' either control refreshes the dependent fields.
	''' </summary>
	Public Overridable Sub ckDipOperatore0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDipOperatore0.CheckedChanged
		Try
			ckDipOperatore_Click()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub ckDipOperatore1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDipOperatore1.CheckedChanged
		Try
			ckDipOperatore_Click()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub ckDipAzienda0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDipAzienda0.CheckedChanged
		Try
			ckDipAzienda_Click()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub ckDipAzienda1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDipAzienda1.CheckedChanged
		Try
			ckDipAzienda_Click()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub opFiltroImp0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opFiltroImp0.CheckedChanged
		Try
			opFiltroImp_Click()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub opFiltroImp1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opFiltroImp1.CheckedChanged
		Try
			opFiltroImp_Click()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Dim Posiz As Integer
		Try
			' Examples: "conf" has no dot and becomes "conf.rbs"; "conf.txt" is rejected;
			' "a.b.rbs" passes. A path whose folder contains a dot, such as "C:\x.y\conf", gets no
			' extension and is then rejected.
			Posiz = InStr(1, edNomeFile.Text, ".")
			If Posiz = 0 Then
				edNomeFile.Text = edNomeFile.Text & ".rbs"
			Else
				' The length test comes first so that Substring never gets a negative start on
				' names shorter than four characters, such as ".r".
				If Len(edNomeFile.Text) < 4 OrElse edNomeFile.Text.Substring(Len(edNomeFile.Text) - 4, 4) <> ".rbs" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128333928091733722, "Nome file non riconosciuto."))
                    Exit Sub
                End If
			End If
			' The wildcard check runs after the extension step, so "*.rbs" passes the extension
			' test but is rejected here.
			Posiz = InStr(1, edNomeFile.Text, "*")
			If Posiz > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128333928408072682, "Nome file non riconosciuto."))
                Exit Sub
			End If
			' bNoSost is cleared before each run; the entity can set it during the call to keep
			' the form open.
			oCleGreg.bNoSost = False
			If oCleGreg.bEsporta = True Then
				' On export, at least one of the operator choices and one of the company choices
				' must be checked, or nothing is exported.
				If ckDipOperatore0.Checked = False And ckDipOperatore1.Checked = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128333928732520261, "Selezionare almeno un tipo esportazione operatore."))
                    Exit Sub
                End If
				If ckDipAzienda0.Checked = False And ckDipAzienda1.Checked = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128333928958657160, "Selezionare almeno un tipo esportazione azienda."))
                    Exit Sub
                End If
				Call Esportazione()
			Else
				Call Importazione()
			End If
			If oCleGreg.bNoSost = False Then
				Me.Close()
			End If
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
		Try
			Me.Close()
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub
	''' <summary>
	''' The button opens a new save dialog or a new open dialog on every click, depending on the
	''' direction; both start in the application directory with the .rbs filter.
	''' </summary>
	Public Overridable Sub edNomeFile_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles edNomeFile.ButtonClick
		Try
			If oCleGreg.bEsporta = True Then
				SaveFileDialog1 = New NTSSaveFileDialog()
				' Saving may name a new file, while the import dialog sets CheckFileExists so it
				' only accepts files that exist.
				SaveFileDialog1.CheckFileExists = False
				SaveFileDialog1.ShowHelp = False
				SaveFileDialog1.DefaultExt = "rbs"
				SaveFileDialog1.Title = "Salva file di registro di Business"
				SaveFileDialog1.Filter = "File di registro di Business (*.rbs)|*.rbs|Tutti i files (*.*)|*.*"
				SaveFileDialog1.InitialDirectory = oApp.Dir
				SaveFileDialog1.FileName = ""
				SaveFileDialog1.oMenu = oMenu
				' The text box takes FileName only when the dialog is confirmed with OK.
				If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
					edNomeFile.Text = SaveFileDialog1.FileName
				End If
			Else
				OpenFileDialog1 = New NTSOpenFileDialog()
				OpenFileDialog1.CheckFileExists = True
				OpenFileDialog1.ShowReadOnly = False
				OpenFileDialog1.ShowHelp = False
				OpenFileDialog1.DefaultExt = "rbs"
				OpenFileDialog1.Title = "File di registro di Business"
				OpenFileDialog1.Filter = "File di registro di Business (*.rbs)|*.rbs|Tutti i files (*.*)|*.*"
				OpenFileDialog1.InitialDirectory = oApp.Dir
				OpenFileDialog1.FileName = ""
				OpenFileDialog1.oMenu = oMenu
				If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
					edNomeFile.Text = OpenFileDialog1.FileName
				End If
			End If
		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

    ''' <summary>
    ''' Sends the single-branch option, the four operator and company dependency flags, three
    ''' category flags (the other category arguments are fixed False), then the user, company and
    ''' file name. The completion message appears only if the entity call returns without throwing.
    ''' </summary>
    Public Overridable Sub Esportazione()
        Try
            Call oCleGreg.Esportazione(opExport0.Checked, ckDipOperatore0.Checked, ckDipOperatore1.Checked, ckDipAzienda0.Checked, ckDipAzienda1.Checked, False, False, ckImEx2.Checked, ckImEx3.Checked, False, ckImEx5.Checked, _
             False, False, False, False, edUtenteExp.Text, edAziendaExp.Text, edNomeFile.Text)
            oApp.MsgBoxInfo(oApp.Tr(Me, 128333967841698778, "Esportazione terminata."))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sends whether to keep user names from the file, the same three category flags, the
    ''' replacement user name, the file name and ckHow as the overwrite-existing choice; failures go
    ''' to GestError instead of the completion message.
    ''' </summary>
    Public Overridable Sub Importazione()
        Try
            Call oCleGreg.Importazione(opFiltroImp0.Checked, False, False, ckImEx2.Checked, ckImEx3.Checked, False, ckImEx5.Checked, _
             False, False, False, False, edUtenteImp.Text, edNomeFile.Text, ckHow.Checked)
            oApp.MsgBoxInfo(oApp.Tr(Me, 128333967841698779, "Importazione terminata."))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
