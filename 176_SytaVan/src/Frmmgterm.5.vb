' Validates and saves the settings for importing a terminal file, as part of the FRMMGTERM form
' class. Salva reads the form's check boxes, option buttons and editors, then runs its checks in a
' fixed order: command, file name, separators, then either single positions or start–end ranges.
' It stops at the first failure with a translated error. Only when every check passes does it
' write the settings one key at a time through oMenu.SaveSettingBus, under the owner and key held
' by oCleLsar. The layout option decides which group of position keys gets the typed values and
' which gets 0.
Imports System.IO
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__LOG
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CNST
Imports SytaVan.CLDP__DBTABLE
Imports SytaVan.CLDP__SECURITYLINK
Imports SytaVan.CLDP__DOCPROT
Imports SytaVan.CLE__ERRORI
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__STDSQL
Imports SytaVan.CLE__RPT

Partial Public Class FRMMGTERM
    Inherits SytaVan.FRM__CHIL

#Region " Salva "
    ''' <summary>
    ''' Checks the terminal file settings and, only if every check passes, writes them one key at a
    ''' time under oCleLsar.strTermPrgOwner and oCleLsar.strTermKey. The first failing check shows
    ''' its message and returns False. Returns True after the last write. An exception goes to
    ''' GestError, and the function then reaches its end without a Return, so the caller also gets
    ''' False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        ' One Try covers both the checks and the writes. The function does nothing to undo writes
        ' it has already issued. If an exception is raised partway through the writes, some keys
        ' hold the new values and the rest keep the values stored before.
        Try
            'Controlli 
            If ckExecute.Checked = True Then
                ' The command is required only when execution after import is enabled. Trim makes
                ' a command made only of spaces count as empty.
                If lbCommand.Text.Trim = "" Then
                    ' oApp.Tr is given the form, a numeric id and the Italian default text, and
                    ' the string it returns is what oApp.MsgBoxErr shows. Every message in Salva
                    ' follows this pattern, so a new check should pass its own id and text the
                    ' same way.
                    oApp.MsgBoxErr(oApp.Tr(Me, 129247970939133080, "File terminale: Comando da eseguire obbligatorio."))
                    ' Returning False at any check skips every later check and every write. The
                    ' cursor has not been changed yet at this point, and the Finally block resets
                    ' it to the default anyway.
                    Return False
                End If
            End If
            ' The file name is required in every layout. A name made only of spaces is rejected.
            If edNomeFile.Text.Trim = "" Then
                ' This check runs whether ckExecute is on or off. The trimmed text is used only
                ' for the test. The editor text saved later keeps any leading or trailing spaces,
                ' so a name typed as ' data.txt' passes here and is stored with its leading space.
                oApp.MsgBoxErr(oApp.Tr(Me, 129247970954133080, "File terminale: Nome di file obbligatorio."))
                Return False
            End If
            ' The separator check is tied to opDelim, while the position checks below branch on
            ' opFixed being False. The separator write further down also tests opDelim, so the
            ' check and the write for the separator stay in step because they read the same
            ' control.
            If opDelim.Checked = True Then
                ' The separator is not trimmed, so a space or a tab is accepted as the field
                ' separator. Only a truly empty editor is rejected.
                If edSepField.Text = "" Then
                    ' This is reached only when the editor holds no characters at all. A single
                    ' space or a tab skips this message and is later written to TermFieldSep as
                    ' typed.
                    oApp.MsgBoxErr(oApp.Tr(Me, 129247970963195580, "File terminale: Separatore di campo obbligatorio."))
                    ' Because each check returns at its first failure, the user sees one message
                    ' per call. Correcting the separator and saving again may then show the next
                    ' failing check, for example the one on the decimal separator.
                    Return False
                End If
            End If
            ' Trim makes a separator made only of spaces count as missing.
            If edDecSep.Text.Trim = "" Then
                ' This check and the exact comparison after it run in both layouts. The decimal
                ' separator is always required and is written in every call that reaches the
                ' writes.
                oApp.MsgBoxErr(oApp.Tr(Me, 129247970984289330, "File terminale: Separatore decimale obbligatorio."))
                Return False
            End If
            ' The text is compared without Trim, so it must be exactly one point or one comma. A
            ' value such as " ." passes the empty check above but fails here.
            If edDecSep.Text <> "," And edDecSep.Text <> "." Then
                ' The two comparisons are joined with And, which in Visual Basic evaluates both
                ' sides. For ',' the first comparison is False, so the condition is False and
                ' saving goes on. For ';' both comparisons are True, so this message is shown.
                oApp.MsgBoxErr(oApp.Tr(Me, 129247970995383080, "File terminale: Il separatore decimale deve essere '.' (punto) o ',' (virgola)."))
                Return False
            End If
            ' In the delimited layout, each field is a single position, and two enabled fields
            ' must not share one. The article field has no enable flag, so it is compared with
            ' every enabled optional field. Positions are compared as the text typed in the
            ' editors, not as numbers.
            If opFixed.Checked = False Then
                ' Worked example: with edPosArt '2' and edPosFase '2', the texts are equal and
                ' saving stops. Because the comparison is on text, '2' against '02' or against '2
                ' ' counts as different and passes.
                If ckFase.Checked = True Then
                    If edPosArt.Text = edPosFase.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571245200312500, "La posizione del campo fase non deve essere uguale alla posizione del campo lotto."))
                        Return False
                    End If
                End If
                ' The article position is checked against each enabled optional field in turn:
                ' fase, commessa, lotto, ubicazione, matricola, esistenza. Only the first conflict
                ' met in that order is reported, even when the article clashes with several
                ' fields.
                If ckCom.Checked = True Then
                    If edPosArt.Text = edPosCom.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037935620266712, "La posizione del campo commessa non deve essere uguale alla posizione del campo lotto."))
                        Return False
                    End If
                End If
                ' With ckLotto on, edPosArt '1' and edPosLotto '2' pass this block. Setting
                ' edPosLotto to '1' stops saving here. With ckLotto off, the same '1' passes and
                ' is still written to TermLottoPos later.
                If ckLotto.Checked = True Then
                    If edPosArt.Text = edPosLotto.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571245342031250, "La posizione del campo articolo non deve essere uguale alla posizione del campo lotto."))
                        Return False
                    End If
                End If
                ' With ckUbic on, edPosArt '5' and edPosUbic '5' stop here with the ubicazione
                ' message. With ckUbic off, the same two values pass this block untouched.
                If ckUbic.Checked = True Then
                    If edPosArt.Text = edPosUbic.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260054076000, "La posizione del campo articolo non deve essere uguale alla posizione del campo ubicazione."))
                        Return False
                    End If
                End If
                ' Only the equality of the two editor texts matters. Positions 3 and 30 pass, and
                ' so do 30 and 3, because the order of the fields along the line is never checked.
                If ckMatr.Checked = True Then
                    If edPosArt.Text = edPosMatr.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775253933208000, "La posizione del campo articolo non deve essere uguale alla posizione del campo matricola."))
                        Return False
                    End If
                End If
                ' These single-position checks test only equality. They do not read the positions
                ' as numbers and do not check any range, so a text such as '0' or '-1' is not
                ' rejected here.
                If ckEsis.Checked = True Then
                    If edPosArt.Text = edPosEsis.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775253920572000, "La posizione del campo articolo non deve essere uguale alla posizione del campo esistenza."))
                        Return False
                    End If
                End If
                ' Pairs of optional fields are compared only when both fields are enabled, so a
                ' disabled field may keep any leftover position.
                If ckFase.Checked = True And ckCom.Checked = True Then
                    ' The pair checks follow the article checks, so when there is both an article
                    ' clash and a pair clash, the article clash is reported first. With fase and
                    ' commessa both enabled and both at '4', this message appears unless an
                    ' article check has already failed.
                    If edPosFase.Text = edPosCom.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037936313860462, "La posizione del campo fase non deve essere uguale alla posizione del campo commessa."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckLotto.Checked = True Then
                    ' Each pair block is guarded by both flags joined with And. With ckFase on and
                    ' ckLotto off, the block is skipped, so fase '4' and lotto '4' are accepted
                    ' together.
                    If edPosFase.Text = edPosLotto.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254565320000, "La posizione del campo fase non deve essere uguale alla posizione del campo lotto."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckUbic.Checked = True Then
                    If edPosFase.Text = edPosUbic.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254545508000, "La posizione del campo fase non deve essere uguale alla posizione del campo ubicazione."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckMatr.Checked = True Then
                    If edPosFase.Text = edPosMatr.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254533340000, "La posizione del campo fase non deve essere uguale alla posizione del campo matricola."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckEsis.Checked = True Then
                    If edPosFase.Text = edPosEsis.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254518052000, "La posizione del campo fase non deve essere uguale alla posizione del campo esistenza."))
                        Return False
                    End If
                End If
                If ckLotto.Checked = True And ckCom.Checked = True Then
                    ' Pairs are visited in a set order. Fase is paired with each later field
                    ' first, then commessa with the fields after it, then lotto, then ubicazione.
                    ' That order decides which message wins when more than one pair clashes.
                    If edPosCom.Text = edPosLotto.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037937372922962, "La posizione del campo commessa non deve essere uguale alla posizione del campo lotto."))
                        Return False
                    End If
                End If
                If ckUbic.Checked = True And ckCom.Checked = True Then
                    If edPosCom.Text = edPosUbic.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037937944641712, "La posizione del campo commessa non deve essere uguale alla posizione del campo ubicazione."))
                        Return False
                    End If
                End If
                If ckMatr.Checked = True And ckCom.Checked = True Then
                    ' Commessa reaches this comparison with matricola only after its comparisons
                    ' with the article, fase, lotto and ubicazione have passed.
                    If edPosCom.Text = edPosMatr.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037938254641712, "La posizione del campo commessa non deve essere uguale alla posizione del campo matricola."))
                        Return False
                    End If
                End If
                If ckEsis.Checked = True And ckCom.Checked = True Then
                    If edPosCom.Text = edPosEsis.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037938587766712, "La posizione del campo commessa non deve essere uguale alla posizione del campo esistenza."))
                        Return False
                    End If
                End If
                If ckUbic.Checked = True And ckLotto.Checked = True Then
                    ' From here on, lotto is paired with ubicazione, matricola and esistenza, and
                    ' then ubicazione with matricola and esistenza.
                    If edPosLotto.Text = edPosUbic.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254887304000, "La posizione del campo lotto non deve essere uguale alla posizione del campo ubicazione."))
                        Return False
                    End If
                End If
                If ckMatr.Checked = True And ckLotto.Checked = True Then
                    If edPosLotto.Text = edPosMatr.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254871080000, "La posizione del campo lotto non deve essere uguale alla posizione del campo matricola."))
                        Return False
                    End If
                End If
                If ckEsis.Checked = True And ckLotto.Checked = True Then
                    If edPosLotto.Text = edPosEsis.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775254857352000, "La posizione del campo lotto non deve essere uguale alla posizione del campo esistenza."))
                        Return False
                    End If
                End If
                If ckMatr.Checked = True And ckUbic.Checked = True Then
                    If edPosUbic.Text = edPosMatr.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775255545070000, "La posizione del campo ubicazione non deve essere uguale alla posizione del campo matricola."))
                        Return False
                    End If
                End If
                If ckEsis.Checked = True And ckUbic.Checked = True Then
                    ' This is the last pair check of the delimited branch. When it passes, control
                    ' skips the fixed-width branch and goes straight to the writes.
                    If edPosUbic.Text = edPosEsis.Text Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775255530250000, "La posizione del campo ubicazione non deve essere uguale alla posizione del campo esistenza."))
                        Return False
                    End If
                End If
            Else
                ' In the fixed-width layout, each field is a start–end range of positions, and the
                ' start must not exceed the end. Start equal to end is accepted and gives a
                ' one-position field, for example 7–7. The article range is always checked; the
                ' optional ranges are checked only when enabled.
                If NTSCInt(edArtDa.Text) > NTSCInt(edArtA.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128571247651250000, "La posizione iniziale del campo articolo non deve superare quella finale."))
                    Return False
                End If
                ' All range checks run before the overlap checks below. The overlap test reads
                ' each range as start to end, which these checks guarantee.
                If ckFase.Checked = True Then
                    ' The start and end of a disabled field are not checked. A disabled fase may
                    ' keep start 9 and end 3, and those values are still written to TermFaseStart
                    ' and TermFaseStop in the fixed-width branch below.
                    If NTSCInt(edFaseDa.Text) > NTSCInt(edFaseA.Text) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571247881875000, "La posizione iniziale del campo fase non deve superare quella finale."))
                        Return False
                    End If
                End If
                If ckCom.Checked = True Then
                    If NTSCInt(edComDa.Text) > NTSCInt(edComA.Text) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037940556204212, "La posizione iniziale del campo commessa non deve superare quella finale."))
                        Return False
                    End If
                End If
                If ckLotto.Checked = True Then
                    If NTSCInt(edLottoDa.Text) > NTSCInt(edLottoA.Text) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571248041718750, "La posizione iniziale del campo lotto non deve superare quella finale."))
                        Return False
                    End If
                End If
                If ckUbic.Checked = True Then
                    ' These range checks run in the same field order as the overlap checks below.
                    ' When a field has both a reversed range and an overlap, the reversed-range
                    ' message is the one shown.
                    If NTSCInt(edUbicDa.Text) > NTSCInt(edUbicA.Text) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571248171093750, "La posizione iniziale del campo ubicazione non deve superare quella finale."))
                        Return False
                    End If
                End If
                If ckMatr.Checked = True Then
                    ' Running the overlap tests on a reversed range would miss real overlaps. A
                    ' reversed fase 10–1 against article 3–5 meets none of the four clauses, even
                    ' though positions 3 to 5 lie between 1 and 10.
                    If NTSCInt(edMatrDa.Text) > NTSCInt(edMatrA.Text) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256369062000, "La posizione iniziale del campo matricola non deve superare quella finale."))
                        Return False
                    End If
                End If
                If ckEsis.Checked = True Then
                    If NTSCInt(edEsisDa.Text) > NTSCInt(edEsisA.Text) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256352994000, "La posizione iniziale del campo esistenza non deve superare quella finale."))
                        Return False
                    End If
                End If
                ' Ranges are inclusive, and the overlap test is four endpoint checks: either end
                ' of the fase range lies inside the article range, or either end of the article
                ' range lies inside the fase range. Example: article 1–10 with fase 10–14 is
                ' rejected because position 10 is shared, while fase 11–14 is accepted. The last
                ' two checks catch a fase range that encloses the whole article range. For
                ' example, with article 5–10 and fase 1–20, neither 1 nor 20 lies inside 5–10, but
                ' 5 lies inside 1–20.
                If ckFase.Checked = True Then
                    ' The clauses are built with And and Or, which in Visual Basic evaluate every
                    ' operand. All sixteen NTSCInt calls in this condition run each time, even
                    ' when the first clause already makes it True.
                    If (NTSCInt(edFaseDa.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edFaseDa.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edFaseA.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edFaseA.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edArtDa.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edArtDa.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edArtA.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edArtA.Text) <= NTSCInt(edFaseA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256806486000, "La posizione del campo fase non deve essere inclusa nella posizione del campo articolo e viceversa."))
                        Return False
                    End If
                End If
                If ckCom.Checked = True Then
                    ' Take article 1–10 and commessa 3–5. The first clause finds 3 between 1 and
                    ' 10, so the commessa range lies inside the article range and saving stops.
                    If (NTSCInt(edComDa.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edComDa.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edComA.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edComA.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edArtDa.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edArtDa.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edArtA.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edArtA.Text) <= NTSCInt(edComA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037942606086852, "La posizione del campo commessa non deve essere inclusa nella posizione del campo articolo e viceversa."))
                        Return False
                    End If
                End If
                If ckLotto.Checked = True Then
                    ' Adjacent ranges are allowed. With article 11–20 and lotto 1–10, neither 1
                    ' nor 10 lies in 11–20, and neither 11 nor 20 lies in 1–10. No clause holds,
                    ' so the lotto range is accepted.
                    If (NTSCInt(edLottoDa.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edLottoDa.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edLottoA.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edLottoA.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edArtDa.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edArtDa.Text) <= NTSCInt(edLottoA.Text)) _
                      Or (NTSCInt(edArtA.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edArtA.Text) <= NTSCInt(edLottoA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256779498000, "La posizione del campo lotto non deve essere inclusa nella posizione del campo articolo e viceversa."))
                        Return False
                    End If
                End If
                If ckUbic.Checked = True Then
                    ' The test relies on start being at or before end. For ubicazione, that was
                    ' checked above only when ckUbic is on, which is the same condition that
                    ' guards this block.
                    If (NTSCInt(edUbicDa.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edUbicDa.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edUbicA.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edUbicA.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edArtDa.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edArtDa.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edArtA.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edArtA.Text) <= NTSCInt(edUbicA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256761714000, "La posizione del campo ubicazione non deve essere inclusa nella posizione del campo articolo e viceversa."))
                        Return False
                    End If
                End If
                If ckMatr.Checked = True Then
                    ' A position of 0 is handled like any other number. With article 0–5 and
                    ' matricola 0–0, 0 lies within 0–5, so the first clause holds and the
                    ' matricola range is rejected.
                    If (NTSCInt(edMatrDa.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edMatrDa.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edMatrA.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edMatrA.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edArtDa.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edArtDa.Text) <= NTSCInt(edMatrA.Text)) _
                      Or (NTSCInt(edArtA.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edArtA.Text) <= NTSCInt(edMatrA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256748766000, "La posizione del campo matricola non deve essere inclusa nella posizione del campo articolo e viceversa."))
                        Return False
                    End If
                End If
                If ckEsis.Checked = True Then
                    ' Only the esistenza range is checked. edDivEsis, which is saved later with
                    ' the esistenza settings, is not examined by any check in this function.
                    If (NTSCInt(edEsisDa.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edEsisDa.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edEsisA.Text) >= NTSCInt(edArtDa.Text) And NTSCInt(edEsisA.Text) <= NTSCInt(edArtA.Text)) _
                      Or (NTSCInt(edArtDa.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edArtDa.Text) <= NTSCInt(edEsisA.Text)) _
                      Or (NTSCInt(edArtA.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edArtA.Text) <= NTSCInt(edEsisA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775256730514000, "La posizione del campo esistenza non deve essere inclusa nella posizione del campo articolo e viceversa."))
                        Return False
                    End If
                End If
                ' The same inclusive endpoint test, here between two optional ranges. It runs only
                ' when both fields are enabled, so the range of a disabled field is never compared
                ' and may overlap anything.
                If ckFase.Checked = True And ckCom.Checked = True Then
                    ' Take fase 1–5 and commessa 5–9. The first clause finds the commessa start 5
                    ' within 1–5, so the shared position 5 is rejected. With commessa 6–9, no
                    ' clause holds and the pair is accepted.
                    If (NTSCInt(edComDa.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edComDa.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edComA.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edComA.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edFaseDa.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edFaseDa.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edFaseA.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edFaseA.Text) <= NTSCInt(edComA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037943977336852, "La posizione del campo fase non deve essere inclusa nella posizione del campo commessa e viceversa."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckLotto.Checked = True Then
                    ' For two optional fields, the first two clauses test the ends of the second
                    ' range against the first range, and the last two test the reverse. A range
                    ' that encloses the other is therefore caught whichever field is listed first.
                    If (NTSCInt(edLottoDa.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edLottoDa.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edLottoA.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edLottoA.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edFaseDa.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edFaseDa.Text) <= NTSCInt(edLottoA.Text)) _
                      Or (NTSCInt(edFaseA.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edFaseA.Text) <= NTSCInt(edLottoA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571248820156250, "La posizione del campo fase non deve essere inclusa nella posizione del campo lotto e viceversa."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckUbic.Checked = True Then
                    If (NTSCInt(edUbicDa.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edUbicDa.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edUbicA.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edUbicA.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edFaseDa.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edFaseDa.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edFaseA.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edFaseA.Text) <= NTSCInt(edUbicA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571249002031250, "La posizione del campo fase non deve essere inclusa nella posizione del campo ubicazione e viceversa."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckMatr.Checked = True Then
                    ' Take fase 20–25 and matricola 21–22. The first clause finds 21 within 20–25,
                    ' so the matricola range, which sits wholly inside fase, is rejected.
                    If (NTSCInt(edMatrDa.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edMatrDa.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edMatrA.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edMatrA.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edFaseDa.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edFaseDa.Text) <= NTSCInt(edMatrA.Text)) _
                      Or (NTSCInt(edFaseA.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edFaseA.Text) <= NTSCInt(edMatrA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260075292000, "La posizione del campo fase non deve essere inclusa nella posizione del campo matricola e viceversa."))
                        Return False
                    End If
                End If
                If ckFase.Checked = True And ckEsis.Checked = True Then
                    If (NTSCInt(edEsisDa.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edEsisDa.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edEsisA.Text) >= NTSCInt(edFaseDa.Text) And NTSCInt(edEsisA.Text) <= NTSCInt(edFaseA.Text)) _
                      Or (NTSCInt(edFaseDa.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edFaseDa.Text) <= NTSCInt(edEsisA.Text)) _
                      Or (NTSCInt(edFaseA.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edFaseA.Text) <= NTSCInt(edEsisA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260085900000, "La posizione del campo fase non deve essere inclusa nella posizione del campo esistenza e viceversa."))
                        Return False
                    End If
                End If
                ' The overlap pairs follow the same order as the delimited pair checks: fase
                ' first, then commessa, lotto and ubicazione with the fields after them. The
                ' earliest failing pair decides the message.
                If ckCom.Checked = True And ckLotto.Checked = True Then
                    If (NTSCInt(edLottoDa.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edLottoDa.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edLottoA.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edLottoA.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edComDa.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edComDa.Text) <= NTSCInt(edLottoA.Text)) _
                      Or (NTSCInt(edComA.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edComA.Text) <= NTSCInt(edLottoA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037946799524352, "La posizione del campo commessa non deve essere inclusa nella posizione del campo lotto e viceversa."))
                        Return False
                    End If
                End If
                If ckCom.Checked = True And ckUbic.Checked = True Then
                    If (NTSCInt(edUbicDa.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edUbicDa.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edUbicA.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edUbicA.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edComDa.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edComDa.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edComA.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edComA.Text) <= NTSCInt(edUbicA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037947459993102, "La posizione del campo commessa non deve essere inclusa nella posizione del campo ubicazione e viceversa."))
                        Return False
                    End If
                End If
                ' Commessa 5–8 with matricola 1–4 passes. Moving matricola to 1–5 makes the second
                ' clause true, because 5 lies within 5–8.
                If ckCom.Checked = True And ckMatr.Checked = True Then
                    If (NTSCInt(edMatrDa.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edMatrDa.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edMatrA.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edMatrA.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edComDa.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edComDa.Text) <= NTSCInt(edMatrA.Text)) _
                      Or (NTSCInt(edComA.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edComA.Text) <= NTSCInt(edMatrA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129037948317961852, "La posizione del campo commessa non deve essere inclusa nella posizione del campo matricola e viceversa."))
                        Return False
                    End If
                End If
                If ckCom.Checked = True And ckEsis.Checked = True Then
                    If (NTSCInt(edEsisDa.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edEsisDa.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edEsisA.Text) >= NTSCInt(edComDa.Text) And NTSCInt(edEsisA.Text) <= NTSCInt(edComA.Text)) _
                      Or (NTSCInt(edComDa.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edComDa.Text) <= NTSCInt(edEsisA.Text)) _
                      Or (NTSCInt(edComA.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edComA.Text) <= NTSCInt(edEsisA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129038023223806992, "La posizione del campo commessa non deve essere inclusa nella posizione del campo esistenza e viceversa."))
                        Return False
                    End If
                End If
                ' This shows enclosure between optional fields. With ubicazione 1–30 and lotto
                ' 10–12, the lotto start 10 lies in 1–30, so the first clause holds and saving
                ' stops.
                If ckUbic.Checked = True And ckLotto.Checked = True Then
                    If (NTSCInt(edLottoDa.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edLottoDa.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edLottoA.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edLottoA.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edUbicDa.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edUbicDa.Text) <= NTSCInt(edLottoA.Text)) _
                      Or (NTSCInt(edUbicA.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edUbicA.Text) <= NTSCInt(edLottoA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128571249138750000, "La posizione del campo lotto non deve essere inclusa nella posizione del campo ubicazione e viceversa."))
                        Return False
                    End If
                End If
                If ckMatr.Checked = True And ckLotto.Checked = True Then
                    If (NTSCInt(edLottoDa.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edLottoDa.Text) <= NTSCInt(edMatrA.Text)) _
                      Or (NTSCInt(edLottoA.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edLottoA.Text) <= NTSCInt(edMatrA.Text)) _
                      Or (NTSCInt(edMatrDa.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edMatrDa.Text) <= NTSCInt(edLottoA.Text)) _
                      Or (NTSCInt(edMatrA.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edMatrA.Text) <= NTSCInt(edLottoA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260138628000, "La posizione del campo lotto non deve essere inclusa nella posizione del campo matricola e viceversa."))
                        Return False
                    End If
                End If
                If ckEsis.Checked = True And ckLotto.Checked = True Then
                    If (NTSCInt(edLottoDa.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edLottoDa.Text) <= NTSCInt(edEsisA.Text)) _
                      Or (NTSCInt(edLottoA.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edLottoA.Text) <= NTSCInt(edEsisA.Text)) _
                      Or (NTSCInt(edEsisDa.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edEsisDa.Text) <= NTSCInt(edLottoA.Text)) _
                      Or (NTSCInt(edEsisA.Text) >= NTSCInt(edLottoDa.Text) And NTSCInt(edEsisA.Text) <= NTSCInt(edLottoA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260149392000, "La posizione del campo lotto non deve essere inclusa nella posizione del campo esistenza e viceversa."))
                        Return False
                    End If
                End If
                If ckUbic.Checked = True And ckMatr.Checked = True Then
                    If (NTSCInt(edMatrDa.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edMatrDa.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edMatrA.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edMatrA.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edUbicDa.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edUbicDa.Text) <= NTSCInt(edMatrA.Text)) _
                      Or (NTSCInt(edUbicA.Text) >= NTSCInt(edMatrDa.Text) And NTSCInt(edUbicA.Text) <= NTSCInt(edMatrA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260192292000, "La posizione del campo matricola non deve essere inclusa nella posizione del campo ubicazione e viceversa."))
                        Return False
                    End If
                End If
                ' This is the last overlap check of the fixed-width branch. When it passes,
                ' control falls through to the writes that both branches share.
                If ckUbic.Checked = True And ckEsis.Checked = True Then
                    If (NTSCInt(edEsisDa.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edEsisDa.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edEsisA.Text) >= NTSCInt(edUbicDa.Text) And NTSCInt(edEsisA.Text) <= NTSCInt(edUbicA.Text)) _
                      Or (NTSCInt(edUbicDa.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edUbicDa.Text) <= NTSCInt(edEsisA.Text)) _
                      Or (NTSCInt(edUbicA.Text) >= NTSCInt(edEsisDa.Text) And NTSCInt(edUbicA.Text) <= NTSCInt(edEsisA.Text)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128775260201184000, "La posizione del campo esistenza non deve essere inclusa nella posizione del campo ubicazione e viceversa."))
                        Return False
                    End If
                End If
            End If
            'Salva le posizioni dei parametri
            Me.Cursor = Cursors.WaitCursor
            ' Nothing has been written before this point, so a configuration rejected by any check
            ' above leaves the stored settings as they were. Flags are stored as "-1" for checked
            ' and "0" for unchecked, the numeric values Visual Basic gives True and False. IIf
            ' returns Object, hence the ToString.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                oCleLsar.strTermKey, _
                                ".", _
                                "TermExecute", _
                                IIf(ckExecute.Checked, "-1", "0").ToString, _
                                " ", _
                                "...", _
                                "...", _
                                "...")
            ' The command and the silent flag are written only when execution is enabled. When it
            ' is off, the values stored earlier under these two keys are left in place, and only
            ' TermExecute changes.
            If ckExecute.Checked = True Then
                ' lbCommand.Text is saved without Trim. Spaces around the command are kept, even
                ' though the check at the top ignored them when it tested for an empty value.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCommand", _
                                    lbCommand.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                ' With ckExecute on and ckSilent off, TermCommand gets the command text and
                ' TermSilent gets '0'. ckSilent is not read anywhere else in Salva.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermSilent", _
                                    IIf(ckSilent.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            End If
            ' The file name is written in every call that reaches the writes, with the text
            ' exactly as typed.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFileName", _
                                    edNomeFile.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' TermDeleteAfter, TermIgnoreFirstRow and TermShowLogErr are plain flags. No check
            ' reads them and they do not depend on the layout. Each is written as '-1' or '0'.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermDeleteAfter", _
                                    IIf(ckDelFile.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                oCleLsar.strTermKey, _
                                ".", _
                                "TermIgnoreFirstRow", _
                                IIf(ckIgnore1rk.Checked, "-1", "0").ToString, _
                                " ", _
                                "...", _
                                "...", _
                                "...")
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermShowLogErr", _
                                    IIf(ckShowLog.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' F means fixed-width. Every other case is stored as S, the delimited layout.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                oCleLsar.strTermKey, _
                                ".", _
                                "TermFileType", _
                                IIf(opFixed.Checked, "F", "S").ToString, _
                                " ", _
                                "...", _
                                "...", _
                                "...")
            ' The field separator is written only in the delimited layout. In the fixed-width
            ' layout, the separator stored earlier is left unchanged.
            If opDelim.Checked = True Then
                ' With opDelim checked and edSepField holding ';', TermFieldSep becomes ';'. A tab
                ' or a single space is saved the same way, because the check above did not trim
                ' it.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFieldSep", _
                                    edSepField.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            End If
            ' By this point the text can only be ',' or '.', because any other value made the
            ' function return False above.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermDecimalSep", _
                                    edDecSep.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' The article type is C when opCodart is checked, B when opBarcode is checked, and A
            ' in every other case.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermTipoArt", _
                                    IIf(opCodart.Checked, "C", IIf(opBarcode.Checked, "B", "A")).ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' This writes the TermTipoArt key a second time, after the value chosen just above.
            ' Keep this order so that X is the last value written for the key when this option is
            ' checked. Moving it earlier would let the IIf result be written after it.
            If opCodartBarcodeCodarfo.Checked = True Then
                ' With opCodart and opBarcode unchecked and this option checked, TermTipoArt first
                ' receives A and then X.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                oCleLsar.strTermKey, _
                                ".", _
                                "TermTipoArt", _
                                "X", _
                                " ", _
                                "...", _
                                "...", _
                                "...")
            End If
            ' The enable flags are saved in both layouts. They decide which of the positions or
            ' ranges saved below belong to active fields.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbic", _
                                    IIf(ckUbic.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' The flag keys are written in the order ubicazione, lotto, fase, commessa, matricola,
            ' esistenza. Each gets '-1' when its box is checked and '0' otherwise, so TermLotto is
            ' '0' when ckLotto is off.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLotto", _
                                    IIf(ckLotto.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFase", _
                                    IIf(ckFase.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCom", _
                                    IIf(ckCom.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatr", _
                                    IIf(ckMatr.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' ckEsis is read again at the end to choose what goes into TermDivEsis, so within one
            ' call TermEsis and TermDivEsis are written from the same box.
            oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsis", _
                                    IIf(ckEsis.Checked, "-1", "0").ToString, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            ' In the delimited layout, the typed positions are saved and every fixed-width start
            ' and stop key is written as 0. This keeps an earlier fixed-width setup from staying
            ' stored beside the positions. The positions of disabled fields are saved as typed,
            ' even though the checks above skipped them.
            If opFixed.Checked = False Then
                ' With edPosArt '3', TermCodartPos becomes '3', and further down in this branch
                ' TermCodartStart and TermCodartStop become '0'. This branch writes seven position
                ' keys and fourteen start and stop keys.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCodartPos", _
                                    edPosArt.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                ' Take the delimited layout with ckFase off. edPosFase may hold '3', the same as
                ' edPosArt, because no check compared them. TermFasePos still receives '3', while
                ' TermFase holds '0'.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFasePos", _
                                    edPosFase.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermComPos", _
                                    edPosCom.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLottoPos", _
                                    edPosLotto.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbicPos", _
                                    edPosUbic.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatrPos", _
                                    edPosMatr.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsisPos", _
                                    edPosEsis.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                ' The zeros are passed as the string '0', the same type as the typed values
                ' written in the other branch.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCodartStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCodartStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFaseStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFaseStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermComStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermComStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLottoStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLottoStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbicStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbicStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatrStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                ' Here the matricola and esistenza keys are written as start, start, stop, stop.
                ' Each of the fourteen start and stop keys is still written exactly once in this
                ' branch.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsisStart", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatrStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsisStop", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            Else
                ' In the fixed-width layout, this mirrors the branch above. Every single-position
                ' key is set to 0 and the start and stop values are saved as typed, including
                ' those of disabled fields, which were not checked.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCodartPos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                ' This branch writes the same twenty-one keys as the delimited one with the roles
                ' swapped. All seven position keys get '0', and the start and stop keys get the
                ' editor text.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFasePos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermComPos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLottoPos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbicPos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatrPos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsisPos", _
                                    "0", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                ' The values saved are the raw editor text, not the NTSCInt results used by the
                ' checks, so the stored value is exactly what was typed in edArtDa and edArtA.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCodartStart", _
                                    edArtDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermCodartStop", _
                                    edArtA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFaseStart", _
                                    edFaseDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermFaseStop", _
                                    edFaseA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermComStart", _
                                    edComDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermComStop", _
                                    edComA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLottoStart", _
                                    edLottoDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermLottoStop", _
                                    edLottoA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbicStart", _
                                    edUbicDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermUbicStop", _
                                    edUbicA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatrStart", _
                                    edMatrDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsisStart", _
                                    edEsisDa.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermMatrStop", _
                                    edMatrA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermEsisStop", _
                                    edEsisA.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            End If
            ' With ckEsis off, 1 is stored whatever edDivEsis contains. With ckEsis on, the editor
            ' text is stored unchecked.
            If ckEsis.Checked = True Then
                ' No check in Salva looks at edDivEsis, so whatever the editor holds is written
                ' when ckEsis is on. TermDivEsis is written in both layouts.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermDivEsis", _
                                    edDivEsis.Text, _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            Else
                ' With ckEsis unchecked and edDivEsis holding 100, the stored value is still '1'.
                oMenu.SaveSettingBus(oCleLsar.strTermPrgOwner, _
                                    oCleLsar.strTermKey, _
                                    ".", _
                                    "TermDivEsis", _
                                    "1", _
                                    " ", _
                                    "...", _
                                    "...", _
                                    "...")
            End If

            ' This is reached only after every write has been issued without an exception.
            Return True

        Catch ex As Exception
            ' The exception is not rethrown. After GestError is called with it, the Finally block
            ' runs, and the caller sees only the Boolean result.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' This runs on every exit, including the early returns of the checks, so the wait
            ' cursor set before the writes is always cleared, even when a write throws.
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

End Class
