' Sets up the filter controls of a selection form and attaches the form to its entity.
' InitControls gives each From/To range field (accounts, articles, order and delivery dates,
' document types, warehouses, years, series, numbers, rows, season year and code) its caption and
' limits. It then configures the Tutti/Selezione/Alcuni option buttons and two checkboxes, and
' last hands control to NTSScriptExec, all between two InitControlsBeginEndInit calls. InitEntity
' stores the CLEORGNOF entity in oCleGnof and routes its RemoteEvent to GestisciEventiEntity.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Imports SytaVan.CLN__STR
Imports SytaVan.CLN__STD

Partial Public Class FRMDBFXOR
    Inherits FRM__CHIL



    Public Overridable Shadows Sub InitControls()
        Dim sNomeMetodo As String
        ' InitControlsBeginEndInit is called with False before any control is touched and with
        ' True after the Try block, so the closing call also follows a caught exception once
        ' GestError has returned.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' The name held here is what NTSScriptExec receives at the end of the setup.
            sNomeMetodo = "InitControls"



            'controllisezionati
            Me.edContoIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227018907212, "Dal codice conto"), 4)
            Me.edContoFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227051250962, "al codice conto"), 4)

            ' The article pair uses the same NTSSetParamTabe call as the account pair, with a
            ' different table argument and an extra True.
            Me.edCodartIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227071094712, "Dal codice articolo"), 1, True)
            Me.edCodartFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227086250962, "al codice articolo"), 1, True)
            Me.edDatordIni.NTSSetParam(oMenu, oApp.Tr(Me, 128789227104844712, "Dalla data ordine"), True)
            Me.edDatordFin.NTSSetParam(oMenu, oApp.Tr(Me, 128789227120782212, "Dalla data ordine"), True)
            Me.edDatconsIni.NTSSetParam(oMenu, oApp.Tr(Me, 128789227141250962, "Dalla data consegna"), True)
            Me.edDatconsFin.NTSSetParam(oMenu, oApp.Tr(Me, 128789227158438462, "alla data consegna"), True)
            Me.edTipoBFIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227178125962, "Dal tipo bolla/fattura"), 283)
            Me.edTipoBFFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227200469712, "al tipo bolla/fattura"), 283)
            Me.edMagazIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227217344712, "Dal magazzino"), 200)
            Me.edMagazFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128789227237813462, "al magazzino"), 200)
            ' Years default to "0", allow at most 4 digits and range from 0 to 2099, so a From
            ' year of 0 with a To year of 2099 spans every accepted year.
            Me.edAnnoIni.NTSSetParam(oMenu, oApp.Tr(Me, 128789227255313462, "Dall'anno"), "0", 4, 0D, 2099D)
            Me.edAnnoFin.NTSSetParam(oMenu, oApp.Tr(Me, 128789227276719712, "all'anno"), "0", 4, 0D, 2099D)
            ' Series fields take SerieMaxLen as their length and False instead of a default and
            ' numeric bounds.
            Me.edSerieIni.NTSSetParam(oMenu, oApp.Tr(Me, 128789227320625962, "Dalla serie"), SerieMaxLen, False)
            Me.edSerieFin.NTSSetParam(oMenu, oApp.Tr(Me, 128789227347032212, "alla serie"), SerieMaxLen, False)
            ' Order and row numbers allow 9 digits, from 0 to 999999999, the largest value 9
            ' digits can hold.
            Me.edNumordIni.NTSSetParam(oMenu, oApp.Tr(Me, 128789227366094712, "Dal numero"), "0", 9, 0D, 999999999D)
            Me.edNumordFin.NTSSetParam(oMenu, oApp.Tr(Me, 128789227385938462, "Dal numero"), "0", 9, 0D, 999999999D)
            Me.edRigaIni.NTSSetParam(oMenu, oApp.Tr(Me, 128789227404844712, "Dalla riga"), "0", 9, 0D, 999999999D)
            Me.edRigaFin.NTSSetParam(oMenu, oApp.Tr(Me, 128789227420000962, "alla riga"), "0", 9, 0D, 999999999D)
            'TAGLIA E COLORE
            Me.edAnnoStagioneIni.NTSSetParam(oMenu, oApp.Tr(Me, 130246840382505844, "Dall'anno stagione"), "0", 4, 0D, 2099D)
            Me.edAnnoStagioneFin.NTSSetParam(oMenu, oApp.Tr(Me, 130246840573290757, "all'anno stagione"), "0", 4, 0D, 2099D)
            ' Both season code ends are set through NTSSetParamTabe with the same argument 263.
            Me.edCodiceStagioneIni.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130246841959411120, "Dal codice stagione taglie e colori"), 263)
            Me.edCodiceStagioneFin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130246846067302490, "Al codice stagione taglie e colori"), 263)


            ' Every option button gets "S" as its last argument; each filter has a Tutti and an
            ' Alcuni button, and only accounts and articles also have a Selezione button.
            Me.optContoTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789104206454692, "Tutti (Clienti/Fornitori)"), "S")
            Me.optContoSelezione.NTSSetParam(oMenu, oApp.Tr(Me, 128789104309110942, "Selezione (Clienti/Fornitori)"), "S")
            Me.optContoAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789104628954692, "Alcuni (Clienti/Fornitori)"), "S")

            Me.optArticoloTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789104919423442, "Tutti (Articoli)"), "S")
            Me.optArticoloSelezione.NTSSetParam(oMenu, oApp.Tr(Me, 128789104941610942, "Selezione (Articoli)"), "S")
            Me.optArticoloAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789104968329692, "Alcuni (Articoli)"), "S")

            Me.optDatordTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789105361610942, "Qualsiasi (Data di emissione Ordini/Impegni))"), "S")
            Me.optDatordAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789105382392192, "Alcune (Data di emissione Ordini/Impegni)"), "S")

            Me.optDatconsTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789105934110942, "Qualsiasi (Data di consegna righe))"), "S")
            Me.optDatconsAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789105956142192, "Alcune (Data di consegna righe)"), "S")

            Me.optTipoBFTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789106404892192, "Tutti (Tipo Bolla/Fattura))"), "S")
            Me.optTipoBFAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789106430360942, "Alcuni (Tipo Bolla/Fattura)"), "S")

            Me.optMagazTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789106805048442, "Tutti (Magazzini))"), "S")
            Me.optMagazAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789106826142192, "Alcuni (Magazzini)"), "S")

            Me.optNumordTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128789107384110942, "Tutti (Numero Ordini/Impegni))"), "S")
            Me.optNumordAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 128789107404892192, "Alcuni (Numero Ordini/Impegni)"), "S")


            'taglia e colore
            Me.optAnnoStagioneTutti.NTSSetParam(oMenu, oApp.Tr(Me, 130246838853726492, "Tutti (Anno Stagione))"), "S")
            Me.optAnnoStagioneAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 130246839365611320, "Alcuni (Anno Stagione))"), "S")
            Me.optCodiceStagioneTutti.NTSSetParam(oMenu, oApp.Tr(Me, 130246839090137281, "Tutti (Codice Stagione))"), "S")
            Me.optCodiceStagioneAlcuni.NTSSetParam(oMenu, oApp.Tr(Me, 130246839582802990, "Alcuni (Codice Stagione))"), "S")

            ' Unlike the option buttons, the two checkboxes receive both "S" and "N".
            Me.ckImpConfermati.NTSSetParam(oMenu, oApp.Tr(Me, 128789108425048442, "Impegni confermate"), "S", "N")
            Me.ckRigConfermate.NTSSetParam(oMenu, oApp.Tr(Me, 128789107996454692, "Righe confermate"), "S", "N")


            ' NTSScriptExec runs only after every control above has its parameters, and an
            ' exception it raises is handled by the same Catch.
            NTSScriptExec(sNomeMetodo, Me, Nothing)
        Catch ex As Exception
            ' Any exception in the setup goes to GestError together with this form, oApp.InfoError
            ' and oApp.ErrorLogFile.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub


    Public Overridable Sub InitEntity(ByRef cleGnof As CLEORGNOF)
        ' oCleGnof is assigned first because both handler lines act on the field, not on the
        ' parameter.
        Me.oCleGnof = cleGnof
        ' Removing before adding keeps a single subscription when InitEntity is called again with
        ' the same entity, since RemoveHandler on a handler not yet attached does nothing.
        RemoveHandler oCleGnof.RemoteEvent, AddressOf GestisciEventiEntity
        AddHandler oCleGnof.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub
End Class
