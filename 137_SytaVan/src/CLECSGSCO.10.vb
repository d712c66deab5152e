' Manages contract renewals (NNRINNOVI) and the movement rows tied to each renewal (NNMOVCTRA),
' moving data between the general dataset dsShared and the working datasets dsRinnoviShared and
' dsCorpoShared. Every method picks the current renewal through nIdRin. RinnoviSalva merges an
' edited renewal back into dsShared, and when the renewal is new it copies the latest renewal's
' movements onto it. CorpoApri copies the current renewal's movements into dsCorpoShared and
' attaches the ColumnChanging/ColumnChanged handlers. Those handlers share the strPrevCelValue
' marker string and dispatch by reflection to column-specific methods. Errors go through GestError
' and are either thrown as NTSException or raised as a remote event.
Imports System.Reflection

Partial Public Class CLECSGSCO
	Inherits CLE__BASE


#Region " Dichiarazione variabili "

    
#End Region 'Dichiarazione variabili

#Region " Metodi Gestione Tabella Rinnovi "

	''' <summary>
	''' Validates or checks the working renewal, carries movements forward for a new renewal, may
	''' close the previous in-progress renewal after asking the user, then replaces the dsShared
	''' rows for nIdRin with the rows of dsRinnoviShared. Returns True on success and False when
	''' validation, the row check or the user's answer stops it.
	''' </summary>
	Public Overridable Function RinnoviSalva(ByVal bDelete As Boolean) As Boolean

		Dim bNewRinn As Boolean = False
		Dim bCont As Boolean = False
		Dim nCont As Integer
        ' Set only when the user confirms closing the previous renewal; it later drives the status
        ' change to "Z".
        Dim bAddMovCtra As Boolean = False
        Dim eEventArgs As NTSEventArgs = Nothing
		
		Try


            ' On save the pre-save checks must pass; on delete there are no checks, but the
            ' working table must still hold a row, because Rows(0) is read below.
            If Not bDelete Then

                If Not RinnoviTestPreSalva() Then
                    Return False
                End If

            Else

                If dsRinnoviShared.Tables("NNRINNOVI").Rows.Count = 0 Then
                    Return False
                End If

            End If

            ' A first row in Added state means the working renewal has not yet been merged into
            ' dsShared.
            If dsRinnoviShared.Tables("NNRINNOVI").Rows(0).RowState = DataRowState.Added Then
                bNewRinn = True
            End If

            If dsRinnoviShared.Tables("NNRINNOVI").Rows.Count > 0 _
                AndAlso dsRinnoviShared.Tables("NNRINNOVI").Rows(0).RowState = DataRowState.Added Then
                If dsShared.Tables("NNRINNOVI").Rows.Count > 0 Then
                    ' Sorting by nnr_rinnid DESC and taking index 0 picks the renewal with the
                    ' highest id. For example, ids 3, 7 and 5 give 7, whose movements become the
                    ' template for the new renewal.
                    Dim dr As DataRow = dsShared.Tables("NNRINNOVI").Select("", "nnr_rinnid DESC")(0)

                    ' Aggiornamento delle righe di movimento con il nuovo estremo del rinnovo
                    Dim CtraRows() As DataRow = dsShared.Tables("NNMOVCTRA").Select("nnr_rinnid = " & CLN__STD.NTSCInt(dr.Item("nnr_rinnid")))
                    ' Select returns a fixed array, so appending copies to the same table does not
                    ' extend this loop. Each ImportRow appends at the end, so Rows.Count - 1 is
                    ' always the copy just made.
                    For nCont = 0 To CtraRows.Length - 1
                        Dim movRow As DataRow = CtraRows(nCont)
                        dsShared.Tables("NNMOVCTRA").ImportRow(movRow)

                        ' The copy is moved to the new renewal and takes its dates: nnr_datadec
                        ' becomes the start date and nnr_datascad becomes nnr_datdisd. The source
                        ' row keeps its old id.
                        dsShared.Tables("NNMOVCTRA").Rows(dsShared.Tables("NNMOVCTRA").Rows.Count - 1).Item("nnr_rinnid") = dsRinnoviShared.Tables("NNRINNOVI").Rows(0).Item("nnr_rinnid")
                        dsShared.Tables("NNMOVCTRA").Rows(dsShared.Tables("NNMOVCTRA").Rows.Count - 1).Item("nnr_datiniz") = dsRinnoviShared.Tables("NNRINNOVI").Rows(0).Item("nnr_datadec")
                        dsShared.Tables("NNMOVCTRA").Rows(dsShared.Tables("NNMOVCTRA").Rows.Count - 1).Item("nnr_datdisd") = dsRinnoviShared.Tables("NNRINNOVI").Rows(0).Item("nnr_datascad")
                        ' Carried-forward movements always start as not invoiced.
                        dsShared.Tables("NNMOVCTRA").Rows(dsShared.Tables("NNMOVCTRA").Rows.Count - 1).Item("nnr_fatturato") = "N"
                    Next

                End If

            End If

            ' The closing question applies only to a new renewal with status "C" when earlier
            ' renewals exist. The new status is compared case-insensitively.
            If bNewRinn _
                AndAlso dsShared.Tables("NNRINNOVI").Rows.Count > 0 _
                AndAlso CLN__STD.NTSCStr(dsRinnoviShared.Tables("NNRINNOVI").Rows(0).Item("nnr_statusp")).ToUpper = "C" Then


                ' Checks the last row of the general table, compared exactly as stored, without
                ' upper-casing.
                If CLN__STD.NTSCStr(dsShared.Tables("NNRINNOVI").Rows(dsShared.Tables("NNRINNOVI").Rows.Count - 1).Item("nnr_statusp")) = "C" Then

                    ' MSG_NOYES asks the UI a yes/no question and reads the answer back from
                    ' RetValue after ThrowRemoteEvent returns.
                    eEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130722857508214037, oApp.Tr(Me, 130722857445516051, "Attenzione!" & vbCrLf & _
                                        "Esiste un rinnovo precedente a quello che si sta inserendo," & vbCrLf & _
                                        "con status 'In corso'." & vbCrLf & _
                                        "Il rinnovo precedente sarà chiuso." & vbCrLf & _
                                        "Procedere?")))
                    ThrowRemoteEvent(eEventArgs)


                    ' Any answer other than "YES" stops the save before the renewal rows are
                    ' merged into dsShared.
                    If Not eEventArgs.RetValue = "YES" Then
                        Return False

					Else

                        bAddMovCtra = True


                    End If

                End If

            End If

            ' Marks the working rows Unchanged, so ImportRow below brings them into dsShared as
            ' Unchanged rows rather than Added rows.
            dsRinnoviShared.AcceptChanges()

			' Cancella, dal dataset generale, tutte le righe il cui campo 'nnr_rinnid' corrisponda con quello dell'id del rinnovo che bisogna eliminare.
			For nCont = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
				' Delete marks rows that were already accepted as Deleted without removing them,
				' so forward indices stay valid during the loop. The AcceptChanges that follows
				' physically removes them.
				If CLN__STD.NTSCInt(dsShared.Tables("NNRINNOVI").Rows(nCont).Item("nnr_rinnid")) = nIdRin Then
					dsShared.Tables("NNRINNOVI").Rows(nCont).Delete()
				End If
			Next

			dsShared.Tables("NNRINNOVI").AcceptChanges()

			' Inserisce, nel dataset generale, tutte le righe presenti nel dataset 'dsRinnoviShared'
			For nCont = 0 To dsRinnoviShared.Tables("NNRINNOVI").Rows.Count - 1
                ' ImportRow copies each row's values and state into dsShared, so later edits to
                ' dsRinnoviShared do not reach these rows.
                dsShared.Tables("NNRINNOVI").ImportRow(dsRinnoviShared.Tables("NNRINNOVI").Rows(nCont))
            Next

            dsShared.Tables("NNRINNOVI").AcceptChanges()

            If bAddMovCtra Then
                ' Count - 2 is the row just before the last imported one. When one renewal is
                ' imported and none was removed, this is the renewal found with status "C" above,
                ' now set to "Z" to close it as the message announced.
                dsShared.Tables("NNRINNOVI").Rows(dsShared.Tables("NNRINNOVI").Rows.Count - 2).Item("nnr_statusp") = "Z"
                dsShared.Tables("NNRINNOVI").AcceptChanges()
            End If

            ' The working renewal now matches dsShared, so no changes are pending.
            bRinnoviHasChanges = False
            
            Return True
			
		Catch ex As Exception
			
			' GestErrorCallThrow chooses between rethrowing and notifying the UI through a remote
			' event. In the event branch the function ends without Return and so yields False.
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
			
		End Try
		
	End Function
    ''' <summary>
    ''' Removes the first dsShared renewal row whose id equals nIdRin. It returns True even when no
    ''' row matches, and its movement rows are not touched.
    ''' </summary>
    Public Overridable Function RinnoviCancella() As Boolean
        
        Dim nCont As Integer
		
		Try
			
			' Loop per ricerca dell'indice della tabella principale ed esclusione della
			' riga selezionata.
       
            For nCont = 0 To (dsShared.Tables("NNRINNOVI").Rows.Count - 1)
                If CLN__STD.NTSCInt(dsShared.Tables("NNRINNOVI").Rows(nCont).Item("nnr_rinnid")) = nIdRin Then
                    dsShared.Tables("NNRINNOVI").Rows(nCont).Delete()
                    Exit For
                End If
            Next
            ' Makes the deletion final, so dsShared carries no pending Deleted row.
            dsShared.Tables("NNRINNOVI").AcceptChanges()

            Return True
			
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
	End Function
	
	''' <summary>
	''' Fills the unbound description columns of the first row of ds by decoding its agent and
	''' payment codes. ds must contain NNRINNOVI with at least one row.
	''' </summary>
	Public Overridable Function RinnoviRiempiColonneUnbound(ByRef ds As DataSet) As Boolean

        ' A single output buffer is shared by the three lookups. When a lookup fails, its xx_
        ' column keeps its previous value.
        Dim strDecCondPag As String = ""
		
		Try

            ' Codici cliente agente Referente
            If oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(ds.Tables("NNRINNOVI").Rows(0).Item("nnr_codcage")), strDittaCorrente, "TABCAGE", "N", strDecCondPag, Nothing, "", "", "") Then
                ds.Tables("NNRINNOVI").Rows(0).Item("xx_codcage") = strDecCondPag
            End If

            ' Codici cliente agente Contrattuale
            If oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(ds.Tables("NNRINNOVI").Rows(0).Item("nnr_codcage2")), strDittaCorrente, "TABCAGE", "N", strDecCondPag, Nothing, "", "", "") Then
                ds.Tables("NNRINNOVI").Rows(0).Item("xx_codcage2") = strDecCondPag
            End If

            ' Codici cliente condizioni di pagamento
            If oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(ds.Tables("NNRINNOVI").Rows(0).Item("nnr_codpaga")), strDittaCorrente, "TABPAGA", "N", strDecCondPag, Nothing, "", "", "") Then
                ds.Tables("NNRINNOVI").Rows(0).Item("xx_codpaga") = strDecCondPag
            End If

            Return True
			
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
    End Function
