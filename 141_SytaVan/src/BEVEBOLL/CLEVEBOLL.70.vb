Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region " Dichiarazione variabili "


#End Region 'Dichiarazioni

#Region "Aggiungere qui gli handler degli eventi"

#Region " Gestione toolbar "

#Region " Campi Testata "


  Public Overridable Sub CastAfterColUpdateCONTROP(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      ' The marker is matched on the uppercase column name plus ";" and removed by that exact
      ' length, so the same format must be used wherever it is set.
      If strCastPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strCastPrevCelValue = strCastPrevCelValue.Remove(strCastPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
      Else
        ' Header changes set bDemoHasChanges; detail changes set SetHasChangesET instead.
        Me.bDemoHasChanges = True

        Dim ea As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
        ThrowRemoteEvent(ea)

        e.Row.EndEdit()
        e.Row.EndEdit()

        Dim strCastColUpdateMeth As String = "CastAfterColUpdateCONTROP" & "_" & e.Column.ColumnName.ToLower()
        Dim oCastColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(strCastColUpdateMeth)
        If Not oCastColUpdateMeth Is Nothing Then
          oCastColUpdateMeth.Invoke(Me, New Object() {sender, e})
          Exit Sub
        End If
      End If
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Sub

#End Region 'Campi testata

#Region " Gestione drop "


#End Region 'Gestione drop
#End Region 'Gestione toolbar

#Region " Validazioni BeforeUpdate "

#Region " Campi testata "

  Public Overridable Function Bnvesebo_edConto_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
    Dim bOk As Boolean = False

    Dim dttAppo As New DataTable
    Try
      ' se 0 o nothing - esci con true
      If nCod = 0 Then
        strDescr = ""
        Return True
      End If

      'Valida secondo il codice di verifica definito sul database
      bOk = Me.oCldBoll.ValCodiceDb(nCod.ToString(), strDittaCorrente, "ANAGRA", "N", strDescr, dttAppo, "", "", "")
      If Not bOk Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602583906093750, "Codice conto |'" & nCod.ToString() & "'| inesistente")))
        Return False
      End If

      ' Only rows of type "S" are refused; any other an_tipo is accepted.
      If dttAppo.Rows(0)("an_tipo").ToString() = "S" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602583976250000, "Il codice conto non può essere un sottoconto")))
        Return False
      End If

      Return True

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      ' dttAppo is cleared whether the check passes, fails or throws.
      dttAppo.Clear()

    End Try

  End Function

  Public Overridable Function Bnvesebo_edTipoBf_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
    Dim bOk As Boolean = False

    Try
      'Parametri
      '1) Codice da testare
      '2) Ditta
      '3) Nome tabella
      '4) Visualizza codice (BAR_CODE)
      '5) Descrizione in uscita
      '6) datatable da ritornare 
      '7) Lock r/w
      '8) Lock transaction
      '9) Filtro 

      If nCod = 0 Then
        strDescr = ""
        Return True
      End If

      ' Nothing is passed for the output table, since only existence and description are needed.
      bOk = Me.oCldBoll.ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABTPBF", "N", strDescr, Nothing, "", "", "")
      If Not bOk Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602584562343750, "Codice tipo bolla/fattura |'" & nCod.ToString() & "'| inesistente")))
        Return False
      End If

      Return True

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

#End Region 'Campi testata

#Region " Campi dettaglio: Modificare Bnve_datt (evento ModifInserRow) per abilitare riga senza il codice merce - ES bollettino/Impegni/ Movimentazione a catasta e yard "

#Region " Funzioni evento BeforeColUpdate "

