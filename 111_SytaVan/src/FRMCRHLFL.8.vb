' Saves and restores the filter values a user last typed into this search form, per kind of search
' selected by oCallParams.strTipo. CaricaRecent reads each filter control's value from the
' "BNCRHLFL"/"RECENT" settings through oMenu.GetSettingBus. SalvaRecent writes the same keys back
' through oMenu.SaveSettingBus. It also saves the FILTRI1 custom filter table as one string and
' the ckOttimistico flag, which CaricaRecent does not read back. The two methods depend on
' identical key names: a key renamed in only one of them is silently lost on the next load.
Imports BaseNS = SytaVan.BECRHLFL
Imports BECRMLFL = SytaVan.BECRMLFL
Imports NTSCLDataLayer
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports SytaVan.CLN__STD


Partial Public Class FRMCRHLFL
	Inherits SytaVan.FRM__CHIL

	''' <summary>
	''' Fills only the controls of the group named by oCallParams.strTipo from saved settings. Each
	''' call passes a fallback value twice. Text filters fall back to "", combo filters to "T", code
	''' fields to "0", check boxes to "-1", start dates to 01/01/1900 and end dates to 31/12/2099,
	''' both converted by CLN__STD.IntSetDate.
	''' </summary>
	Public Overridable Sub CaricaRecent()
		Dim Tmp As String

		Try


			' The cases must match the ones in SalvaRecent. A strTipo value not listed here
			' matches no case, so no control is touched and the form keeps its designer values.
			Select Case oCallParams.strTipo
				Case "LEADS"
					edLeadRagsoc.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadRagsoc", "", " ", "")
					edLeadSiglaric.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadSiglaric", "", " ", "")
					edLeadCitta.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadCitta", "", " ", "")
					edLeadProv.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadProv", "", " ", "")
					' The restored string is assigned to SelectedValue, so it must equal one of
					' the combo's item values. For example, the fallback "T" selects the item
					' whose value is "T".
					cbLeadStatus.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadStatus", "T", " ", "T")
					cbLeadContattati.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadContattati", "T", " ", "T")
					cbLeadInteressati.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadInteressati", "T", " ", "T")
					cbLeadPrivacy.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadPrivacy", "T", " ", "T")
					cbLeadTipo.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadTipo", "T", " ", "T")
					edLeadOpnome.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadOpnome", "", " ", "")
					edLeadContatto.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadContatto", "", " ", "")
					edLeadInlavoraz.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadInlavoraz", "", " ", "")
					' Code fields such as group leader, campaign and commercial status fall back
					' to "0", not "", so an unsaved field shows a zero code.
					edLeadCapogruppo.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadCapogruppo", "0", " ", "0")
					edLeadCampagna.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadCampagna", "0", " ", "0")
					edLeadStatusComm.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edLeadStatusComm", "0", " ", "0")
				Case "OPPORTUN"
					edOppOggetto.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOppOggetto", "", " ", "")
					' CBool turns the stored "-1" into True and "0" into False, the same encoding
					' SalvaRecent writes. A stored string that CBool cannot convert throws, and
					' the handler at the end of the method catches it. In that case the check
					' boxes after this one in the group keep their current state.
					ckOppoStatusD.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusD", "-1", " ", "-1"))
					ckOppoStatusA.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusA", "-1", " ", "-1"))
					ckOppoStatusO.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusO", "-1", " ", "-1"))
					ckOppoStatusS.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusS", "-1", " ", "-1"))
					ckOppoStatusC.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusC", "-1", " ", "-1"))
					ckOppoStatusZ.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusZ", "-1", " ", "-1"))
					edOppArticolo.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOppArticolo", "", " ", "")
					' The fallback range 01/01/1900 to 31/12/2099 is applied independently to each
					' end. A user who saved only the start date therefore gets that date back
					' together with the default end date.
					edOppDataDa.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataDa", CLN__STD.IntSetDate("01/01/1900"), " ", CLN__STD.IntSetDate("01/01/1900"))
					edOppDataA.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataA", CLN__STD.IntSetDate("31/12/2099"), " ", CLN__STD.IntSetDate("31/12/2099"))
					edOppDataDacreaz.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataDacreaz", CLN__STD.IntSetDate("01/01/1900"), " ", CLN__STD.IntSetDate("01/01/1900"))
					edOppDataAcreaz.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataAcreaz", CLN__STD.IntSetDate("31/12/2099"), " ", CLN__STD.IntSetDate("31/12/2099"))
				Case "CRACT"
					edCractOggetto.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edCractOggetto", "", " ", "")
					cbCractStatus.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbCractStatus", "T", " ", "T")
					edCractTipatt.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edCractTipatt", "0", " ", "0")
					' Activities carry two date ranges, planned and executed, each restored in two
					' halves with the same fallback pair as the opportunity dates.
					edCractDtprevDa.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtprevDa", CLN__STD.IntSetDate("01/01/1900"), " ", CLN__STD.IntSetDate("01/01/1900"))
					edCractDtprevA.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtprevA", CLN__STD.IntSetDate("31/12/2099"), " ", CLN__STD.IntSetDate("31/12/2099"))
					edCractDtesecDa.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtesecDa", CLN__STD.IntSetDate("01/01/1900"), " ", CLN__STD.IntSetDate("01/01/1900"))
					edCractDtesecA.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtesecA", CLN__STD.IntSetDate("31/12/2099"), " ", CLN__STD.IntSetDate("31/12/2099"))
					cbCractPartecipa.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbCractPartecipa", "T", " ", "T")
				Case "TESTOFF"
					edOffOggetto.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOffOggetto", "", " ", "")
					edOffDtoffDa.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtoffDa", CLN__STD.IntSetDate("01/01/1900"), " ", CLN__STD.IntSetDate("01/01/1900"))
					edOffDtoffA.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtoffA", CLN__STD.IntSetDate("31/12/2099"), " ", CLN__STD.IntSetDate("31/12/2099"))
					edOffDtscadDa.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtscadDa", CLN__STD.IntSetDate("01/01/1900"), " ", CLN__STD.IntSetDate("01/01/1900"))
					edOffDtscadA.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtscadA", CLN__STD.IntSetDate("31/12/2099"), " ", CLN__STD.IntSetDate("31/12/2099"))
					' All six offer state combos share the "T" fallback. With nothing saved, every
					' offer state filter starts on the "T" item.
					cbOffEvaso.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbOffEvaso", "T", " ", "T")
					cbOffAnnullato.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbOffAnnullato", "T", " ", "T")
					cbOffConfermato.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbOffConfermato", "T", " ", "T")
					cbOffRilasciato.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbOffRilasciato", "T", " ", "T")
					cbOffChiuso.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbOffChiuso", "T", " ", "T")
					cbOffRifiutato.SelectedValue = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "cbOffRifiutato", "T", " ", "T")
				Case "ORGANIG"
					edPersSede.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersSede", "", " ", "")
					edPersRuolo.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersRuolo", "", " ", "")
					edPersNome.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersNome", "", " ", "")
					edPersCognome.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersCognome", "", " ", "")
					edPersDivisione.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersDivisione", "", " ", "")
					edPersReparto.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersReparto", "", " ", "")
					edPersTelefono.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersTelefono", "", " ", "")
					edPersCellulare.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersCellulare", "", " ", "")
					edPersEmail.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersEmail", "", " ", "")
					edPersFax.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersFax", "", " ", "")
					edPersCAP.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersCAP", "", " ", "")
					edPersCitta.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersCitta", "", " ", "")
					edPersProv.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersProv", "", " ", "")
					' The status field is the only field in this group with a "0" fallback; all
					' others restore to "".
					edPersStatus.Text = oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "edPersStatus", "0", " ", "0")

			End Select

		Catch ex As Exception
			' Any exception goes to CLN__STD.GestError with oApp's error settings and log file,
			' and the sub then returns normally. The caller gets no signal, and controls filled
			' before the failing line keep their restored values.
			Tmp = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Persists the current filters so a later CaricaRecent can restore them. It saves the custom
	''' filter rows and the optimistic flag first, then only the controls of the group matching
	''' oCallParams.strTipo.
	''' </summary>
	Public Overridable Sub SalvaRecent()
		Dim Cont As Integer
		Dim Tmp As String

		Try

			'Filtri custom
			Tmp = ""
			Cont = 0

			' AcceptChanges removes rows marked Deleted and makes the rest Unchanged. Without it,
			' the loop would still count deleted rows, and reading their columns would throw.
			dsFiltri.Tables("FILTRI1").AcceptChanges()
			For Cont = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1
				' Each row appends name, "|" and value, then ";". Rows ("CAMPO","X") and
				' ("ZONA","N") build "CAMPO|X;" and then "CAMPO|X;ZONA|N;". Nothing is escaped, so
				' the pairs can only be separated again if no name or value contains "|" or ";".
				Tmp = Tmp & dsFiltri.Tables("FILTRI1").Rows(Cont)("xx_nome").ToString & "|" & dsFiltri.Tables("FILTRI1").Rows(Cont)("xx_valore").ToString & ";"
			Next
			' Cuts the trailing ";", giving "CAMPO|X;ZONA|N". With no rows Tmp is "" and is
			' saved as is.
			If Tmp.Length > 0 Then Tmp = Tmp.Substring(0, Tmp.Length - 1)

			' The key gets strTipo as a suffix, so for example "Filtri1_LEADS" and "Filtri1_CRACT"
			' keep separate custom filters. The control keys below have no suffix and are told
			' apart only by their control names.
			oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "Filtri1_" & oCallParams.strTipo, Tmp, " ", "NS.", "NS.", "...")
			' "Ottimistico" has no strTipo suffix, so one value is shared by every kind of search.
			' IIf returns an Object, and ToString turns it into "-1" or "0".
			oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "Ottimistico", IIf(ckOttimistico.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")


			' Must stay in step with the cases in CaricaRecent: a control saved here but not read
			' there, or read there but not saved here, is not carried between sessions.
			Select Case oCallParams.strTipo
				Case "LEADS"
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadRagsoc", edLeadRagsoc.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadSiglaric", edLeadSiglaric.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadCitta", edLeadCitta.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadProv", edLeadProv.Text, " ", "NS.", "NS.", "...")
					' The combo's SelectedValue is passed as is, and CaricaRecent assigns it back
					' to SelectedValue. The round trip works only while the combo's item values
					' stay the same.
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadStatus", cbLeadStatus.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadContattati", cbLeadContattati.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadInteressati", cbLeadInteressati.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadPrivacy", cbLeadPrivacy.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbLeadTipo", cbLeadTipo.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadOpnome", edLeadOpnome.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadContatto", edLeadContatto.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadInlavoraz", edLeadInlavoraz.Text, " ", "NS.", "NS.", "...")
					' Campaign is saved before group leader, the reverse of the loading order.
					' Each key is independent, so the order of these calls does not matter.
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadCampagna", edLeadCampagna.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadCapogruppo", edLeadCapogruppo.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edLeadStatusComm", edLeadStatusComm.Text, " ", "NS.", "NS.", "...")
				Case "OPPORTUN"
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOppOggetto", edOppOggetto.Text, " ", "NS.", "NS.", "...")
					' Each check box is stored as "-1" when checked and "0" when not. These are
					' the only strings CBool in CaricaRecent is guaranteed to read back.
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusD", IIf(ckOppoStatusD.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusA", IIf(ckOppoStatusA.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusO", IIf(ckOppoStatusO.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusS", IIf(ckOppoStatusS.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusC", IIf(ckOppoStatusC.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "ckOppoStatusZ", IIf(ckOppoStatusZ.Checked, "-1", "0").ToString, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOppArticolo", edOppArticolo.Text, " ", "NS.", "NS.", "...")
					' Dates are saved as the text shown in the control, not re-derived. Loading
					' puts exactly that text back, so a date entered in a different format returns
					' in that format.
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataDa", edOppDataDa.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataA", edOppDataA.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataDacreaz", edOppDataDacreaz.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOppDataAcreaz", edOppDataAcreaz.Text, " ", "NS.", "NS.", "...")
				Case "CRACT"
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edCractOggetto", edCractOggetto.Text, " ", "NS.", "NS.", "...")
					' As with the lead combos, the activity status and participation filters store
					' SelectedValue. The date fields store their text, matching how CaricaRecent
					' assigns them.
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbCractStatus", cbCractStatus.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edCractTipatt", edCractTipatt.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtprevDa", edCractDtprevDa.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtprevA", edCractDtprevA.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtesecDa", edCractDtesecDa.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edCractDtesecA", edCractDtesecA.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbCractPartecipa", cbCractPartecipa.SelectedValue, " ", "NS.", "NS.", "...")
				Case "TESTOFF"
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOffOggetto", edOffOggetto.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtoffDa", edOffDtoffDa.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtoffA", edOffDtoffA.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtscadDa", edOffDtscadDa.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edOffDtscadA", edOffDtscadA.Text, " ", "NS.", "NS.", "...")
					' The six offer state combos are saved in the same order CaricaRecent loads
					' them, one key per combo.
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbOffEvaso", cbOffEvaso.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbOffAnnullato", cbOffAnnullato.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbOffConfermato", cbOffConfermato.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbOffRilasciato", cbOffRilasciato.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbOffChiuso", cbOffChiuso.SelectedValue, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "cbOffRifiutato", cbOffRifiutato.SelectedValue, " ", "NS.", "NS.", "...")
				Case "ORGANIG"
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersSede", edPersSede.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersRuolo", edPersRuolo.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersNome", edPersNome.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersCognome", edPersCognome.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersDivisione", edPersDivisione.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersReparto", edPersReparto.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersTelefono", edPersTelefono.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersCellulare", edPersCellulare.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersEmail", edPersEmail.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersFax", edPersFax.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersCAP", edPersCAP.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersCitta", edPersCitta.Text, " ", "NS.", "NS.", "...")
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersProv", edPersProv.Text, " ", "NS.", "NS.", "...")
					' The status text is saved like the other organisation fields. Only its
					' fallback on load differs ("0" instead of "").
					oMenu.SaveSettingBus("BNCRHLFL", "RECENT", ".", "edPersStatus", edPersStatus.Text, " ", "NS.", "NS.", "...")
			End Select

		Catch ex As Exception
			' A failure here stops the remaining saves without reporting to the caller. For
			' example, if a group call throws, the "Filtri1_" and "Ottimistico" keys written
			' earlier stay updated, while the rest of the group keeps its older values.
			Tmp = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub


End Class