#End Region 'Metodi Gestione Tabella Rinnovi

#Region " Metodi Gestione Tabella dei Movimenti "

    ''' <summary>
    ''' Builds a new dataset holding only the current renewal's movements and hands it back through
    ''' ds. It becomes dsCorpoShared, with change handlers attached and the changes flag cleared.
    ''' </summary>
    Public Overridable Function CorpoApri(ByRef ds As DataSet) As Boolean

        Dim bBofResult As Boolean = False
        Dim NNMOVCTRARows() As DataRow
        Dim dt As New DataTable()
        Dim nTmp As Integer

        Try


            ' Ricerca la riga selezionata e ne crea il dataset di destinazione.
            NNMOVCTRARows = dsShared.Tables("NNMOVCTRA").Select("nnr_rinnid = " & nIdRin)

            ' questo dataset conterrà solo le righe di movimento del rinnovo selezionato
            ds = New DataSet()
            ' Clone copies the schema only, so the new table starts empty but has the same columns
            ' and constraints as dsShared.
            ds.Tables.Add(dsShared.Tables("NNMOVCTRA").Clone)

            ' Per ogni riga trovata, ne importa una copia nel dataset di destinazione
            For nTmp = 0 To NNMOVCTRARows.Length - 1
                ' Imported rows are copies, so grid edits in dsCorpoShared do not reach dsShared.
                ds.Tables("NNMOVCTRA").ImportRow(NNMOVCTRARows(nTmp))
            Next

            ' Accetta tutte le modifiche al dataset
            ds.AcceptChanges()

            ' Attribuisce tutti i valori di default al dataset principale
            oCldGsco.SetTableDefaultValueFromDB("NNMOVCTRA", ds)
            ' Runs after the database defaults, so for any column both set, the values computed
            ' here take effect.
            CorpoSetDefaultValue(ds)

            dsCorpoShared = ds
            ' From here on, every cell change in the grid goes through CorpoBeforeColUpdate and
            ' then CorpoAfterColUpdate.
            AddHandler dsCorpoShared.Tables("NNMOVCTRA").ColumnChanging, AddressOf CorpoBeforeColUpdate
            AddHandler dsCorpoShared.Tables("NNMOVCTRA").ColumnChanged, AddressOf CorpoAfterColUpdate

            bCorpoHasChanges = False

            Return True

		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
	End Function
    ''' <summary>
    ''' Rolls back the nRow-th row among those matching strFilter to its last accepted values. Any
    ''' failure, such as nRow beyond the filtered rows, ends in the Catch, and the function returns
    ''' False without raising an event.
    ''' </summary>
    Public Overridable Function CorpoRipristina(ByVal nRow As Integer, _
                                                ByVal strFilter As String) As Boolean

        Try

            ' Prende il dataset e ripritina le singole righe corrette
            dsCorpoShared.Tables("NNMOVCTRA").Select(strFilter)(nRow).RejectChanges()

            ' Reset della variabile logica che determina lo stato di changes del dataset
            bCorpoHasChanges = False

            Return True

		Catch ex As Exception
			
		End Try
		
	End Function
    ''' <summary>
    ''' Sets DataColumn.DefaultValue so rows added to the movement table are pre-filled with the
    ''' company, contract, renewal, renewal dates and the contract's VAT and account codes with
    ''' their descriptions. It reads the contract from the first row of NNCONTRAS in dsShared, which
    ''' must exist.
    ''' </summary>
    Public Overridable Sub CorpoSetDefaultValue(ByRef ds As DataSet)

        Dim I As Integer
        Dim strValDb As String = ""
        Dim strDesDb As String = ""
		
		Try

            ds.Tables("NNMOVCTRA").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("NNMOVCTRA").Columns("nnr_numcontr").DefaultValue = lSecoNumcontr
            ' New rows belong to the renewal currently selected through nIdRin.
            ds.Tables("NNMOVCTRA").Columns("nnr_rinnid").DefaultValue = nIdRin

            ' Copies the matching renewal's start and expiry dates. If no renewal matches, the
            ' date defaults are left as they were.
            For I = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If CLN__STD.NTSCInt(dsShared.Tables("NNRINNOVI").Rows(I).Item("nnr_rinnid")) = nIdRin Then
                    ds.Tables("NNMOVCTRA").Columns("nnr_datiniz").DefaultValue = CLN__STD.NTSCDate(dsShared.Tables("NNRINNOVI").Rows(I).Item("nnr_datadec"))
                    ds.Tables("NNMOVCTRA").Columns("nnr_datdisd").DefaultValue = CLN__STD.NTSCDate(dsShared.Tables("NNRINNOVI").Rows(I).Item("nnr_datascad"))
                    Exit For
                End If
            Next

            ' Assegna il codice IVA usato commercialmente
            ds.Tables("NNMOVCTRA").Columns("nnr_codiva").DefaultValue = CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codiva"))

            ' Descrizione IVA
            If (CLN__STD.NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codiva")) > 0) _
                And oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codiva")), strDittaCorrente, "TABCIVA", "N", strDesDb, Nothing, "", "", "") Then
                ' Reached only when the code is positive and the TABCIVA lookup succeeded. Because
                ' And evaluates both sides, ValCodiceDb runs even for a non-positive code.
                ds.Tables("NNMOVCTRA").Columns("xx_codiva").DefaultValue = strDesDb
            End If


            ' The contract account code defaults from the contract, and its description is decoded
            ' from ANAGCA only for a positive code.
            ds.Tables("NNMOVCTRA").Columns("nnr_contocontr").DefaultValue = CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_contocontr"))

            If (CLN__STD.NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_contocontr")) > 0) _
                And oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_contocontr")), strDittaCorrente, "ANAGCA", "N", strDesDb, Nothing, "", "", "") Then
                ds.Tables("NNMOVCTRA").Columns("xx_contocontr").DefaultValue = strDesDb
            End If


			' The counterpart code defaults from the contract, and its description is decoded from
			' TABCOVE only for a positive code.
			ds.Tables("NNMOVCTRA").Columns("nnr_controp").DefaultValue = CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_controp"))
            If (CLN__STD.NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_controp")) > 0) _
                And oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_controp")), strDittaCorrente, "TABCOVE", "N", strDesDb, Nothing, "", "", "") Then
                ds.Tables("NNMOVCTRA").Columns("xx_controp").DefaultValue = strDesDb
            End If


            ' New movement rows start as not invoiced, matching the rows carried forward in
            ' RinnoviSalva.
            ds.Tables("NNMOVCTRA").Columns("nnr_fatturato").DefaultValue = "N"

		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
    End Sub
    ''' <summary>
    ''' ColumnChanging handler: it detects new rows, skips unchanged values, checks field length,
    ''' then calls the public method named after the column, if there is one.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strDesDb As String = ""
        Dim mInfo As MethodInfo
        Dim strMethodName As String

		Try

            ' A row whose nnr_riga is still "0" has not been initialised yet, so the first change
            ' to any other column runs CorpoOnAddNew first.
            If e.Column.ColumnName <> "nnr_riga" AndAlso e.Row("nnr_riga").ToString = "0" Then
                CorpoOnAddNew(sender, e)
            End If

			' Esce se i due valori sono uguali (fine delle elaborazioni)
			If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
				
				' Appends "COLUMNNAME;" so CorpoAfterColUpdate recognises that this change set an
				' equal value and skips its own processing. For example, an unchanged nnr_codart
				' adds "NNR_CODART;".
				strPrevCelValue &= e.Column.ColumnName.ToUpper() &";"
				
				Exit Sub
			End If
			
			'------------------------------------------
			' Controllo sulla lunghezza massima del campo
			'------------------------------------------
			If (CLN__STD.CheckCellaShort(e, strDesDb) = False) Then
				' The message built by CheckCellaShort is caught by this method's own Catch and
				' passed to GestError.
				Throw New NTSException(strDesDb)
			End If
			'------------------------------------------
			' Cerca di eseguire un metodo specifico associato alla colonna
			' che sta per essere aggiornata
			'------------------------------------------
			strMethodName = "CorpoBeforeColUpdate_" & e.Column.ColumnName.ToLower
			' GetMethod(String) finds public methods only, and it searches the runtime type, so
			' derived classes can add their own column handlers. For example, a change to
			' nnr_codart calls CorpoBeforeColUpdate_nnr_codart.
			mInfo = Me.GetType.GetMethod(strMethodName)
			If Not (mInfo Is Nothing) Then
                ' The handler receives the same sender and event args, so it can change
                ' e.ProposedValue before the value is stored. Its exceptions arrive here wrapped
                ' in TargetInvocationException.
                mInfo.Invoke(Me, New Object() {sender, e})
			End If
			
			
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
	End Sub
	
	''' <summary>
	''' ColumnChanged handler: for real changes it sets the changes flag, notifies the UI, commits
	''' the row edit and calls the public method named after the column.
	''' </summary>
	Public Overridable Sub CorpoAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		
		Dim mInfo As MethodInfo
		Dim strMethodName As String
		
		Try

			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() &";") > -1 Then
				
				' Removes exactly one "COLUMNNAME;" marker, so each equal-value ColumnChanging
				' pairs with one skipped ColumnChanged.
				strPrevCelValue = strPrevCelValue.Remove( _
				strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() &";"), _
				e.Column.ColumnName.ToUpper().Length + 1)
				
				Exit Sub
			End If
            bCorpoHasChanges = True
            ' The GRIAGG payload is table and column joined by "§", for example
            ' "NNMOVCTRA§nnr_codart".
            Me.ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Commits any pending edit on the row, so the new value is in its current version
            ' before the column handler runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            strMethodName = "CorpoAfterColUpdate_" & e.Column.ColumnName.ToLower
            mInfo = Me.GetType.GetMethod(strMethodName)
            If Not (mInfo Is Nothing) Then
                mInfo.Invoke(Me, New Object() {sender, e})
            End If


		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
	End Sub

    ' METODI SPECIFICI x COLONNE
    Public Overridable Sub CorpoBeforeColUpdate_nnr_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        ' tbArticoli receives the article record from the ARTICO lookup. The later steps read
        ' ar_pesoca, ar_note, ar_cartcanas and ar_cartcanol from its first row.
        Dim tbArticoli As New DataTable
        Dim tbTabling As New DataTable
        Dim strArValDb As String = ""

        Try

            ' Se arriva articolo non impostato esce
            If CLN__STD.NTSCStr(e.ProposedValue) = "" Then
                ' An empty code is stored as an empty string and its description is cleared, with
                ' no lookups. Writing to other columns of e.Row raises the change handlers again
                ' for those columns.
                e.ProposedValue = ""
                e.Row("xx_codart") = ""
            Else

                ' Setting ProposedValue inside ColumnChanging changes the value that is stored, so
                ' codes are always saved in upper case.
                e.ProposedValue = UCase(e.ProposedValue.ToString)

                ' Verifica che l'articolo esista in anagrafica
                If Not (oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, _
                                             "ARTICO", "S", strArValDb, tbArticoli, "", "", "")) Then

                    ' Restoring the current value as ProposedValue leaves the cell unchanged. The
                    ' user is told through a remote event instead of an exception.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435300385393176, "Articolo inesistente")))
                    Exit Sub
                Else

                    e.Row("xx_codart") = strArValDb

                End If

                ' Verifica che l'articolo non sia descrittivo
                If e.ProposedValue.ToString = "D" Or e.ProposedValue.ToString = "M" Then
                    ' The codes "D" and "M" are refused the same way, keeping the current value.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435293410275235, "Non si possono indicare articoli descrittivi.")))
                    Exit Sub
                Else

                    ' The article's notes are copied into the movement unless ar_pesoca is 1.
                    If (CLN__STD.NTSCInt(tbArticoli.Rows(0).Item("ar_pesoca")) <> 1) Then e.Row("nnr_note") = tbArticoli.Rows(0).Item("ar_note")

                    ' Attività di tabling
                    If (nTabling > 0) Then
                        ' When nTabling is positive, the ARTVAL lookup for that value overrides
                        ' the description and notes set above.
                        If (oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ARTVAL", "S", _
                                                    "", tbTabling, CLN__STD.NTSCStr(nTabling), "", "")) Then

                            e.Row("xx_codart") = tbTabling.Rows(0).Item("ax_descr")
                            e.Row("nnr_note") = tbTabling.Rows(0).Item("ax_note")

                        End If
                    End If


                    '********************************
                    ' gestione cartelline su contratto singolo

                    ' Se ciclo di lavoro da canapa prende il cartellino previsto dalla canapa
                    If CLN__STD.NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codnntc")) > 0 _
                        And oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codnntc")), strDittaCorrente, _
                                                     "TABNNTC", "N", "", tbTabling, "", "", "") Then

                        ' Cartellini da anagrafica articoli
                        Select Case CLN__STD.NTSCStr(tbTabling.Rows(0)("tb_assnol"))
                            ' tb_assnol chooses which article field supplies nnr_cartcanas: "A"
                            ' uses ar_cartcanas and "N" uses ar_cartcanol. Any other value leaves
                            ' the field unchanged.
                            Case "A"
                                e.Row("nnr_cartcanas") = CLN__STD.NTSCStr(tbArticoli.Rows(0).Item("ar_cartcanas"))
                            Case "N"
                                e.Row("nnr_cartcanas") = CLN__STD.NTSCStr(tbArticoli.Rows(0).Item("ar_cartcanol"))
                        End Select
                    End If

                End If

            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ' Metodo che evita di avere status nnr_matric NULLI
    Public Overridable Sub CorpoBeforeColUpdate_nnr_matric(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            ' An empty proposal, including DBNull, whose ToString is empty, is stored as a single
            ' space, so nnr_matric never holds an empty value.
            If e.ProposedValue.ToString = "" Then e.ProposedValue = " "
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

#End Region 'Metodi Gestione Tabella dei Movimenti

	
End Class 'CLECSGSCO