#Region " Validazioni assimilabili ai controlli di chiave unica (MOVMATR, MOVCONA, MOVCLA, ...)"

  Public Overridable Sub BeforeColUpdate_MOVMATR(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    If bInUnload Then Exit Sub 'Se sono in Unload non serve eseguire questa function
    If bNonValidare Then Exit Sub 'Se devo saltare tutte le validazioni righe esco.

    Dim strMsg As String = ""
    Try
      If CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString(), e) Then
        ' Assignment, not append: only one pending "COLUMN;" marker is kept, e.g. "MC_INQUANT;"
        ' for column mc_inquant.
        strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      ''Inserire qui le eventuali formattazioni (sui dati digitati dall'utente) prima di salvarle nel datarow
      If Not CheckCellaShort(e, strMsg) Then
        Throw New NTSException(strMsg)
      End If

      'Metodi pre/post-event
      Dim BeforeColUpdateMeth As String = "BeforeColUpdate_MOVMATR" & "_" & e.Column.ColumnName.ToLower()
      Dim oBeforeColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(BeforeColUpdateMeth)
      If Not oBeforeColUpdateMeth Is Nothing Then
        oBeforeColUpdateMeth.Invoke(Me, New Object() {sender, e})
        Exit Sub
      End If

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub AfterColUpdate_MOVMATR(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    If bInUnload Then Exit Sub 'Se sono in Unload non serve eseguire questa function
    If bNonValidare Then Exit Sub 'Se devo saltare tutte le validazioni righe esco.

    'Continua la validazione dopo il superamento dei controlli di obbligatorietà
    'Inserire qui controlli obbligatori
    Try
      ' A "COLUMN;" marker here means BeforeColUpdate found the value unchanged; it is removed
      ' once so the next real change runs normally, and this update is skipped.
      If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
      Else
        SetHasChangesET = True

        ' The payload is "table§column", e.g. "MOVMATR§mc_inquant", so the receiver can split on
        ' "§".
        Dim ea As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
        ThrowRemoteEvent(ea)

        e.Row.EndEdit()
        e.Row.EndEdit()

        Dim afterColUpdateMeth As String = "AfterColUpdate_MOVMATR" & "_" & e.Column.ColumnName.ToLower()
        ' GetMethod(String) matches public methods only and is case-sensitive, so a handler must
        ' be public and end in the lowercase column name, e.g. AfterColUpdate_MOVMATR_mc_inquant;
        ' overloads of that name make GetMethod throw, which ends in GestErr.
        Dim oAfterColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(afterColUpdateMeth)
        If Not oAfterColUpdateMeth Is Nothing Then
          ' Exceptions thrown inside the invoked handler arrive wrapped in a
          ' TargetInvocationException and are handled by the Catch below.
          oAfterColUpdateMeth.Invoke(Me, New Object() {sender, e})
          Exit Sub
        End If
      End If
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub BeforeColUpdate_MOVCLA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    If bInUnload Then Exit Sub 'Se sono in Unload non serve eseguire questa function
    If bNonValidare Then Exit Sub 'Se devo saltare tutte le validazioni righe esco.

    Dim strMsg As String = ""
    Try
      If CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString(), e) Then
        strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      ''Inserire qui le eventuali formattazioni (sui dati digitati dall'utente) prima di salvarle nel datarow
      If Not CheckCellaShort(e, strMsg) Then
        Throw New NTSException(strMsg)
      End If

      'Metodi pre/post-event
      Dim BeforeColUpdateMeth As String = "BeforeColUpdate_MOVCLA" & "_" & e.Column.ColumnName.ToLower()
      Dim oBeforeColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(BeforeColUpdateMeth)
      If Not oBeforeColUpdateMeth Is Nothing Then
        oBeforeColUpdateMeth.Invoke(Me, New Object() {sender, e})
        Exit Sub
      End If

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Sub
  ''' <summary>
  ''' The dispatcher finds this method by name and ignores the Boolean it returns, so the refusal
  ''' works only through resetting e.ProposedValue.
  ''' </summary>
  Public Overridable Function BeforeColUpdate_MOVCLA_mc_inquant(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Try
      If bTestQtaClavMan Then
        ' With the check on, a quantity above xx_inquant is refused by putting the current
        ' mc_inquant back as the proposed value, so the row keeps its old value; for example
        ' xx_inquant 10, current 6, typed 12 gives a message and the cell stays 6.
        If (NTSCDec(e.ProposedValue) > NTSCDec(e.Row("xx_inquant"))) Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132254796398246948, "La quantità indicata non può essere maggiore di quella del documento associato.")))
          e.ProposedValue = e.Row("mc_inquant")
          Return False
        End If
      End If
      Return True
    Catch er As Exception
      CLN__STD.GestErr(er, Me, "")
    End Try
  End Function

  Public Overridable Sub AfterColUpdate_MOVCLA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    If bInUnload Then Exit Sub 'Se sono in Unload non serve eseguire questa function
    If bNonValidare Then Exit Sub 'Se devo saltare tutte le validazioni righe esco.

    'Continua la validazione dopo il superamento dei controlli di obbligatorietà
    'Inserire qui controlli obbligatori
    Try
      If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
      Else
        SetHasChangesET = True

        Dim ea As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
        ThrowRemoteEvent(ea)

        e.Row.EndEdit()
        e.Row.EndEdit()

        Dim afterColUpdateMeth As String = "AfterColUpdate_MOVCLA" & "_" & e.Column.ColumnName.ToLower()
        Dim oAfterColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(afterColUpdateMeth)
        If Not oAfterColUpdateMeth Is Nothing Then
          oAfterColUpdateMeth.Invoke(Me, New Object() {sender, e})
          Exit Sub
        End If
      End If
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Sub


  Public Overridable Sub BeforeColUpdate_MOVCONA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    If bInUnload Then Exit Sub 'Se sono in Unload non serve eseguire questa function
    If bNonValidare Then Exit Sub 'Se devo saltare tutte le validazioni righe esco.

    Dim strMsg As String = ""
    Try
      If CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString(), e) Then
        strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      ''Inserire qui le eventuali formattazioni (sui dati digitati dall'utente) prima di salvarle nel datarow
      If Not CheckCellaShort(e, strMsg) Then
        Throw New NTSException(strMsg)
      End If

      'Metodi pre/post-event
      Dim BeforeColUpdateMeth As String = "BeforeColUpdate_MOVCONA" & "_" & e.Column.ColumnName.ToLower()
      Dim oBeforeColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(BeforeColUpdateMeth)
      If Not oBeforeColUpdateMeth Is Nothing Then
        oBeforeColUpdateMeth.Invoke(Me, New Object() {sender, e})
        Exit Sub
      End If

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub AfterColUpdate_MOVCONA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    If bInUnload Then Exit Sub 'Se sono in Unload non serve eseguire questa function
    If bNonValidare Then Exit Sub 'Se devo saltare tutte le validazioni righe esco.

    'Continua la validazione dopo il superamento dei controlli di obbligatorietà
    'Inserire qui controlli obbligatori
    Try
      If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
      Else
        SetHasChangesET = True

        Dim ea As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
        ThrowRemoteEvent(ea)

        e.Row.EndEdit()
        e.Row.EndEdit()

        Dim afterColUpdateMeth As String = "AfterColUpdate_MOVCONA" & "_" & e.Column.ColumnName.ToLower()
        Dim oAfterColUpdateMeth As System.Reflection.MethodInfo = Me.GetType.GetMethod(afterColUpdateMeth)
        If Not oAfterColUpdateMeth Is Nothing Then
          oAfterColUpdateMeth.Invoke(Me, New Object() {sender, e})
          Exit Sub
        End If
      End If
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Sub

#End Region 'Validazioni assimilabili ai controlli di chiave unica

  ''' <summary>
  ''' Returns True when saving or deleting must be blocked. A failed query returns False, so it does
  ''' not block.
  ''' </summary>
  Public Overridable Function ControlloStatoPicking(ByVal lIdPick As Integer) As Boolean
    Dim dttOut As New DataTable
    Try
      ' During document creation from bInCreaDocDaGnor the check is skipped and never blocks.
      If bInCreaDocDaGnor Then Return False

      'Al salvataggio se presente, controllo nella tabella delle note di prelievo se lo stato è a vistato o meno.
      'Se lo stato è vistato, quindi è stato generato il picking ed è già stato preso in carico da parte di un terminale,
      'allora non si deve permettere il salvataggio.

      If NTSCStr(dttET.Rows(0)("et_vistato")) <> "S" Then 'Controllo al salvataggio lo stato per quei documenti che non hanno picking
        'Nel caso della dggruptam, in uscita porter si crea un unico picking anche se sono presenti più note di prelievo.
        'Quindi devo controllare se l'id_pick è collegato a più note di prelievo, e in tal caso avvisare l'utente che è cancellabile
        If Not (Me.oCldBoll.PickingConPiuNote(strDittaCorrente, lIdPick, dttOut)) Then Return False 'Ci sono problemi con la query sul DB
        If dttOut.Rows.Count <> 0 Then
          ' More than one row means several pick notes share one picking, so the document is
          ' blocked.
          If dttOut.Rows.Count > 1 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128872768308826027, "Attenzione! Il documento selezionato risulta essere collegato ad un picking contenente diverse note di prelievo. Il documento non sarà modificabile/cancellabile.")))
            Return True
          End If
        End If
      End If

      ' dttOut is reused here and refilled by this second query.
      If Not Me.oCldBoll.StatoPickingRicevimento(strDittaCorrente, lIdPick, dttOut) Then Return False 'Ci sono problemi con la query sul DB
      If dttOut.Rows.Count <> 0 Then
        ' Only tb_chiuso "G" or "S" lets the document through; any other value blocks. No row at
        ' all also lets it through.
        If NTSCStr(dttOut.Rows(0)("tb_chiuso")) <> "G" And NTSCStr(dttOut.Rows(0)("tb_chiuso")) <> "S" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128872770874936200, "Attenzione! Per il documento selezionato è stato generato un picking e risulta essere stato preso in carico da un terminale. Non sarà possibile salvare o cancellare il documento.")))
          Return True
        End If
      End If

      Return False

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Returns True to stop the save. A failed query and a zero lIdPick both return False, so neither
  ''' blocks.
  ''' </summary>
  Public Overridable Function ControlloStatoRicevimento(ByVal lIdPick As Integer) As Boolean
    Dim dttOut As New DataTable 'Prendo il dato dalla tabella TABTBDOC
    Dim evntDomanda As NTSEventArgs
    Try
      If bInCreaDocDaGnor Then Return False

      If lIdPick = 0 Then Return False

      If (Not Me.oCldBoll.StatoPickingRicevimento(strDittaCorrente, lIdPick, dttOut)) Then Return False

      If dttOut.Rows.Count <> 0 Then  'Se trovo righe sulla testata della bolla controllassimo il valore del campo tb_chiuso. Altrimenti non ho trovato bolla => non devo fare nulla.
        ' Here tb_chiuso "S" or "E" means nothing to check; the picking check above accepts "G"
        ' and "S" instead.
        If NTSCStr(dttOut.Rows(0)("tb_chiuso")) <> "S" And NTSCStr(dttOut.Rows(0)("tb_chiuso")) <> "E" Then
          ' For et_tipork "W" the header row is read again to tell a generated picking ("G") from
          ' a receipt already started.
          If NTSCStr(dttET.Rows(0)("et_tipork")) = "W" Then
            If Not (Me.oCldBoll.CheckNotaPrelVistatoDB(strDittaCorrente, NTSCStr(dttET.Rows(0)("et_tipork")), NTSCInt(dttET.Rows(0)("et_anno")), NTSCStr(dttET.Rows(0)("et_serie")), NTSCInt(dttET.Rows(0)("et_numdoc")), dttOut)) Then Return False 'Ci sono problemi con la query sul DB
            If NTSCStr(dttOut.Rows(0)("tb_chiuso")) = "G" Then
              evntDomanda = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129967740123593750, "Attenzione! Per questa nota di prelievo è già stato generato un picking." & vbCrLf & "Per poter continuare con il salvataggio è prima necessario cancellare il vecchio picking." & vbCrLf & "Procedere con la cancellazione del picking?"))
              ThrowRemoteEvent(evntDomanda)
              ' On YES the picking tables are deleted and et_vistato goes back to "N", so the save
              ' goes on; any other answer blocks it.
              If evntDomanda.RetValue = "YES" Then
                Me.oCldBoll.CancellaTabellePickingRicevimento(strDittaCorrente, lIdPick)
                dttET.Rows(0)("et_vistato") = "N"
                Return False
              Else 'va interrotto il salvataggio
                Return True
              End If
            Else
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129967740148437500, "Attenzione! Per il documento selezionato è iniziato il ricevimento da un terminale. Non sarà possibile salvare o cancellare il documento.")))
              Return True
            End If
          Else
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128872814243964488, "Attenzione! Per il documento selezionato è iniziato il ricevimento da un terminale. Non sarà possibile salvare o cancellare il documento.")))
            Return True
          End If
        End If
      Else
        ' This branch runs only when no row was found for lIdPick.
        If NTSCStr(dttET.Rows(0)("et_tipork")) <> "W" Then
          'Il controllo sulle Note di Prelievo non fa scattare questa casistica, in quanto non possono avere delle etichette da ricevimento merce collegate. 
          If (Not Me.oCldBoll.RicevimentoEtichetteGenerate(strDittaCorrente, dttET, dttOut)) Then Return False
          If dttOut.Rows.Count <> 0 Then 'Caso in cui si sono chiuse le etichette con qualche problema. Le etichette sono state stampate ma non risultano prese in carico  
            'da parte del ricevimento da terminale. Ci sono due casistiche con cui si può arrivare a questo punto:
            'A) Si è generato un picking e sono stampate le UdC sul terminale (et_vistato=E, tb_chiuso=G)
            'B) Almeno una bolla con et_vistato='D' o Note di Prelievo con et_vistato='S' è stata perfezionata.
            'C) Toolbar lancio automatico terminale premuto e sono stati perfezionati tutti i documenti.
            If NTSCStr(dttET.Rows(0)("et_vistato")) <> "E" Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129397263445156250, "Attenzione! La modifica del documento non è possibile in quanto risultano già stampate le etichette per il ricevimento merci." & vbCrLf & "Procedere con la cancellazione delle etichette per poter modificare il documento.")))
              Return True
            Else
              evntDomanda = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129428351807352212, "Attenzione! Sono state stampate delle etichette delle unità di carico, ma non risulta che siano state prese in carico. " & vbCrLf & "Per continuare con il salvataggio è necessario cancellare prima le etichette." & vbCrLf & "Procedere con la cancellazione delle etichette e completare il salvataggio?"))
              ThrowRemoteEvent(evntDomanda)
              If evntDomanda.RetValue = "YES" Then
                ' If deleting the labels fails, False is returned and the save is not blocked.
                If Not (Me.oCldBoll.CancellaEtichetteUdC(dttET)) Then Return False
                dttET.Rows(0)("et_vistato") = "N"
                ' et_idpick is set to 0 so the next save finds no picking and skips the checks
                ' above.
                dttET.Rows(0)("et_idpick") = 0 'Le etichette sono state cancellate e non posso re-inviarle.
              Else 'va interrotto il salvataggio
                Return True
              End If
            End If
          End If
        End If
      End If

      Return False

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function TCOOrdiniCollegati(ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
    Try
      Return (Me.oCldBoll.TCOOrdiniCollegati(dtrRow, dttOut))

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function GetOrdiniPerAutoevasione(ByVal strCodart As String, ByVal nFase As Integer, ByVal lConto As Integer, ByVal nValuta As Integer, ByVal strScorpo As String, ByRef dttOut As DataTable) As Boolean
    Try
      ' The current company is added here; callers pass only the article, phase, account, currency
      ' and strScorpo.
      Return (Me.oCldBoll.GetOrdiniPerAutoevasione(strDittaCorrente, strCodart, nFase, lConto, nValuta, strScorpo, dttOut))

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function


#End Region 'Bnve_datt (Distinta articoli)

#End Region

#End Region 'Validazioni BeforeUpdate

#End Region 'Aggiungere qui gli handler degli eventi

End Class
