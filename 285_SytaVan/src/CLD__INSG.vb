Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the installation settings (TABINSG, the row of the company database), under
''' CLE__INSG (209): writes the row, carries the modules switched on or off to every company
''' (anazmod), and checks the code lengths against the data already stored. Reading is CLD__BASE's
''' LeggiTabellaSemplice.
''' </summary>
Public Class CLD__INSG
    Inherits CLD__BASE

    ''' <summary>
    ''' Writes the edited TABINSG table of ds back to tabinsg, each row by its key (tb_codinsg):
    ''' CLE__INSG fills defaults (tb_maxlencodart 18) into the rows it loads before accepting them,
    ''' so the stored values may differ from the loaded ones and aren't compared.
    ''' </summary>
    Public Overridable Function SalvaInsg(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim dbConn As System.Data.Common.DbConnection = Nothing
        Try
            dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            Dim f As System.Data.Common.DbProviderFactory = GetFactory(CLE__APP.DBTIPO.DBAZI)
            Dim da As System.Data.Common.DbDataAdapter = f.CreateDataAdapter()
            da.SelectCommand = dbConn.CreateCommand()
            da.SelectCommand.CommandText = "SELECT * FROM tabinsg"
            Dim cb As System.Data.Common.DbCommandBuilder = f.CreateCommandBuilder()
            cb.DataAdapter = da
            cb.ConflictOption = ConflictOption.OverwriteChanges
            da.Update(ds.Tables("TABINSG"))
            ds.Tables("TABINSG").AcceptChanges()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        Finally
            ChiudiDB(dbConn)
        End Try
    End Function

    ''' <summary>Sets module nModulo to strAbilit ("S" or "N") on every company of the database (tabanaz), adding the rows that are missing.</summary>
    Protected Overridable Function ImpostaModuloDitte(ByVal nModulo As Integer, ByVal strAbilit As String) As Boolean
        ExecutePar("UPDATE anazmod SET am_abilit = @p1 WHERE am_modulo = @p0", CLE__APP.DBTIPO.DBAZI, nModulo, strAbilit)
        ExecutePar("INSERT INTO anazmod (codditt, am_modulo, am_abilit) SELECT codditt, @p0, @p1 FROM tabanaz" & _
                   " WHERE NOT EXISTS (SELECT 1 FROM anazmod WHERE anazmod.codditt = tabanaz.codditt AND anazmod.am_modulo = @p0)", _
                   CLE__APP.DBTIPO.DBAZI, nModulo, strAbilit)
        Return True
    End Function

    ''' <summary>strModuli ("3, 101") lists the module numbers to set; each goes to every company.</summary>
    Private Function ImpostaModuliDitte(ByVal strModuli As String, ByVal strAbilit As String) As Boolean
        Try
            For Each strModulo As String In strModuli.Split(","c)
                If strModulo.Trim <> "" Then ImpostaModuloDitte(NTSCInt(strModulo), strAbilit)
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Switches on, on every company, the modules listed in strModuli ("3, 101").</summary>
    Public Overridable Function updateAnazmodAbilitati(ByVal strModuli As String) As Boolean
        Return ImpostaModuliDitte(strModuli, "S")
    End Function

    ''' <summary>Switches off, on every company, the modules listed in strModuli.</summary>
    Public Overridable Function updateAnazmodDisabilitati(ByVal strModuli As String) As Boolean
        Return ImpostaModuliDitte(strModuli, "N")
    End Function

    ''' <summary>Module 40 (tb_mod3_10) follows the installation flag on every company; an unset flag changes nothing.</summary>
    Public Overridable Function updateAnazmod40(ByVal strAbilit As String) As Boolean
        Try
            If strAbilit.Trim = "" Then Return True
            Return ImpostaModuloDitte(40, strAbilit)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>True when no document series already stored (stock and order documents) is longer than lSerieLen.</summary>
    Public Overridable Function VerificaLenSerie(ByVal lSerieLen As Integer) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT tm_serie FROM testmag WHERE LEN(tm_serie) > @p0" & _
                                                    " UNION ALL SELECT td_serie FROM testord WHERE LEN(td_serie) > @p0", CLE__APP.DBTIPO.DBAZI, lSerieLen)
            Return dtt.Rows.Count = 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>True when no article code already stored is longer than lSerieCodart.</summary>
    Public Overridable Function VerificaLenCodart(ByVal lSerieCodart As Integer) As Boolean
        Try
            Return GetMaxCodartLen() <= lSerieCodart
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The length of the longest article code stored (0 with no articles).</summary>
    Public Overridable Function GetMaxCodartLen() As Integer
        Try
            Return NTSCInt(OpenRecordsetPar("SELECT MAX(LEN(ar_codart)) FROM artico", CLE__APP.DBTIPO.DBAZI).Rows(0)(0))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Stores the decimals of the numeric unit prices as the program option nDecSuPrzNum (OPZIONI).</summary>
    Public Overridable Function AggiornanDecSuPrzNum(ByVal nValore As Integer) As Boolean
        Try
            Return SaveSettingBus("OPZIONI", ".", ".", "nDecSuPrzNum", nValore.ToString, " ", "NS.", "...", "...")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
