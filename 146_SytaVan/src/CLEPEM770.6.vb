' Sets column defaults for two in-memory grids and saves or deletes one row of each through
' oCldM770. The PERC methods work on dsPercShared and the RIGH methods on dsRighShared, but both
' look up their table with the same key, strRigh. Each Salva function runs its pre-save test
' unless it is deleting. It then picks either the first Deleted row or the row at nPosition and
' hands it to oCldM770. On success it accepts all pending changes in that table and clears the
' matching has-changes flag. The Cancella functions delete straight by key, without touching
' either dataset.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.CLAS__ERR
Imports SytaVan.CLN__STD.Types
Imports SytaVan.CLN__STD.CLS__FRAME

#End Region

Partial Public Class CLEPEM770
	Inherits CLE__BASN

#Region "Dichiarazioni"

#End Region

#Region "Metodi Tabella PERC"

	''' <summary>
	''' Gives new PERC rows their starting values: the current firm, unselected, and zero counters.
	''' The cu_idelab default depends on the row count at the moment of the call, so it stays fixed
	''' until this method runs again.
	''' </summary>
	Public Overridable Sub PercSetDefaultValue(ByRef ds As System.Data.DataSet)
		Try


			' Only column DefaultValue properties change here, so rows already in the table keep
			' their values.
			With ds.Tables(strRigh).Columns
				.Item("codditt").DefaultValue = strDittaCorrente
				.Item("xx_seleziona").DefaultValue = "N"
				.Item("cu_dconto").DefaultValue = 0

				.Item("cu_dprogr").DefaultValue = 0
				.Item("cu_dprotsost").DefaultValue = 0
				.Item("cu_dsesso").DefaultValue = "M"
				.Item("cu_deventi").DefaultValue = 0
				.Item("cu_dcodstatest").DefaultValue = 0
				.Item("cu_didinviosost").DefaultValue = "0"
				.Item("cu_dtiposost").DefaultValue = " "

				' With no rows yet, the elaboration id comes from oCldM770. Otherwise lSeceIDElab
				' is used when it is positive, with 1 as the fallback. For example, lSeceIDElab =
				' 7 gives 7, and lSeceIDElab = 0 with rows present gives 1.
				If ds.Tables(strRigh).Rows.Count = 0 Then
					.Item("cu_idelab").DefaultValue = oCldM770.RitornaUltimoIDElab(strDittaCorrente)
				Else
					.Item("cu_idelab").DefaultValue = CLN__STD.NTSCInt(IIf(lSeceIDElab > 0, lSeceIDElab, 1))
				End If
				.Item("cu_dflag").DefaultValue = 0

				.Item("cu_dschumacker").DefaultValue = "N"
			End With
		Catch ex As Exception
			' GestErrorCallThrow chooses between rethrowing the handled error as NTSException and
			' raising it through ThrowRemoteEvent. In the second case the caller goes on as if the
			' method had ended normally.
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Sub

	''' <summary>
	''' Returns True only when oCldM770 reports success. For bDelete = False with nPosition = -1, no
	''' branch runs and the result is False. When the error is raised as an event instead of thrown,
	''' the function ends without a Return and yields False.
	''' </summary>
	Public Overridable Function PercSalva(ByVal bDelete As Boolean, ByVal nPosition As Integer) As Boolean
		Dim bRet As Boolean = False
		Dim dtrR As DataRow()

		' lProgr stays 0 unless a modified row supplies its original value. strCodFisDip stays
		' empty when neither a modified nor an added row exists.
		Dim lProgr As Integer = 0
		Dim strCodFisDip As String = ""

		Try
			If Not bDelete Then
				'---- ESECUZIONE TEST PRE-SALVATAGGIO
				If Not PercTestPreSalva() Then Return False
			End If
			'---- SALVATURA REALE SU DATABASE

			'---- ricerca riga DELETED per CANCELLAZIONE
			If bDelete Then

				' Deleted rows expose only their Original version, which is why every key below is
				' read with DataRowVersion.Original. Only the first deleted row is sent. Any
				' others stay pending until AcceptChanges discards them on success.
				dtrR = dsPercShared.Tables(strRigh).Select("", "", DataViewRowState.Deleted)
				If dtrR.Length <> 0 Then
					' The delete key is the original account, employee fiscal code and progressive
					' number of that row.
					bRet = oCldM770.PercCancellaRiga(strDittaCorrente, lSeceIDElab, CLN__STD.NTSCInt(dtrR(0).Item("cu_dconto", DataRowVersion.Original)), CLN__STD.NTSCStr(dtrR(0).Item("cu_dcodfisdip", DataRowVersion.Original)), CLN__STD.NTSCInt(dtrR(0).Item("cu_dprogr", DataRowVersion.Original)))
				End If
				'---- ricerca riga in posizione nPosition per SALVATURA (inserimento/correzione)
			ElseIf nPosition > -1 Then

				' Keys come from the first Modified row and then the first Added row in the whole
				' table, not from the row at nPosition. A table with several pending rows can
				' therefore send keys from a different row than the one being saved.
				dtrR = dsPercShared.Tables(strRigh).Select("", "", DataViewRowState.ModifiedCurrent)

				If dtrR.Length <> 0 Then
					' Original values let the data layer find the stored record even when the user
					' edited its fiscal code or progressive.
					strCodFisDip = CLN__STD.NTSCStr(dtrR(0).Item("cu_dcodfisdip", DataRowVersion.Original))
					lProgr = CLN__STD.NTSCInt(dtrR(0).Item("cu_dprogr", DataRowVersion.Original))
				End If
				' An added row has no Original version, so its current fiscal code is used. If a
				' modified row was also found, its lProgr is kept and its fiscal code is
				' overwritten.
				dtrR = dsPercShared.Tables(strRigh).Select("", "", DataViewRowState.Added)

				If dtrR.Length <> 0 Then
					strCodFisDip = CLN__STD.NTSCStr(dtrR(0).Item("cu_dcodfisdip"))
				End If

				'---- CHIAMATA AL LIVELLO COMPONENT per scrittura su DATABASE
				bRet = oCldM770.PercSalvaRiga(strDittaCorrente, lSeceIDElab, nAnnoCertificazioneUnica, strCodFisDip, lProgr, strDescDescriz, bDelete, dsPercShared.Tables(strRigh).Rows(nPosition))

			End If

			'---- in caso di SUCCESSO
			If bRet Then
				'---- ACCETTAZIONE CAMBIAMENTI
				dsPercShared.Tables(strRigh).AcceptChanges()
				'---- REIMPOSTAZIONE PROPERTY DI FLAG CAMBIAMENTI
				bPercHasChanges = False
			End If

			' On success, AcceptChanges has already reset the state of every row in the table. On
			' failure the pending changes stay, so the same save can be tried again.
			Return bRet

		Catch ex As Exception

			' Same error routing as PercSetDefaultValue. If the event path is taken, the function
			' returns False.
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If

		End Try

	End Function

