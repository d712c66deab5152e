' Entity for CLEDBAVST: Init binds its data-access object, and the other members create and set up
' external components loaded at run time. IstanziaNTSCondCommerciali returns a conditions object.
' InitExtVeboll checks two company setup tables, then builds, initialises and configures a
' CLEVEBOLL entity on an empty document. That entity's remote events come back through
' GestisciEventiEntityBoll, which logs errors and info and forwards every other event type.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASN
Imports SytaVan.CLD__BASE

Imports SytaVan.CLDDBAVST

Imports SytaVan.NTSCondCommerciali
'Imports SytaVan.INT__SCRIPT (an interface: nothing to import)
Imports SytaVan.CLEVEBOLL
Imports SytaVan.CLEMGDOCU


Partial Public Class CLEDBAVST
    Inherits CLE__BASN
    Public oCldAvst As CLDDBAVST

    Public lRigaa As Integer
    Public lSeceIITTTabcent As Integer
    Public nSeceCodcent As Integer
    Public bSeceAnnullato As Boolean
    Public bModificaMateriali As Boolean
    Public lIITTartico As Integer

    Public bLevi As Boolean = False

    Public bNoMsgCongruenzaMagimp As Boolean = False

    Public bCheckQtaFasiFinale As Boolean = False

    Public lContoRecordVersaGetAvlavp As Integer = 0
    Public bFRMDBSECOAnnullato As Boolean = False

    Public strContiRecordVersaGetAvlavp As String = ""

    Public dsUltimoAvanzamentoCompletato As DataSet

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' The name is replaced only while it still holds the generic "BD__BASE", so a subclass
        ' that set its own value keeps it; the change must come before MyBase.Init is called.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDDBAVST"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' ocldBase is assigned to the typed field with late-bound conversion (Option Strict Off),
        ' so it fails at run time if the base object is not a CLDDBAVST.
        oCldAvst = ocldBase
        oCldAvst.Init(oApp)

        Return True
    End Function

    Public Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali
        Try
            Dim strErrore As String = ""
            Dim obj As Object = Nothing
            ' The class is loaded by name from the BEDBAVST component at run time; on failure
            ' strErrore holds the reason, which is shown between pipe characters.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEDBAVST", "BN__STD.NTSCondCommerciali", obj, strErrore, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            End If
            Return obj
        Catch ex As Exception
            ' When GestErrorCallThrow is False the error is only raised as a remote event and
            ' Nothing is returned, so callers must check for Nothing.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return Nothing
            End If
        End Try
    End Function

    Public Overridable Function InitExtVeboll(ByVal strDitta As String, ByRef oCleBoll As CLEVEBOLL) As Boolean

        ' The result starts as True; each table check that fails sets False and exits, while any
        ' other error is rethrown.
        InitExtVeboll = True

        Dim dsTemp As New DataSet

        Try
            ' Both checks need code "1" for the company in their table, TABPEVE here and TABPEAC
            ' next; a miss is reported as a remote event, not an exception.
            If Not oCldAvst.ValCodiceDb("1", strDitta, "TABPEVE", "N", "", Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101093750, "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))
                InitExtVeboll = False
                Exit Function
            End If

            If Not oCldAvst.ValCodiceDb("1", strDitta, "TABPEAC", "N", "", Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101250000, "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))
                InitExtVeboll = False
                Exit Function
            End If

            Dim strErrore As String = ""
            Dim obj As Object = Nothing
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BELBMENU", "BEVEBOLL", obj, strErrore, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            End If

            ' oCleBoll is ByRef, so the caller already holds the new instance even if a later step
            ' returns False.
            oCleBoll = obj
            ' The handler is attached before Init and InitExt so events they raise are routed too.
            AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
            If Not oCleBoll.Init(oApp, oScript, oCleComm, "", False, "", "") Then Return False
            If Not oCleBoll.InitExt() Then Return False

            ' The document is opened with the empty dsTemp before ResetVar and the flags below are
            ' applied.
            oCleBoll.ApriDoc(strDitta, True, "B", 0, " ", 0, dsTemp)
            oCleBoll.ResetVar()
            oCleBoll.bModuloCRM = False
            oCleBoll.bIsCRMUser = False
            oCleBoll.bNpienpSaltaControlli = True
            ' The stored setting defaults to "0", which CBool turns into False; a stored "1" gives
            ' True.
            oCleBoll.bCheckLottiInScarico = CBool(oCldAvst.GetSettingBus("BSDBAVEX", "Opzioni", ".", "CheckLottiInScarico", "0", " ", "0"))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' An empty event type is logged as an error and a MSG_INFO event as info, each only
            ' when it has a message; any other type is forwarded unchanged.
            If e.TipoEvento = "" Then
                If e.Message <> "" Then
                    LogWrite(oApp.Tr(Me, 128843572533598000, "ERROR: ") & e.Message, True)
                End If
            ElseIf e.TipoEvento = "MSG_INFO" Then
                If e.Message <> "" Then
                    LogWrite(oApp.Tr(Me, 128843573247444000, "INFO: ") & e.Message, True)
                End If
            Else
                'Errore dell'utilizzatore
                ThrowRemoteEvent(e)
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

End Class
