' Checks an offer before it is saved. The offer is held as a header table (dttET, read only from
' its first row) and a body table (dttEC). TestPreSalvaSTD runs header and body checks in a fixed
' order, then the kit checks in TestPreSalvaSTD_CheckKit, then the key-expiry and demo-limit check
' in CheckExpireDate, and it stops at the first failure. CheckFidoInsol fills a CLE__DCST
' parameter object from the header and hands it to an entity created at run time, whose events are
' passed on through GestisciEventiEntityDcst while it runs. Every method routes exceptions through
' GestError, which either throws or raises them as a remote event depending on GestErrorCallThrow.
Option Strict Off
Option Explicit On

Imports System
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Data
Imports System.Data.SqlTypes

Partial Public Class CLECRGSOF
	Inherits CLE__BASN
	
	
	''' <summary>
	''' Returns True when saving must be blocked and False when it may go on, which is the reverse
	''' of the TestPreSalvaSTD checks. The date arrives as a string and is turned back into a date
	''' with NTSCDate.
	''' </summary>
	Public Overridable Function CheckExpireDate(ByVal strDatdoc As String) As Boolean
		
		Dim nNrecTot As Integer = 0
		
		Try
			
            ' Only new offers are checked, so opening and re-saving an existing offer is never
            ' blocked by the key.
            If Not bNew Then
                Return False
            End If
			
			
			' A document date even one day after the key's expiry date blocks the save.
			If NTSCDate(strDatdoc) > NTSCDate(oApp.ActKey.DataScad) Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128526534944286000, "La data del offerta, che si cerca di salvare, (|" & NTSCDate(strDatdoc).ToShortDateString & "|) è succesiva alla data di scadenza della chiave di attivazione del programma (|" & NTSCDate(oApp.ActKey.DataScad).ToShortDateString & "|)." & vbCrLf & vbCrLf & "Impossibile proseguire.")))
				Return True
				
			End If
			
			' The record limit applies only when the activation key is flagged "S" as a demo key.
			If oApp.ActKey.Demo = "S" Then
				
				nNrecTot = oCldGsof.GetNrecTot(strDittaCorrente)
				
				' The check is strictly greater than, so 500 movements still pass and 501 block.
				If nNrecTot > 500 Then
					
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128526534928686000, "Questa è una versione dimostrativa del prodotto pertanto non consente di inserire oltre i 500 movimenti d'offerte / movimenti di d'offerta : attualmente sono presenti |" & nNrecTot & "| movimenti." & vbCrLf & vbCrLf & "Impossibile proseguire.")))
					
					Return True
					
				End If
				
			End If
			
			Return False
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns True only when every check passes. Each rule either raises a message and returns
	''' False, or returns False silently (during unload and in the Accconf check).
	''' </summary>
	Overridable Function TestPreSalvaSTD() As Boolean
		
		Dim drwTemp() As DataRow = Nothing
		
		Try
			
			' No validation is done while the form is unloading, and no message is shown.
			If bInUnload Then
				
				Return False
				
			End If
			
			' This check must run before any read of dttET.Rows(0) below, or an empty header would
			' raise an exception instead of this message.
			If dttET.Rows.Count = 0 Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222099843750, "Impossibile salvare: non è presente nessuna offerta da trattare")))
				
				Return False
				
			End If
			
			If NTSCInt(dttET.Rows(0).Item("et_codlead")) = 0 Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222100156250, "Il codice lead è obbligatorio: inserirlo prima di salvare")))
				
				Return False
				
			End If
			
			' Applies only to new offers: a non-zero exemption code together with VAT-included
			' pricing ("S") is refused.
			If bNew And (NTSCInt(dttET.Rows(0).Item("et_codese")) <> 0) And NTSCStr(dttET.Rows(0).Item("et_scorpo")) = "S" Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523713058482000, "Un documento in esenzione non può essere di tipo IVA inclusa (scorporo)")))
				
				Return False
				
			End If
			
			If (NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0) And (NTSCDec(dttET.Rows(0).Item("et_cambio")) = 0) Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523168912287500, "Il cambio deve essere diverso da 0 quando è indicata la valuta")))
				
				Return False
				
			End If
			
			' Matches body rows whose article code is a single space. Only the existence of such
			' rows is tested.
			If dttEC.Select("ec_codart = ' '").Length > 0 Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128547908506380000, "Impossibile salvare: nel corpo del offerta sono presenti righe senza codice articolo")))
				
				Return False
				
			End If
			
			If dttEC.Rows.Count = 0 Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222100937500, "Impossibile salvare: non è presente nessuna riga nel corpo del offerta")))
				
				Return False
				
			End If
			
			' Example: an article with xxo_gesfasi = 'S' and ec_fase = 0 is caught, and so is one
			' with 'N' and ec_fase = 3. Only the first matching row is named in the message.
			drwTemp = dttEC.Select("(xxo_gesfasi = 'S' AND ec_fase = 0) OR (xxo_gesfasi = 'N' AND ec_fase <> 0)")
			
			If drwTemp.Length > 0 Then
				
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128526549402576000, "L'articolo |" & UCase(NTSCStr(drwTemp(0).Item("ec_codart"))) & "| nella riga |" & drwTemp(0).Item("ec_riga").ToString & "| o è gestito a fasi e non è indicata nessuna fase valida, oppure non è gestito a fasi ed è stato inserito un codice fase diverso da 0")))
				
				Return False
				
			End If

            ' When the flag is off, et_anno must equal the calendar year of et_datdoc.
            If Not bDisabilitaCheckAnnoData Then
                If NTSCInt(dttET.Rows(0).Item("et_anno")) <> NTSCDate(dttET.Rows(0).Item("et_datdoc")).Year Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128782409552895000, "La data del offerta non è compresa nell'anno del offerta.")))
                    Return False
                End If
            End If

            ' The operation passed is "INS" for a new offer or a new revision and "MOD" otherwise.
            If Not Accconf_CheckSalvaCancella(IIf(bNuovaOfferta Or bNuovaRevisione, "INS", "MOD").ToString) Then
                Return False
            End If
			If Not TestPreSalvaSTD_CheckKit() Then
				Return False
			End If
			
			'Testiamo la data di scadenza chiave
            If CheckExpireDate(NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString) Then
                Return False
            End If
			
			Return True
			
		Catch ex As Exception
			' If the error is only raised as an event, execution falls out of the Try and the
			' function returns the default False, so the save does not go ahead.
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
		End Try
		
	End Function
	
	''' <summary>
	''' Row rules enforced by the code: 'A' (analytic kit) and 'S' (synthetic kit) rows and plain
	''' rows (' ') have ec_ktriga = 0. Component rows 'B' and 'T' have ec_ktriga equal to the
	''' ec_riga of their parent row. Each rule stops at the first offending row.
	''' </summary>
	Overridable Function TestPreSalvaSTD_CheckKit() As Boolean
		
		Dim drwTemp() As DataRow = Nothing
		Dim drwPadre() As DataRow = Nothing
		Dim strMsg As String = ""
		
		Dim drwPadreKitA As DataRow
		Dim drwPadreKitB As DataRow
		
		Try
			
			'verifichiamo che gli articoli kit abbiano il rif. riga = 0 e i componenti kit il rif. riga <> 0
			drwTemp = dttEC.Select("(((ec_flkit = ' ' OR ec_flkit = 'A' OR ec_flkit = 'S') AND ec_ktriga <> 0) OR ((ec_flkit = 'B' OR ec_flkit = 'T') AND ec_ktriga = 0))")
			' Only the first offending row is reported, and its ec_flkit value picks the wording.
			If drwTemp.Length > 0 Then
				Select Case drwTemp(0).Item("ec_flkit").ToString
					Case "A", "S"
						'articolo kit con riferimento riga kit diverso da 0: messaggio bloccante
                        strMsg = oApp.Tr(Me, 128527187758332000, "L'articolo kit |'" & NTSCStr(drwTemp(0).Item("ec_codart")) & "'| nella riga |" & drwTemp(0).Item("ec_riga").ToString & "| deve possedere il 'Riferimento riga kit' uguale a zero.")
					Case "T", "B"
						'componente kit con riferimento riga kit uguale a 0: messaggio bloccante
                        strMsg = oApp.Tr(Me, 128527187823072000, "L'articolo componente kit |'" & NTSCStr(drwTemp(0).Item("ec_codart")) & "'| nella riga |" & drwTemp(0).Item("ec_riga").ToString & "| deve possedere il 'Riferimento riga kit' maggiore di zero.")
					' Reached for plain rows (' ') that have a non-zero kit row reference.
					Case Else
                        strMsg = oApp.Tr(Me, 128527187809500000, "L'articolo |'" & NTSCStr(drwTemp(0).Item("ec_codart")) & "'| nella riga |" & drwTemp(0).Item("ec_riga").ToString & "| deve possedere il 'Riferimento riga kit' uguale a zero.")
				End Select
				
				ThrowRemoteEvent(New NTSEventArgs("", strMsg))
				
				Return False
			End If
			
			'Verifichiamo che l'articolo padre kit analitico sintetico sia correttamente fatto riferimento nella riga del articolo componente kit
			drwTemp = dttEC.Select("ec_ktriga <> 0")
			' Example: a component with ec_ktriga = 3 needs a row with ec_riga = 3 whose ec_flkit
			' is 'A' or 'S'. Otherwise the parent is reported as missing or not a kit.
			For Each drwPadreKitA In drwTemp
				drwPadre = dttEC.Select("(ec_flkit = 'A' OR ec_flkit = 'S') AND ec_riga = " & NTSCInt(drwPadreKitA.Item("ec_ktriga")).ToString)
				If drwPadre.Length = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128527191434670000, "L'articolo componente kit |'" & NTSCStr(drwPadreKitA.Item("ec_codart")) & "'| nella riga |" & drwPadreKitA.Item("ec_riga").ToString & "| fa riferimento alla riga padre |" & drwPadreKitA.Item("ec_ktriga").ToString & "| inesistente o non di tipo kit.")))
					Return False
				End If
			Next
			
			'Verifichiamo che l'articolo padre kit analitico sia correttamente fatto riferimento nella riga del articolo componente sintetico
			drwTemp = dttEC.Select("ec_flkit = 'A' AND ec_ktriga = 0")
			' An analytic kit ('A') must not have synthetic components ('T') pointing at its row.
			For Each drwPadreKitA In drwTemp
				drwPadre = dttEC.Select("ec_flkit = 'T' AND ec_ktriga = " & NTSCInt(drwPadreKitA.Item("ec_riga")).ToString)
				If drwPadre.Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128527200632744000, "L'articolo kit |'" & NTSCStr(drwPadreKitA.Item("ec_codart")) & "'| nella riga |" & NTSCInt(drwPadreKitA.Item("ec_riga")).ToString & "| è di tipo 'Kit analitico', mentre l'articolo componente |'" & NTSCStr(drwPadre(0).Item("ec_codart")) & "'| indicato nella riga |" & NTSCInt(drwPadre(0).Item("ec_riga")).ToString & "| è di tipo 'Compon. sintetico'.")))
					Return False
				End If
			Next
			
			'Verifichiamo che l'articolo padre kit sintetico sia correttamente fatto riferimento sulla riga articolo componente kit analitico
			drwTemp = dttEC.Select("ec_flkit = 'S' AND ec_ktriga = 0")
			' A synthetic kit ('S') must not have analytic components ('B') pointing at its row.
			For Each drwPadreKitB In drwTemp
				drwPadre = dttEC.Select("ec_flkit = 'B' AND ec_ktriga = " & NTSCInt(drwPadreKitB.Item("ec_riga")).ToString)
				If drwPadre.Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128527201939712000, "L'articolo kit |'" & NTSCStr(drwPadreKitB.Item("ec_codart")) & "'| nella riga |" & NTSCInt(drwPadreKitB.Item("ec_riga")).ToString & "| è di tipo 'Kit sintetico', mentre l'articolo componente |'" & NTSCStr(drwPadre(0).Item("ec_codart")) & "'| indicato nella riga |" & NTSCInt(drwPadre(0).Item("ec_riga")).ToString & "| è di tipo 'Compon. analitico'.")))
					Return False
				End If
			Next
			
			' Analytic kit rows and synthetic component rows must carry a zero price.
			drwTemp = dttEC.Select("(ec_flkit = 'A' OR ec_flkit = 'T') AND ec_prezzo <> 0")
			If drwTemp.Length > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128527202871968000, "L'articolo |'" & NTSCStr(drwTemp(0).Item("ec_codart")) & "'| nella riga |" & NTSCInt(drwTemp(0).Item("ec_riga")).ToString & "| deve possedere prezzo uguale a zero essendo un 'Kit analitico' oppure un 'Componente kit sintetico'.")))
				Return False
			End If
			
			Return True
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
		End Try
		
	End Function
	
	''' <summary>
	''' With bDopo False the entity is asked to block (bBlocca True). With bDopo True it only
	''' reports. bBloccaCli is set only after a successful Esegui. The function returns False only
	''' when Esegui fails.
	''' </summary>
	Public Overridable Function CheckFidoInsol(ByVal bDopo As Boolean, ByVal lConto As Integer, ByRef dttEt As DataTable, ByRef bBloccaCli As Boolean) As Boolean
		
		Dim oDcst As New CLE__DCST
		Dim bBlocca As Boolean = False
		Dim eEntity As CLECGDCST = Nothing
		
		Dim nEscomp As Integer = 0
		Dim strErr As String = ""
		Dim objTmp As Object = Nothing
		
		Try
			
			bBlocca = Not bDopo
			
            ' The accounting year passed to the entity comes from the document date, not from
            ' nAnnoComp.
            oCldGsof.EscompFromDate(strDittaCorrente, NTSCDate(dttEt.Rows(0).Item("et_datdoc")), nEscomp)
			
			With oDcst
				.lConto = lConto
				.nEscomp = nEscomp
				.strData = NTSCDate(dttEt.Rows(0).Item("et_datdoc")).ToShortDateString
				.bControllaFido = True
				.bControllaInsoluti = True
				.bStatPagamenti = True
				.dttMotrans = dttEC
				.dImpOdierno = NTSCDec(dttEt.Rows(0).Item("et_totdoc"))
				' bOpendoc marks an already saved document, so the entity can take the offer's own
				' existing amounts into account.
				.bOpendoc = Not bNew
				.strTipork = dttEt.Rows(0).Item("et_tipork").ToString
				.nAnno = NTSCInt(dttEt.Rows(0).Item("et_anno"))
				.strSerie = dttEt.Rows(0).Item("et_serie").ToString
				.lNumdoc = NTSCInt(dttEt.Rows(0).Item("et_numdoc"))
				.bBlocca = bBlocca
				.bVisForm = False
				.bVismess = True
			End With
			
			strErr = ""
			' The entity is created by name from the BEMGDOCU library at run time. If that fails,
			' an exception is thrown and then handled by the Catch below.
			If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGDOCU", "BECGDCST", objTmp, strErr, False) Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
			End If
			
			eEntity = objTmp
			' The handler is attached before Init so that any messages the entity raises during
			' Init and Esegui reach this object's listeners.
			AddHandler eEntity.RemoteEvent, AddressOf GestisciEventiEntityDcst
			
			' If Init fails, the function returns True without running the check and leaves
			' bBloccaCli unchanged.
			If Not eEntity.Init(oApp, oScript, oCleComm, "") Then
				Return True
			End If
			
			eEntity.oDcst = oDcst
			
			If Not eEntity.Esegui(strDittaCorrente) Then Return False
			
			' Esegui writes its result back into the same oDcst instance, so the block flag is
			' read from there.
			bBloccaCli = oDcst.bClienteBloccatoOut
			
			Return True
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
		Finally
			' The handler is detached in Finally so the entity never calls back into this object
			' after the check, on every exit path.
			If Not eEntity Is Nothing Then RemoveHandler eEntity.RemoteEvent, AddressOf GestisciEventiEntityDcst
		End Try
		
	End Function
	
	''' <summary>
	''' Passes each entity event on unchanged to this object's own listeners, so the user sees the
	''' entity's messages as if they came from here.
	''' </summary>
	Public Overridable Sub GestisciEventiEntityDcst(ByVal sender As Object, ByRef e As NTSEventArgs)
		
		Try
			
			ThrowRemoteEvent(e)
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
		End Try
		
	End Sub
	
	''' <summary>
	''' Reads the TABANAZ record for the company into dttTemp and stores its tb_escomp value in
	''' nAnnoComp. If no row comes back, Rows(0) throws and the method returns False, unless
	''' GestErrorCallThrow rethrows the error.
	''' </summary>
	Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
		
		Dim dttTemp As New DataTable
		
		Try
			
			oCldGsof.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", , dttTemp)
			
			nAnnoComp = NTSCInt(dttTemp.Rows(0).Item("tb_escomp"))
			
			Return True
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
			Return False
		End Try
		
	End Function
	
	''' <summary>
	''' Leaves document creation to oCleWord. It returns True whenever no exception occurs and False
	''' after an error that is only raised as an event.
	''' </summary>
	Public Overridable Function NuovoDoc(ByVal strPath As String) As Boolean
		
		Try
			
			oCleWord.CreaSalvaNuovoDoc(strPath)
			
			Return True
			
		Catch ex As Exception
			If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
			End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
			Return False
		End Try
		
	End Function
	
End Class
