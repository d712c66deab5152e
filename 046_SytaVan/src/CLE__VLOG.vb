' Business layer for viewing the activity log held in the ACTLOG table. Init binds the CLD__VLOG
' data object, and Apri loads rows with the filter fields, keeps the dataset in dsShared and hooks
' its column events. Edits then pass through BeforeColUpdate and AfterColUpdate, which share the
' strPrevCelValue marker list and call per-column hooks by name. FileCancella deletes the loaded
' rows in batches, and StampaSuFile and ReportFileSel write text reports that a CALL_PROCESSSTART
' event asks the receiver to open. Every method handles errors the same way: GestErrorCallThrow
' chooses between throwing an NTSException and raising a remote error event.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASN

Public Class CLE__VLOG
	Inherits CLE__BASN

  '************************   Start di Generazione  *************************
  'Istanza della Business Object
	Public oCldVlog As CLD__VLOG
	
     ''' <summary>
     ''' The dataset last loaded by Apri, which is the same object the caller passed in;
     ''' FileCancella and ReportFileSel read its ACTLOG table, so they need Apri to have run.
     ''' </summary>
     Public dsShared As DataSet

	''' <summary>
	''' Set to True by AfterColUpdate only for real value changes and reset by Apri after a load;
	''' callers read it through RecordIsChanged.
	''' </summary>
	Public bHasChanges As Boolean = False
     ''' <summary>
     ''' Loaded by GetOrdinamento, saved by SetOrdinamento and passed to GetDataApri, so it should
     ''' be loaded before Apri.
     ''' </summary>
     Public nOrdinamento As Integer
     
	''' <summary>
	''' Read and written only by GetOrigineDati and SetOrigineDati; queries and deletions use
	''' nSvloOrigine instead.
	''' </summary>
	Public nOrigine As Integer
	

	Public lStato As Integer
	''' <summary>
	''' Passed to GetDataApri, FileCancella and the detail lookups of both report methods.
	''' </summary>
	Public nSvloOrigine As Integer
     Public strSvloOpnome As String
     Public bSvloSelDesogglog As Boolean
     Public strSvloDesogglog As String
     Public bSvloSelCodditt As Boolean
     ''' <summary>
     ''' Sent with bSvloSelCodditt to every FileCancella batch on the data object.
     ''' </summary>
     Public strSvloCodditt As String
     Public strSvloDatini As String
     Public strSvloDatfin As String
     Public strSvloDesogglogLIKE As String
     Public nSvloTipoop As Integer
     Public nSvloTipoogglog As Integer
     ''' <summary>
     ''' Query text handed to GetDataApri when Apri loads the grid.
     ''' </summary>
     Public strSvloSQLQuery As String
     Public bSvloAnnullato As Boolean
     
	'Moduli attivi
	Private Moduli_P As Integer = 1073741823
	''' <summary>
	''' The Moduli properties return values fixed at field initialization; nothing in this class
	''' writes the backing fields.
	''' </summary>
	Public ReadOnly Property Moduli() As Integer
		Get
			Moduli = Moduli_P
		End Get
	End Property

	Private ModuliExt_P As Integer = 0
	Public ReadOnly Property ModuliExt() As Integer
		Get
			ModuliExt = ModuliExt_P
		End Get
	End Property

	Private ModuliSup_P As Integer = 0
	Public ReadOnly Property ModuliSup() As Integer
		Get
			ModuliSup = ModuliSup_P
		End Get
	End Property

	Private ModuliSupExt_P As Integer = 0
	Public ReadOnly Property ModuliSupExt() As Integer
		Get
			ModuliSupExt = ModuliSupExt_P
		End Get
	End Property

	Private ModuliPtn_P As Integer = 0
	Public ReadOnly Property ModuliPtn() As Integer
		Get
			ModuliPtn = ModuliPtn_P
		End Get
	End Property

	Private ModuliPtnExt_P As Integer = 0
	Public ReadOnly Property ModuliPtnExt() As Integer
		Get
			ModuliPtnExt = ModuliPtnExt_P
		End Get
	End Property


     Public Overloads Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' The name is replaced only while it still holds the base default, so a subclass that set
        ' its own keeps it; it is set before MyBase.Init so base initialization sees BD__VLOG.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BD__VLOG"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
     
        ' CType raises an exception if the base data object is not a CLD__VLOG, and Init has no
        ' Try, so that exception reaches the caller; Init ignores the base result and returns
        ' True.
        oCldVlog = CType(ocldBase, CLD__VLOG)
        oCldVlog.Init(oApp)
     
        Return True

     End Function

     Public Overridable Function Apri(ByRef ds As DataSet) As Boolean


        Dim bRes As Boolean = False

        Try
           ' When the data object reports failure, Apri returns False before dsShared is replaced
           ' or any handler is attached.
           bRes = oCldVlog.GetDataApri(strSvloSQLQuery, nOrdinamento, nSvloOrigine, ds)
           If bRes = False Then Return False

           oCldVlog.SetTableDefaultValueFromDB("ACTLOG", ds)

			' Only the reference is stored, so later edits the caller makes to ds are the rows
			' that FileCancella and ReportFileSel see.
			dsShared = ds

			' Both handlers go on ACTLOG only; changes in other tables of the dataset skip
			' validation and change tracking.
			AddHandler dsShared.Tables("ACTLOG").ColumnChanging, AddressOf BeforeColUpdate
			
			AddHandler dsShared.Tables("ACTLOG").ColumnChanged, AddressOf AfterColUpdate
			
           ' Reset after loading so that filling the table does not count as a user change.
           bHasChanges = False

           Apri = True

        Catch ex As Exception
           ' When GestErrorCallThrow returns False, the error becomes a remote event and the
           ' function falls through returning its default False; the same pattern closes every
           ' method below.
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
     End If
     End Try
  End Function

	Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Dim strError As String = ""

        Try
           'Se il valore della cella è rimasto immutato non fa nulla
		   If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
              strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper() & ";"
              Return
           End If
			
           'Funzione che effettua i controlli sulle celle standard
           If Not CheckCellaShort(e, strError) Then
              ' An exception thrown inside a ColumnChanging handler stops the new value from being
              ' stored, but only if the catch below rethrows; in remote-event mode the change
              ' still goes through.
              Throw New NTSException(oApp.Tr(Me, 128067822802778673, strError))
           End If

			
           ' The hook name uses the lower-case column name, so column XX_SELEZIONA maps to
           ' BeforeColUpdate_xx_seleziona below; GetMethod matches case exactly and finds only
           ' public methods.
           Dim CustomFun As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower()

           Dim metodo As System.Reflection.MethodInfo
	      
           ' GetType returns the runtime type, so public hooks declared in derived classes are
           ' found too.
           metodo = Me.GetType().GetMethod(CustomFun)
           If Not metodo Is Nothing Then
              ' The hook receives the same event arguments, so it can rewrite e.ProposedValue
              ' before the value is stored; exceptions from the hook arrive wrapped by Invoke.
              metodo.Invoke(Me, New Object() {sender, e})
			End If

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
           End If
     End Try
  End Sub

	Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
           ' Removes the first marker that BeforeColUpdate left. With "AL_DATI;XX_SELEZIONA;" and
           ' column xx_seleziona, the index is 8 and 13 characters are removed, which leaves
           ' "AL_DATI;", so unchanged values neither mark the record dirty nor raise GRIAGG.
           If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
              strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper().Length + 1)
              Return
           End If

			bHasChanges = True

			' The GRIAGG event carries the table and column name joined by "§" so the receiver
			' knows which grid cell to refresh.
			ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

			' Commits the pending row edit before any per-column After hook runs.
			e.Row.EndEdit()

           e.Row.EndEdit()
           
           
           Dim CustomFun As String

           ' Built the same way as in BeforeColUpdate; this class declares no AfterColUpdate_
           ' method, so only derived classes can supply one.
           CustomFun = "AfterColUpdate_" & e.Column.ColumnName.ToLower()

           Dim metodo As System.Reflection.MethodInfo

           metodo = Me.GetType().GetMethod(CustomFun)

           If Not metodo Is Nothing Then
              metodo.Invoke(Me, New Object() {sender, e})					
			End If

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
     End If
     End Try
  End Sub

	Public Overridable Sub BeforeColUpdate_xx_seleziona(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
           Try
               ' Runs through the name lookup in BeforeColUpdate whenever xx_seleziona changes.
               ' Rows whose al_tipoogglog is "E" always get "N", whatever value was proposed.
               If NTSCStr(e.Row("al_tipoogglog")) = "E" Then
                   e.ProposedValue = "N"
               End If
           Catch ex As Exception
               If GestErrorCallThrow() = True Then
                   Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
               Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
           End If
       End Try
  End Sub

     'Gestione della variabile che indica se è stato fatto almeno un aggiornamento
	Public ReadOnly Property RecordIsChanged() As Boolean
		Get
           ' True only after at least one real column change since the last Apri.
           Return bHasChanges
        End Get
	End Property


     Public Overridable Sub GetOrdinamento()
        Try
           ' Reads the OrdinamentoRighe setting with default "0" and converts it with NTSCInt; the
           ' result is the order Apri passes to GetDataApri.
           nOrdinamento = NTSCInt(oCldVlog.GetSettingBus("BS--VLOG", "RECENT", ".", "OrdinamentoRighe", "0", " ", "-1"))

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
     End Try
  End Sub

     Public Overridable Sub SetOrdinamento()
        Try 
           ' Stores the current nOrdinamento as text under the same keys GetOrdinamento reads.
           oCldVlog.SaveSettingBus("BS--VLOG", "RECENT", ".", "OrdinamentoRighe", CStr(nOrdinamento), " ", "NS.", "...", "...")

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
     End Try
  End Sub

     Public Overridable Function FileCancella() As Boolean
        Dim strSelvlogprogr As String = ""
        Dim nI As Integer
        Dim nJ As Integer = 50

        Try

           ' Every loaded row is included, not only selected ones; the loop collects al_progr
           ' values into a comma-separated list, each one followed by ", ".
           For nI = 0 To dsShared.Tables("ACTLOG").Rows.Count - 1
				strSelvlogprogr = strSelvlogprogr & NTSCStr(dsShared.Tables("ACTLOG").Rows(nI).Item("al_progr")) & ", "
              ' Flushes whenever the index is a non-zero multiple of nJ. With 120 rows, the first
              ' batch goes at index 50 with 51 values, the second at 100 with 50 values, and the
              ' last 19 are sent after the loop.
              If (nI Mod nJ) = 0 And (nI > 0) Then
              oCldVlog.FileCancella(strSvloCodditt, strSelvlogprogr, bSvloSelCodditt, nSvloOrigine)
                 'Azerara la stringa
                 strSelvlogprogr = ""
              End If
			Next

           ' Sends the leftover batch. With no rows at all, the data object is never called and
           ' the function still returns True.
           If Len(strSelvlogprogr) > 0 Then
           oCldVlog.FileCancella(strSvloCodditt, strSelvlogprogr, bSvloSelCodditt, nSvloOrigine)
           End If
           
           Return True

		Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function

     Public Overridable Sub StampaSuFile(ByVal dtr As DataRow)
        Dim nI As Integer
        Dim nJ As Integer
        Dim nK As Integer
        Dim sWriter As System.IO.StreamWriter = Nothing
        Dim oDS As DataSet = Nothing
        Dim sStringa() As String
        Dim sData As String
        Dim sOra As String
        Dim sDirectory As String
           
        Try
           ' Writes a fixed file under the application directory, deleting any earlier copy first.
           sDirectory = oApp.AscDir & "\bs--vlog.txt"
           If System.IO.File.Exists(sDirectory) Then
              Kill(sDirectory)
           End If
           
           sWriter = New System.IO.StreamWriter(sDirectory)

           sWriter.WriteLine("--------------------------------------------------------------------")
           sWriter.WriteLine("---------------- Visualizzazione LOG attività ----------------------")
           sWriter.WriteLine("--------------------------------------------------------------------")
           sWriter.WriteLine("- Ditta:      " & NTSCStr(dtr.Item("codditt")) & " (programma: " & NTSCStr(dtr.Item("al_nomprog")) & ")")
           sWriter.WriteLine("  L'operatore " & NTSCStr(dtr.Item("al_opnome")) & " ha eseguito l'operazione:")
           sWriter.WriteLine("              " & NTSCStr(dtr.Item("al_desogglog")))
           ' The date text is split at its first space into the part before it and the part after
           ' it. With no space, nI is 0, Mid gets a length of -1 and raises an exception, which
           ' ends the report through the catch.
           nI = InStr(1, NTSCStr(dtr.Item("al_data")), " ")
           sData = Trim(Mid(NTSCStr(dtr.Item("al_data")), 1, nI - 1))
           sOra = Trim(Mid(NTSCStr(dtr.Item("al_data")), nI + 1))
           sWriter.WriteLine("              il " & sData & ", alle ore " & sOra)

          
           ' The extra line appears only for type "D" rows: al_tipoop "M" reads as modifying, and
           ' any other value reads as deleting.
           If NTSCStr(dtr.Item("al_tipoogglog")) = "D" Then
              sWriter.WriteLine("              " & NTSCStr(IIf(NTSCStr(dtr.Item("al_tipoop")) = "M", "modificando", "cancellando")) & " i dati sotto riportati:")
           End If
           
           ' Type "E" rows get the header only; other rows fetch their detail records for this
           ' company and al_progr into oDS.
           If NTSCStr(dtr.Item("al_tipoogglog")) <> "E" Then
              oCldVlog.StampaSuFile(NTSCStr(dtr.Item("codditt")), NTSCStr(dtr.Item("al_progr")), nSvloOrigine, oDS)
              For nJ = 0 To oDS.Tables("ACTLOG").Rows.Count - 1
                 sWriter.WriteLine("--------------------------------------------------------------------")
                 sWriter.WriteLine("--- " & NTSCStr(oDS.Tables("ACTLOG").Rows(nJ).Item("al_nomtab")).ToUpper() & ":")
                 sWriter.WriteLine("--------------------------------------------------------------------")
                 ' Each al_dati value is split on "§" and blank pieces are skipped, so "a§§b"
                 ' writes two lines.
                 sStringa = Split(NTSCStr(oDS.Tables("ACTLOG").Rows(nJ).Item("al_dati")), "§")
                 For nK = LBound(sStringa) To UBound(sStringa)
                    If Trim(sStringa(nK)) <> "" Then
                       sWriter.WriteLine(sStringa(nK))
                    End If
                 Next nK
              Next nJ
           End If
           sWriter.WriteLine("")
           sWriter.WriteLine("--------------------------------------------------------------------")
           sWriter.WriteLine("----------------------------- FINE ---------------------------------")
           sWriter.WriteLine("--------------------------------------------------------------------")

           ' The writer is closed before the event is raised so the file is complete when the
           ' receiver opens it.
           sWriter.Flush()
           sWriter.Close()

           ' Hands the file path to the receiver of the event, which is expected to open it.
           ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", sDirectory))

        Catch ex As Exception
           ' Releases the file handle when writing fails partway.
           If Not sWriter Is Nothing Then sWriter.Close()
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Sub

     Public Overridable Sub ReportFileSel(ByVal dtrT() As DataRow)
        Dim nI As Integer
        Dim nJ As Integer
        Dim nK As Integer
        Dim nW As Integer
        Dim sWriter As System.IO.StreamWriter = Nothing
        Dim oDS As DataSet = Nothing
        Dim sStringa() As String
        Dim sData As String
        Dim sOra As String
        Dim sDirectory As String

        Try
           ' Returns silently when the loaded table is empty; dsShared must already be set by
           ' Apri.
           If dsShared.Tables("ACTLOG").Rows.Count = 0 Then
              Exit Sub
           End If

           ' With no selected rows, the user gets a translated message instead of a file.
           If dtrT.Length = 0 Then
              Dim strMessaggio$ = "Attenzione!" & vbCrLf & "Non sono state selezionate righe dalle quali generare il file di testo." & vbCrLf & "Visualizzazione file di testo annullata."
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128342320586939702, strMessaggio)))
              Exit Sub
           End If

           ' A single selection reuses StampaSuFile, so the output goes to bs--vlog.txt rather
           ' than the multi-row file.
           If dtrT.Length = 1 Then
              StampaSuFile(dtrT(0))
              Exit Sub
           End If


           ' Multi-row reports use a separate file name, so they never overwrite the single-row
           ' report.
           sDirectory = oApp.AscDir & "\bs--vlogsel.txt"
           If System.IO.File.Exists(sDirectory) Then
              Kill(sDirectory)
           End If

           sWriter = New System.IO.StreamWriter(sDirectory)

           sWriter.WriteLine("--------------------------------------------------------------------")
           sWriter.WriteLine("---------------- Visualizzazione LOG attività ----------------------")
           sWriter.WriteLine("--------------------------------------------------------------------")
           For nI = 0 To dtrT.Length - 1
              sWriter.WriteLine("")
              sWriter.WriteLine("--------------------------------------------------------------------")
              sWriter.WriteLine("- Ditta:      " & NTSCStr(dtrT(nI).Item("codditt")) & " (programma: " & NTSCStr(dtrT(nI).Item("al_nomprog")) & ")")
              sWriter.WriteLine("  L'operatore " & NTSCStr(dtrT(nI).Item("al_opnome")) & " ha eseguito l'operazione:")
              sWriter.WriteLine("              " & NTSCStr(dtrT(nI).Item("al_desogglog")))
              nW = InStr(1, NTSCStr(dtrT(nI).Item("al_data")), " ")
              sData = Trim(Mid(NTSCStr(dtrT(nI).Item("al_data")), 1, nW - 1))
              sOra = Trim(Mid(NTSCStr(dtrT(nI).Item("al_data")), nW + 1))
              sWriter.WriteLine("              il " & sData & ", alle ore " & sOra)


              If NTSCStr(dtrT(nI).Item("al_tipoogglog")) = "D" Then
                 sWriter.WriteLine("              " & NTSCStr(IIf(NTSCStr(dtrT(nI).Item("al_tipoop")) = "M", "modificando", "cancellando")) & " i dati sotto riportati:")
				End If
              ' Unlike StampaSuFile, details are fetched for every selected row, including type
              ' "E" rows.
              oCldVlog.StampaSuFile(NTSCStr(dtrT(nI).Item("codditt")), NTSCStr(dtrT(nI).Item("al_progr")), nSvloOrigine, oDS)
              For nJ = 0 To oDS.Tables("ACTLOG").Rows.Count - 1
                 sWriter.WriteLine("--------------------------------------------------------------------")
                 sWriter.WriteLine("--- " & NTSCStr(oDS.Tables("ACTLOG").Rows(nJ).Item("al_nomtab")).ToUpper() & ":")
                 sWriter.WriteLine("--------------------------------------------------------------------")
                 sStringa = Split(NTSCStr(oDS.Tables("ACTLOG").Rows(nJ).Item("al_dati")), "§")
                 For nK = LBound(sStringa) To UBound(sStringa)
                    If Trim(sStringa(nK)) <> "" Then
                       sWriter.WriteLine(sStringa(nK))
                    End If
                 Next nK
              Next nJ
              sWriter.WriteLine("")
              sWriter.WriteLine("--------------------------------------------------------------------")
              sWriter.WriteLine("----------------------------- FINE ---------------------------------")
              ' Each block's footer repeats the operation description so blocks can be told apart
              ' in a long file.
              sWriter.WriteLine("(" & NTSCStr(dtrT(nI).Item("al_desogglog")) & ")")
              sWriter.WriteLine("--------------------------------------------------------------------")
              sWriter.WriteLine("")
           Next nI
           sWriter.WriteLine("")
           sWriter.WriteLine("--------------------------------------------------------------------")
           sWriter.WriteLine("---------------- FINE VISUALIZZAZIONE LOG ATTIVITA'-----------------")
           sWriter.WriteLine("--------------------------------------------------------------------")

           sWriter.Flush()
           sWriter.Close()

           ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", sDirectory))

        Catch ex As Exception
           If Not sWriter Is Nothing Then sWriter.Close()
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
           ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Sub

     Public Overridable Function InserisciAttivitaMancanti() As Boolean
        Try
           ' Passes the data object's result straight back; in remote-event error mode the
           ' function returns False.
           Return oCldVlog.InserisciAttivitaMancanti()

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function

    

     Public Overridable Sub GetOrigineDati()
        Try
           ' Loads the OrigineDati setting with default "0" into nOrigine.
           nOrigine = NTSCInt(oCldVlog.GetSettingBus("BS--SVLO", "RECENT", ".", "OrigineDati", "0", " ", "-1"))

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
     End Try
  End Sub

     Public Overridable Sub SetOrigineDati()
        Try
           ' Saves nOrigine as text under the keys GetOrigineDati reads.
           oCldVlog.SaveSettingBus("BS--SVLO", "RECENT", ".", "OrigineDati", CStr(nOrigine), " ", "NS.", "...", "...")

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
     End Try
  End Sub

     Public Overridable Function GetStructLog(ByRef ds As DataSet) As Boolean
        Try
           ' Fills ds through the data object and returns its result unchanged.
           Return oCldVlog.GetStructLog(ds)

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function

     Public Overridable Function CheckSelectionStructLog(ByVal strDesogglog As String, ByRef ds As DataSet) As Boolean
        Try
           ' The description filter goes to the data object, which fills ds; the result is
           ' returned as is.
           Return oCldVlog.CheckSelectionStructLog(strDesogglog, ds)

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function

     Public Overridable Function CheckSelectionActLog(ByVal stredOpnome As String, ByVal strNomogglog As String, ByVal stredCodditt As String, ByVal bckSelDesogglog As Boolean, ByVal bckSelCodditt As Boolean, ByVal stredDesogglog As String, ByVal bopTipoop1 As Boolean, ByVal bopTipoop2 As Boolean, ByVal bopTipoogglog0 As Boolean, ByVal bopTipoogglog1 As Boolean, ByVal stredDatini As String, ByVal stredDatfin As String, ByVal bConn As Boolean, ByVal bopOrigine0 As Boolean, ByRef ds As DataSet) As Boolean
        Try
           ' Every filter value from the caller is passed unchanged, in order, to the data object,
           ' which fills ds; this class applies no checks of its own.
           Return oCldVlog.CheckSelectionActLog(stredOpnome, strNomogglog, stredCodditt, bckSelDesogglog, bckSelCodditt, stredDesogglog, bopTipoop1, bopTipoop2, bopTipoogglog0, bopTipoogglog1, stredDatini, stredDatfin, bConn, bopOrigine0, ds)

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function


     Public Overridable Function CheckCoddittSelect(ByVal stredCodditt As String, ByRef ds As DataSet) As Boolean
        Try
           ' Returns the data object's result for the company code and fills ds through it.
           Return oCldVlog.CheckCoddittSelect(stredCodditt, ds)

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function

     Public Overridable Function CheckOpnomeSelect(ByVal stredOpnome As String, ByRef ds As DataSet) As Boolean
        Try
           ' Returns the data object's result for the operator name and fills ds through it.
           Return oCldVlog.CheckOpnomeSelect(stredOpnome, ds)

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function

     Public Overridable Function CostruisciWhereStructLog(ByVal strDesogglog As String, ByRef ds As DataSet) As Boolean
        Try
           ' Returns whatever the data object returns for the description and fills ds through it,
           ' with no changes in this layer.
           Return oCldVlog.CostruisciWhereStructLog(strDesogglog, ds)

        Catch ex As Exception
           If GestErrorCallThrow() = True Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
           Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End If
	End Try
End Function
  End Class
'************************    End di Generazione   *************************
