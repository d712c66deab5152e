' Checks the distinta base rows that were added or changed in the shared MOVDIS table before they
' are saved, and stamps each row that passes with the current time and user. It first reads the
' parent code's article to learn whether it is managed by phases and which size scale it uses. It
' then walks the pending rows one at a time, checking the row number, component code, phases,
' recursion, provenance, job order, validity dates and the link type allowed between parent and
' component. The first failed check raises a remote event with a translated message and returns
' False, so later rows are not checked. Some pairing checks ask the user instead of refusing. Only
' after every row passes does it delete the size and colour pairings that a row's link type does
' not use.
Option Strict Off
Option Explicit On

Partial Public Class CLEDBDIBA

  Inherits CLE__BASN

#Region " Dichiarazioni "

  'shared della disitinta
  'numero massimo della riga 

#End Region
 

#Region " Legge e attiva dipendenze gerarchiche semilavorati "

  ''' <summary>
  ''' Returns True when nothing is pending or every pending row passes, and False on the first
  ''' refusal or a declined prompt. Exceptions are rethrown as NTSException or reported as an event
  ''' with False, as CLN__STD.GestErrorCallThrow decides.
  ''' </summary>
  Public Overridable Function MovdisTestPreSalva() As Boolean

    ' bRes is reused: first it holds the parent's phase flag, then the component's flag for each
    ' row.
    Dim bRes As Boolean
    ' Keeps the parent's phase flag, because bRes is overwritten for each component.
    Dim bResPadre As Boolean

    'Legge e attiva dipendenze gerarchiche dei semilavorati...
    Dim dtartico As New DataTable
    ' tagliapadre and tagliafiglio hold ar_codtagl; zero means the article has no size scale.
    Dim i, tagliafiglio, tagliapadre As Integer

    ' Filled only by LeggiAbbinamenti, for link types C, D, E and G when bControllaAbbinamenti is
    ' set.
    Dim dsAbbinamenti As DataSet = Nothing
    Dim oEvArgs As NTSEventArgs = Nothing
    Dim tipoopzfiglio As String
    Dim gesvarfiglio As String
    Dim numlivfiglio As Integer


    Try
      bRes = False

      tagliapadre = 0
      ' ValCodiceDb on ARTICO fills dtartico with the parent article. If the lookup fails, the
      ' parent counts as not phase-managed and without a scale.
      If oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", dtartico, "", "", "") Then
        If CLN__STD.NTSCStr(dtartico.Rows(0)("ar_gesfasi")) = "S" Then
          bRes = True
        End If
        If CLN__STD.NTSCInt(dtartico.Rows(0)("ar_codtagl")) <> 0 Then tagliapadre = CLN__STD.NTSCInt(dtartico.Rows(0)("ar_codtagl"))
      End If
      ' The parent values are copied out here because dtartico is overwritten by the phase and
      ' component lookups inside the loop.
      bResPadre = bRes


      Dim RowMovdis As DataRow()
      'Trovo tutte le righe della maschera di distinta base 
      RowMovdis = dsMovdisShared.Tables("MOVDIS").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
      If RowMovdis.Length = 0 Then
        Return True
      End If

      For i = 0 To RowMovdis.Length - 1


        'Controllo sulla valorizzazione della riga
        If CLN__STD.NTSCDec(RowMovdis(i)("md_riga")) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129464678989835544, "Indicare il numero di Riga prima di salvare la riga relativa al materiale.")))
          Return False
        End If

        If Trim(CLN__STD.NTSCStr(RowMovdis(i)("md_codfigli"))) = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789029594277169, "Indicare il Codice Articolo prima di salvare la riga relativa al materiale.")))
          Return False
        End If

        ' The starting-phase checks run only for a phase-managed parent. The ARTFASI lookup uses
        ' the parent code strDibaCoddb as its key.
        If (bResPadre) Then
          If CLN__STD.NTSCInt(RowMovdis(i)("md_faseiniz")) = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789034407078848, "Codice distinta base gestito a fasi." & vbCrLf & "Fase iniziale obbligatoria.")))
            Return False
          End If

          If Not (oCldDiba.ValCodiceDb(CLN__STD.NTSCStr(RowMovdis(i)("md_faseiniz")), strDittaCorrente, "ARTFASI", "N", "", dtartico, strDibaCoddb, "", "")) Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789035869940124, "Fase inesistente per il codice distinta base indicato.")))
            Return False
          End If

        End If

        bRes = False

        ' These defaults apply when the component article cannot be read: no scale, a blank option
        ' type, gesvar 'N' and zero levels.
        tagliafiglio = 0
        tipoopzfiglio = " "
        gesvarfiglio = "N"
        numlivfiglio = 0
        ' GetArticoArtroot fills dtartico with the component's article row, including the
        ' arr_numliv level count used by the C/G link check.
        If oCldDiba.GetArticoArtroot(strDittaCorrente, CLN__STD.NTSCStr(RowMovdis(i)("md_codfigli")), dtartico) Then
          If CLN__STD.NTSCStr(dtartico.Rows(0)("ar_gesfasi")) = "S" Then
            bRes = True
          End If
          If CLN__STD.NTSCInt(dtartico.Rows(0)("ar_codtagl")) <> 0 Then tagliafiglio = CLN__STD.NTSCInt(dtartico.Rows(0)("ar_codtagl"))

          If Not UCase(CLN__STD.NTSCStr(dtartico.Rows(0)("ar_tipoopz"))) = " " Then
            tipoopzfiglio = UCase(CLN__STD.NTSCStr(dtartico.Rows(0)("ar_tipoopz")))
          End If

          ' When the option type is 'N', gesvar and the level count keep their defaults of 'N' and
          ' 0.
          If Not UCase(CLN__STD.NTSCStr(dtartico.Rows(0)("ar_tipoopz"))) = "N" Then
            gesvarfiglio = UCase(CLN__STD.NTSCStr(dtartico.Rows(0)("ar_gesvar")))
            numlivfiglio = CLN__STD.NTSCInt(dtartico.Rows(0)("arr_numliv"))
          End If
        End If

        ' From here bRes reflects only the component's phase flag.
        If bRes Then
          If CLN__STD.NTSCInt(RowMovdis(i)("md_fasefigli")) = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789039257284453, "Il codice articolo componente è gestito a fasi." & vbCrLf & "Fase componente obbligatoria.")))
            Return False
          End If

          ' The component phase must exist in ARTFASI under the component code, not the parent
          ' code.
          If Not (oCldDiba.ValCodiceDb(CLN__STD.NTSCStr(RowMovdis(i)("md_fasefigli")), strDittaCorrente, "ARTFASI", "N", "", dtartico, CLN__STD.NTSCStr(RowMovdis(i)("md_codfigli")), "", "")) Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789040517770174, "Fase inesistente per il codice articolo componente indicato.")))
            Return False
          End If

          ' A phase-managed component must have md_interr equal to 'N'; any other value refuses
          ' the row.
          If CLN__STD.NTSCStr(RowMovdis(i)("md_interr")) <> "N" Then
            'Il controllo deve dare errore solo se l'articolo componente è gestito a fasi
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789041346581182, "Codice articolo componente gestito a fasi." & vbCrLf & "Interruzione albero può essere solo 'Normale'.")))
            Return False

          End If

        End If

        '***Controllo che non si Inserisca per sbaglio il solito semilavorato nella Distinta
        If IsSemiLavorato(CLN__STD.NTSCStr(RowMovdis(i)("md_codfigli"))) Then

          ' The code is placed in strIsCiclicoMd_codfigli before the ISCICLICO: event is raised.
          ' bIsCiclico is read straight afterwards, so the refusal depends on its value when the
          ' event returns.
          strIsCiclicoMd_codfigli = CLN__STD.NTSCStr(RowMovdis(i)("md_codfigli"))
          ThrowRemoteEvent(New NTSEventArgs("ISCICLICO:", ""))

          If bIsCiclico Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789047260757869, "Impossibile inserire il Semilavorato nella Distinta Base in questo punto, poichè compare già ad un livello superiore.")))
            Return False
          End If
        End If
        '***Fine del controllo

        'Determino il numero massimo di riga inserito
        If CLN__STD.NTSCInt(RowMovdis(i)("md_riga")) > dMovdisMaxRiga Then dMovdisMaxRiga = CLN__STD.NTSCInt(RowMovdis(i)("md_riga"))

        ' Provenance 'T' needs md_codmaga above zero and md_ultmaga equal to zero. For example,
        ' codmaga 3 with ultmaga 0 passes, while codmaga 0 or ultmaga 5 refuses.
        If CLN__STD.NTSCStr(RowMovdis(i)("md_proven")) = "T" Then
          If CLN__STD.NTSCInt(RowMovdis(i)("md_codmaga")) <= 0 Or CLN__STD.NTSCInt(RowMovdis(i)("md_ultmaga")) <> 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789049349972329, "Impossibile salvare la Distinta Base. Se la 'Provenienza' è 'Terzisti', allora il magazzino NON può essere nè 'Fornitori' nè 'Predefinito' e 'Ulteriore Magazzino' deve essere uguale a 'Predefinito'.")))
            Return False
          End If
        End If

        ' A job order above zero requires a non-empty md_tipofigl.
        If CLN__STD.NTSCInt(RowMovdis(i)("md_commeca")) > 0 And CLN__STD.NTSCStr(RowMovdis(i)("md_tipofigl")) = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789049037618869, "Quando è indicato un Codice commessa è obbligatorio indicare il Tipo componente.")))
          Return False
        End If

        ' Both dates are converted from their string form before comparing. Equal start and end
        ' dates pass.
        If CLN__STD.NTSCDate(CLN__STD.NTSCStr(RowMovdis(i)("md_dtinval"))) > CLN__STD.NTSCDate(CLN__STD.NTSCStr(RowMovdis(i)("md_dtfival"))) Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789054344179052, "La data di inizio validità non può essere superiore a quella di fine validità.")))
          Return False
        End If

        ''*****VERIFICHE LEGAME ARTICOLO ROOT figlio - Padre    
        If tagliapadre <> 0 Then RowMovdis(i)("md_tccodtap") = tagliapadre
        ' Non-zero scale codes are written into the row before the link checks run.
        If tagliafiglio <> 0 Then RowMovdis(i)("md_tccodtaf") = tagliafiglio

        ' With a parent scale, md_tctipo decides which components are allowed. Without one, the
        ' Else branch forbids sized components and any link type other than normal.
        If tagliapadre <> 0 Then

          'VERIFICO SE LEGAME CONSENTITO tra articolo PADRE e ARTICOLO COMPONENTE

          Select Case CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo"))
            ' Normal link: option type blank or 'O' is accepted unless strGesvar is K or J. With
            ' strGesvar S, the row is refused only when bControllaLegameArtTC is set and the
            ' component has a scale. Any other option type is refused.
            Case " " 'legame normale
              Select Case tipoopzfiglio
                Case " ", "O"
                  Select Case strGesvar
                    Case "K", "J"
                      Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789057957771004, "ATTENZIONE" & vbCrLf & _
        "Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli REALI:" & vbCrLf & _
        "1) normali" & vbCrLf & _
        "2) a varianti")))
                      Return False
                    Case "S"
                      If bControllaLegameArtTC Then
                        If Not tagliafiglio = 0 Then
                          'Attivare il controllo sul figlio, se è tagliato blocca altrimenti lascia procedere
                          Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789059012694796, "ATTENZIONE" & vbCrLf & _
            "Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli REALI:" & vbCrLf & _
            "1) normali" & vbCrLf & _
            "2) a varianti")))
                          Return False
                        End If
                      End If
                  End Select

                Case Else
                  Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789059455725124, "ATTENZIONE" & vbCrLf & _
            "Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli REALI:" & vbCrLf & _
            "1) normali" & vbCrLf & _
            "2) a varianti")))
                  Return False
              End Select

            ' B and D accept only a component of option type 'G' without a scale.
            Case "B", "D" ' legame Padre Tagliato
              Select Case tipoopzfiglio
                Case "G"
                  If Not tagliafiglio = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789059810557420, "ATTENZIONE" & vbCrLf & _
"Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli ROOT:" & vbCrLf & _
"1) a varianti")))
                    Return False
                  End If
                Case Else
                  Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060462343780, "ATTENZIONE" & vbCrLf & _
"Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli ROOT:" & vbCrLf & _
"1) a varianti")))
                  Return False
              End Select

            Case "F", "E" ' legame Padre Tagliato a VARIANTI QUANTITATIVE O qualitative
              Select Case tipoopzfiglio
                Case "G"
                  ' E and F need option type 'G' with a scale equal to the parent's. For example,
                  ' with parent 4, child 4 passes, while child 0 or 7 refuses.
                  If tagliafiglio = 0 Or (Not tagliafiglio = 0 And Not tagliafiglio = tagliapadre) Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060276599770, "ATTENZIONE" & vbCrLf & _
"Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli ROOT:" & vbCrLf & _
"1) a taglie e colori (la cui scala taglia sia uguale alla scala taglie del padre)")))
                    Return False
                  End If
                Case Else
                  Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060605139386, "ATTENZIONE" & vbCrLf & _
"Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli ROOT:" & vbCrLf & _
"1) a taglie e colori (la cui scala taglia sia uguale alla scala taglie del padre)")))
                  Return False
              End Select

            Case "C", "G"
              Select Case tipoopzfiglio
                Case "G"
                  ' C and G need option type 'G' with either a scale of its own, or strGesvar S
                  ' and more than one level. For example, tagliafiglio 0 with strGesvar S and
                  ' numlivfiglio 2 passes; numlivfiglio 1 refuses.
                  If tagliafiglio = 0 And Not (strGesvar = "S" And numlivfiglio > 1) Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060276599772, "ATTENZIONE" & vbCrLf & _
"Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli ROOT:" & vbCrLf & _
"1) a taglie e colori" & vbCrLf & _
"2) a varianti (con almeno 2 varianti, di cui la 2a rappresenti la taglia)")))
                    Return False
                  End If
                Case Else
                  Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060605139387, "ATTENZIONE" & vbCrLf & _
                  "Utilizzando il tipo di legame indicato, possono essere inseriti solo articoli ROOT:" & vbCrLf & _
                  "1) a taglie e colori" & vbCrLf & _
                  "2) a varianti (con almeno 2 varianti, di cui la 2a rappresenti la taglia)")))
                  Return False
              End Select

          End Select

          ' For F, E, C and G a parent-size dependency is not allowed.
          If CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "F" Or CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "E" Or CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "C" Or _
             CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "G" Then

            ' Here a dependency is not a refusal: after the message, md_tctaglia is reset to a
            ' space and md_tcindtagl to 0, and the check goes on.
            If Not Trim(CLN__STD.NTSCStr(RowMovdis(i)("md_tctaglia"))) = "" Then
              Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060813298074, "ATTENZIONE" & vbCrLf & _
                                                                            "Utilizzando il tipo di legame indicato, non può essere inserita una 'dipendenza dalla taglia del padre'.")))
              RowMovdis(i)("md_tctaglia") = " "
              RowMovdis(i)("md_tcindtagl") = 0
            End If

          Else
            'Verifica Tipo legame esistente, ma non congruente...
            'Verifica da inserire più avanti, in seguito a modifiche su oggetto legami...

            If Not Trim(CLN__STD.NTSCStr(RowMovdis(i)("md_tctaglia"))) = "" Then
            End If
          End If


          ' Pairings are checked only when bControllaAbbinamenti is set. A missing pairing shows a
          ' MSG_NOYES prompt, and any answer other than "YES" stops the save.
          If bControllaAbbinamenti Then

            Select Case CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo"))

              ' The pairings are read by the row's own company, code and row number.
              Case "C", "D", "E", "G"
                'Se il tipo legame è C, D, E o G allora recupero gli abbinamenti
                oCldDiba.LeggiAbbinamenti(CLN__STD.NTSCStr(RowMovdis(i)("codditt")), CLN__STD.NTSCStr(RowMovdis(i)("md_coddb")), CLN__STD.NTSCDec(RowMovdis(i)("md_riga")), dsAbbinamenti)

            End Select

            Select Case CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo"))

              ' C needs size pairings in MOVDISTT, D and E need colour pairings in MOVDISTC, and G
              ' needs both, asking about each in turn.
              Case "C" 'Taglie e colori puntuali
                If dsAbbinamenti.Tables("MOVDISTT").Rows.Count = 0 Then
                  oEvArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128968086336337741, "ATTENZIONE" & vbCrLf & _
                                                                                         "Non sono stati inseriti gli 'Abbinamenti Taglia'" & vbCrLf & _
                                                                                         "Proseguire comunque?"))
                  ThrowRemoteEvent(oEvArgs)
                  If Not oEvArgs.RetValue = "YES" Then
                    Return False
                  End If
                End If

              Case "D", "E"
                If dsAbbinamenti.Tables("MOVDISTC").Rows.Count = 0 Then
                  oEvArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128968086336337742, "ATTENZIONE" & vbCrLf & _
                                                                                         "Non sono stati inseriti gli 'Abbinamenti Colore'" & vbCrLf & _
                                                                                         "Proseguire comunque?"))
                  ThrowRemoteEvent(oEvArgs)
                  If Not oEvArgs.RetValue = "YES" Then
                    Return False
                  End If
                End If

              Case "G" 'Taglie e colori Puntuali
                If dsAbbinamenti.Tables("MOVDISTT").Rows.Count = 0 Then
                  oEvArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128968086336337743, "ATTENZIONE" & vbCrLf & _
                                          "Non sono stati inseriti gli 'Abbinamenti Taglia'" & vbCrLf & _
                                          "Proseguire comunque?"))
                  ThrowRemoteEvent(oEvArgs)
                  If Not oEvArgs.RetValue = "YES" Then
                    Return False
                  End If
                End If

                ' For G this second prompt appears only after the user has accepted, or did not
                ' need, the size prompt.
                If dsAbbinamenti.Tables("MOVDISTC").Rows.Count = 0 Then
                  oEvArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128968086336337744, "ATTENZIONE" & vbCrLf & _
                                          "Non sono stati inseriti gli 'Abbinamenti Colore'" & vbCrLf & _
                                          "Proseguire comunque?"))
                  ThrowRemoteEvent(oEvArgs)
                  If Not oEvArgs.RetValue = "YES" Then
                    Return False
                  End If
                End If

            End Select

          End If

        Else

          ' Without a parent scale, a component with a scale is refused, the link type must be a
          ' single space, and any parent-size dependency refuses the row instead of being cleared.
          If Not tagliafiglio = 0 Then
            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060981486533, "ATTENZIONE" & vbCrLf & _
              "Non è possibile inserire un articolo a taglie e colori se anche il padre non lo è.")))
            Return False
          End If


          If Not CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = " " Then
            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789060981486532, "ATTENZIONE" & vbCrLf & _
              "Non è possibile indicare un tipo di legame diverso da 'normale'.")))
            Return False
          End If

          If Not Trim(CLN__STD.NTSCStr(RowMovdis(i)("md_tctaglia"))) = "" Then
            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128789061160803956, "ATTENZIONE" & vbCrLf & _
              "Non è possibile indicare una 'dipendenza dalla taglia del padre'.")))
            Return False
          End If
        End If

        ' Rows are stamped as they pass, so earlier rows keep their new time and user even when a
        ' later row stops the save.
        RowMovdis(i)("md_ultagg") = Now
        RowMovdis(i)("md_opnome") = oApp.User.Nome

      Next

      If tagliapadre <> 0 Then
        For i = 0 To RowMovdis.Length - 1
          ' Colour pairings are removed for every link type except D, E and G. This runs only
          ' after every row has passed its checks.
          If Not CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "D" And Not CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "E" And Not _
             CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "G" Then
            ' Deletes are keyed by company, parent code and the row number passed as a string, and
            ' run only when the parent has a scale.
            oCldDiba.DeleteMovdistc(strDittaCorrente, strDibaCoddb, CLN__STD.NTSCStr(RowMovdis(i)("md_riga")))
          End If

          ' Size pairings are removed for every link type except C and G.
          If Not CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "C" And Not CLN__STD.NTSCStr(RowMovdis(i)("md_tctipo")) = "G" Then
            oCldDiba.DeleteMovdistt(strDittaCorrente, strDibaCoddb, CLN__STD.NTSCStr(RowMovdis(i)("md_riga")))
          End If
        Next
      End If

      Return True

    Catch ex As Exception

      ' The flag decides between rethrowing to the caller and reporting the error through a remote
      ' event.
      If CLN__STD.GestErrorCallThrow() Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return False
      End If

    End Try

  End Function


#End Region

End Class
