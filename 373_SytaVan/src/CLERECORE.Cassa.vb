''' <summary>What the retail dialogs of 680 (BNRECORE) and the point of sale ask of the retail base: whose settings apply, the payments a till takes.</summary>
Partial Public Class CLERECORE

    ''' <summary>The operator whose retail settings LeggiPers reads: the one logged in (the point of sale puts its elevated user in his place, CLEREGSRE).</summary>
    Public Overridable Function OperatorePers() As String
        Return oApp.User.Nome
    End Function

    ''' <summary>
    ''' The payments (TABPAGA) that a sale at the till can take as its first payment
    ''' (bSecondo False: any), or as its second (bSecondo True: paid at once, so a single instalment
    ''' and a kind of takings at the till, tb_tipincecr), leaving out the code the other payment
    ''' has (nEscluso, 0 none).
    ''' </summary>
    Public Overridable Function GetPagamentiCassa(ByVal bSecondo As Boolean, ByVal nEscluso As Integer) As DataTable
        Try
            Return ocldBase.OpenRecordsetPar("SELECT tb_codpaga, tb_despaga, tb_tipincecr, tb_tippaga, tb_numrate FROM tabpaga WHERE tb_codpaga <> @p0" & _
                                             If(bSecondo, " AND ISNULL(tb_numrate, 0) <= 1 AND ISNULL(tb_tipincecr, ' ') <> ' '", "") & " ORDER BY tb_codpaga", _
                                             CLE__APP.DBTIPO.DBAZI, nEscluso)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return Nothing
        End Try
    End Function

    ''' <summary>The currencies the till takes (TABVALU with a rate for the points of sale, tb_cambvenret, as the cash closings read it): code, description, rate.</summary>
    Public Overridable Function GetValuteCassa() As DataTable
        Try
            Return ocldBase.OpenRecordsetPar("SELECT tb_codvalu, tb_desvalu, tb_cambvenret FROM tabvalu WHERE codditt = @p0 AND ISNULL(tb_cambvenret, 0) <> 0 ORDER BY tb_codvalu", _
                                             CLE__APP.DBTIPO.DBAZI, strDittaCorrente)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return Nothing
        End Try
    End Function

End Class