#End Region

#Region "Metodi Tabella RIGH"

	''' <summary>
	''' Prepares defaults for new detail rows in three layers. First come header values read from
	''' the elaboration through oCldM770, then person values from the first row of dtrPerc, then
	''' zero amounts. A column set in more than one layer ends with the value assigned last.
	''' </summary>
	Public Overridable Sub RighSetDefaultValue(ByRef ds As System.Data.DataSet)
		Dim dt As New DataTable

		Try
			With ds.Tables(strRigh).Columns
				.Item("codditt").DefaultValue = strDittaCorrente
				.Item("cu_idelab").DefaultValue = lSeceIDElab
				.Item("cu_riga").DefaultValue = 0
				' dt is filled by the data layer. When the call returns True, the code reads
				' dt.Rows(0) and relies on at least one row being there.
				If oCldM770.RitornaDataTablePerSetDefaultValueRighe(strDittaCorrente, lSeceIDElab, dt) Then
					.Item("cu_insmanuale").DefaultValue = "S"
					.Item("cu_dataelab").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dataelab"))
					.Item("cu_descriz").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_descriz"))
					.Item("cu_anno").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_anno"))
					.Item("cu_atipforn").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_atipforn"))
					.Item("cu_acodfisforn").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_acodfisforn"))
					.Item("cu_bcodfis").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcodfis"))
					.Item("cu_bprogr").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_bprogr"))
					.Item("cu_bcodfissw").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcodfissw"))
					.Item("cu_bcodfisst").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcodfisst"))
					.Item("cu_bannull").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bannull"))
					.Item("cu_bsostit").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bsostit"))
					.Item("cu_bcognome").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcognome"))
					.Item("cu_bnome").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bnome"))
					.Item("cu_bdenom").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bdenom"))
					.Item("cu_bemail").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bemail"))
					.Item("cu_btel").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_btel"))
					.Item("cu_bcodfisappr").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcodfisappr"))
					.Item("cu_bcodcarrappr").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_bcodcarrappr"))
					.Item("cu_bcognrappr").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcognrappr"))
					.Item("cu_bnomerappr").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bnomerappr"))
					.Item("cu_bcodfisentedich").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcodfisentedich"))
					.Item("cu_bfirma").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_bfirma"))
					.Item("cu_bcodfisinter").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bcodfisinter"))
					.Item("cu_bimpinter").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_bimpinter"))
					' The date default is assigned only when the stored text is non-blank after
					' trimming. Otherwise the column keeps its earlier default.
					If CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bdatimp")).Trim <> "" Then .Item("cu_bdatimp").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_bdatimp"))
					.Item("cu_bfirmaimp").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_bfirmaimp"))
					.Item("cu_dflag").DefaultValue = 0
					.Item("cu_dcodfis").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dcodfis"))
					.Item("cu_dcognome").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dcognome"))
					.Item("cu_dnome").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dnome"))
					.Item("cu_dcomune").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dcomune"))
					.Item("cu_dprov").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dprov"))
					.Item("cu_dcap").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dcap"))
					.Item("cu_dindir").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dindir"))
					.Item("cu_dtelef").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dtelef"))
					.Item("cu_demail").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_demail"))
					.Item("cu_dcodatt").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dcodatt"))
					.Item("cu_dsede").DefaultValue = "001"
					.Item("cu_desclusi").DefaultValue = 0
					.Item("cu_dfirma").DefaultValue = 0
					.Item("cu_ddatfirm").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_ddatfirm"))
					' This value is later replaced by the 0 assigned to cu_hanno in the amounts
					' block, so new rows start with cu_hanno = 0 whatever dt holds.
					.Item("cu_hanno").DefaultValue = CLN__STD.NTSCInt(dt.Rows(0).Item("cu_hanno"))
					.Item("cu_dschumacker").DefaultValue = CLN__STD.NTSCStr(dt.Rows(0).Item("cu_dschumacker"))
				End If
				' dtrPerc is a class field that this method only reads. When it is empty, the
				' person columns keep whatever defaults they already had, from an earlier call or
				' from the schema.
				If dtrPerc.Length > 0 Then
					.Item("cu_dprogr").DefaultValue = CLN__STD.NTSCInt(dtrPerc(0).Item("cu_dprogr"))
					.Item("cu_didinviosost").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_didinviosost"))
					.Item("cu_dprotsost").DefaultValue = CLN__STD.NTSCInt(dtrPerc(0).Item("cu_dprotsost"))
					.Item("cu_dtiposost").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dtiposost"))
					.Item("cu_dcodfisdip").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcodfisdip"))
					.Item("cu_dcognomedip").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcognomedip"))
					.Item("cu_dnomedip").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dnomedip"))
					.Item("cu_dsesso").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dsesso"))
					' Unlike cu_bdatimp above, this check does not trim. A value made only of
					' spaces is therefore still assigned.
					If CLN__STD.NTSCStr(dtrPerc(0).Item("cu_ddatnasc")) <> "" Then .Item("cu_ddatnasc").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_ddatnasc"))
					.Item("cu_dcitnasc").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcitnasc"))
					.Item("cu_dpronasc").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dpronasc"))
					.Item("cu_dcateg").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcateg"))
					.Item("cu_deventi").DefaultValue = CLN__STD.NTSCInt(dtrPerc(0).Item("cu_deventi"))
					.Item("cu_dcomune14").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcomune14"))
					.Item("cu_dprov14").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dprov14"))
					.Item("cu_dcodcomu14").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcodcomu14"))
					.Item("cu_dcomune15").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcomune15"))
					.Item("cu_dprov15").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dprov15"))
					.Item("cu_dcodcomu15").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcodcomu15"))
					.Item("cu_dcodfisrapp").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcodfisrapp"))
					.Item("cu_dcodfisest").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcodfisest"))
					.Item("cu_dcitest").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dcitest"))
					.Item("cu_dindirest").DefaultValue = CLN__STD.NTSCStr(dtrPerc(0).Item("cu_dindirest"))
					.Item("cu_dcodstatest").DefaultValue = CLN__STD.NTSCInt(dtrPerc(0).Item("cu_dcodstatest"))
					.Item("cu_dconto").DefaultValue = CLN__STD.NTSCInt(dtrPerc(0).Item("cu_dconto"))
				End If
				' Every amount and code column from here to the end of the block is reset on each
				' call, whichever of the branches above ran.
				.Item("cu_hcausale").defaultvalue = " "
				.Item("cu_hanno").DefaultValue = 0
				.Item("cu_htotlordo").DefaultValue = 0
				.Item("cu_hnonsogg").DefaultValue = 0
				.Item("cu_hcodice").DefaultValue = 0
				.Item("cu_haltrinonsogg").DefaultValue = 0
				.Item("cu_himpon").DefaultValue = 0
				.Item("cu_hritacc").DefaultValue = 0
				.Item("cu_hritimp").DefaultValue = 0
				.Item("cu_hritsosp").DefaultValue = 0
				.Item("cu_haddregacc").DefaultValue = 0
				.Item("cu_haddregimp").DefaultValue = 0
				.Item("cu_haddregsosp").DefaultValue = 0
				.Item("cu_haddcomacc").DefaultValue = 0
				.Item("cu_haddcomimp").DefaultValue = 0
				.Item("cu_haddcomsosp").DefaultValue = 0
				.Item("cu_himponprec").DefaultValue = 0
				.Item("cu_hritprec").DefaultValue = 0
				.Item("cu_hprritenutdit").DefaultValue = 0
				.Item("cu_hprritenutper").DefaultValue = 0
				.Item("cu_hsperimb").DefaultValue = 0
				.Item("cu_hritrimb").DefaultValue = 0
				.Item("cu_hcodenteprev").DefaultValue = "A"
				.Item("cu_haltricontrib").DefaultValue = 0
				.Item("cu_himpaltricontrib").DefaultValue = 0
				.Item("cu_hcontribdovuti").DefaultValue = 0
				.Item("cu_hcontribversati").DefaultValue = 0
				.Item("cu_hsommefallimento").DefaultValue = 0
				.Item("cu_hsommecuratore").DefaultValue = 0
				.Item("cu_himponibaltrisogg").DefaultValue = 0
				.Item("cu_hritaccaltrisogg").DefaultValue = 0
				.Item("cu_hritimpaltrisogg").DefaultValue = 0
				.Item("cu_hritsospaltrisogg").DefaultValue = 0
				.Item("cu_haddregaccaltri").DefaultValue = 0
				.Item("cu_haddregimpaltri").DefaultValue = 0
				.Item("cu_haddregsospaltri").DefaultValue = 0
				.Item("cu_haddcomaccaltri").DefaultValue = 0
				.Item("cu_haddcomimpaltri").DefaultValue = 0
				.Item("cu_haddcomsospaltri").DefaultValue = 0
				.Item("cu_hsommeerogate1").DefaultValue = 0
				.Item("cu_hritenuteoperate1").DefaultValue = 0
				.Item("cu_hritnonoperate1").DefaultValue = 0
				.Item("cu_hsommeerogate2").DefaultValue = 0
				.Item("cu_hritenuteoperate2").DefaultValue = 0
				.Item("cu_hritnonoperate2").DefaultValue = 0
				.Item("cu_hsommecorrespr").DefaultValue = 0
				.Item("cu_hritenoperespr").DefaultValue = 0
				.Item("cu_hindensommecorr").DefaultValue = 0
				.Item("cu_hindenritenutop").DefaultValue = 0
				.Item("cu_hindenessomme").DefaultValue = 0
				.Item("cu_hindenesritenute").DefaultValue = 0
				.Item("cu_haltreindennsomme").DefaultValue = 0
				.Item("cu_haltreindennritenute").DefaultValue = 0
			End With
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		Finally
			' Runs on both the success and the error path, so the temporary table is always
			' released after its values have been copied.
			dt.Clear()
			dt.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Mirrors PercSalva for detail rows, but the row is identified only by cu_riga. The whole
	''' table is passed to the data layer together with the row at nPosition.
	''' </summary>
	Public Overridable Function RighSalva(ByVal bDelete As Boolean, ByVal nPosition As Integer) As Boolean
		Dim bRet As Boolean = False
		Dim dtrR As DataRow()

		Try
			If Not bDelete Then

				'---- ESECUZIONE TEST PRE-SALVATAGGIO
				If Not RighTestPreSalva() Then Return False
			End If

			'---- SALVATURA REALE SU DATABASE

			'---- ricerca riga DELETED per CANCELLAZIONE
			If bDelete Then

				' Only the first Deleted row is sent. Its cu_riga must be read from the Original
				' version because the current values of a deleted row cannot be read.
				dtrR = dsRighShared.Tables(strRigh).Select("", "", DataViewRowState.Deleted)

				If dtrR.Length <> 0 Then
					' On success, AcceptChanges below also removes any other deleted rows from the
					' table without deleting them from the database.
					bRet = oCldM770.RighCancellaRiga(strDittaCorrente, lSeceIDElab, CLN__STD.NTSCInt(dtrR(0).Item("cu_riga", DataRowVersion.Original)))
				End If
				'---- ricerca riga in posizione nPosition per SALVATURA (inserimento/correzione)
			ElseIf nPosition > -1 Then

				'---- CHIAMATA AL LIVELLO COMPONENT per scrittura su DATABASE
				bRet = oCldM770.RighSalvaRiga(strDittaCorrente, lSeceIDElab, bDelete, dsRighShared.Tables(strRigh).Rows(nPosition), dsRighShared.Tables(strRigh))
			End If
			'---- in caso di SUCCESSO
			If bRet Then

				'---- ACCETTAZIONE CAMBIAMENTI
				dsRighShared.Tables(strRigh).AcceptChanges()

				'---- REIMPOSTAZIONE PROPERTY DI FLAG CAMBIAMENTI
				bRighHasChanges = False
			End If

			' bRighHasChanges is cleared only on success. After a failed save the table still
			' reports pending edits.
			Return bRet

		Catch ex As Exception

			' If the error is raised as an event instead of thrown, execution falls out of the
			' function and the result is False.
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If

		End Try

	End Function


#Region "Metodi di cancellazione diretta da APP"

	''' <summary>
	''' Deletes one PERC record directly by account, fiscal code and progressive, in the current
	''' firm and elaboration. dsPercShared is not touched.
	''' </summary>
	Public Overridable Function PercCancella(ByVal lDconto As Integer, ByVal strDcodfisdip As String, ByVal lProgr As Integer) As Boolean
		PercCancella = False
		Try
			' The Boolean returned by PercCancellaRiga is ignored, so True here means only that no
			' exception occurred.
			oCldM770.PercCancellaRiga(strDittaCorrente, lSeceIDElab, lDconto, strDcodfisdip, lProgr)
			PercCancella = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Function

	''' <summary>
	''' Deletes one detail record by line number in the current firm and elaboration, without
	''' changing dsRighShared.
	''' </summary>
	Public Overridable Function RighCancella(ByVal lRiga As Integer) As Boolean
		RighCancella = False
		Try
			' As in PercCancella, the result of the data-layer call is discarded. The function
			' reports False only when an exception is caught and raised as an event.
			oCldM770.RighCancellaRiga(strDittaCorrente, lSeceIDElab, lRiga)
			RighCancella = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Function

#End Region


#End Region

End Class
