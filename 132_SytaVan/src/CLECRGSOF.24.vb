Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Linq

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLN


Partial Public Class CLECRGSOF
	Inherits CLE__BASN
	
	'TRANSAZIONE ENTITà CONDIZIONI COMMERCIALI
	'Storico delle condizioni commerciali
	
	'Dal db

    'Gestiti direttamente dalla transazione


    ''' <summary>
    ''' Builds a new NTSPromozioni on each call and hands it this offer's promotion and gift tables
    ''' plus the settings below. If an error is reported through the remote event instead of thrown,
    ''' the partly filled object, or Nothing, is still returned.
    ''' </summary>
    Public Overridable Function PreparaParametriPromozioni() As NTSPromozioni

        Dim objNTSPromozioni As NTSPromozioni = Nothing

        Try
            objNTSPromozioni = IstanziaNTSPromozioni()

            With objNTSPromozioni

                'tabelle temporanee caricate delle promozioni/omaggio inserite
                .dttPromo = dttPromozioni
                .dsPromoOmaggi = dsPromozioniOmaggi
                .dttEc = dttEC
                .dttEt = dttET
                .dttOmaggi = dttOmaggi

                .Parametri.strDitta = strDittaCorrente
                .Parametri.bDaOfferta = True
                .Parametri.strCodRepc = " "
                '2521 passaggio parametri omaggi
                .Parametri.strPromoNoStornoResi = strPromoNoStornoResi

                .Parametri.nPeacIvainc = nPeacIvainc

                'Parametri dalla configurazione
                .Parametri.strStampaRigaOmaggi = strStampaRigaOmaggi
                .Parametri.lCodivaOmaggi = lCodivaOmaggi
                '2521 passaggio parametri omaggi
                .Parametri.strOmaggiDesel = strOmaggiDesel
                .Parametri.lCausaleScontiPiede = lCausaleScontiPiede
                .Parametri.bMovimQtaLotti = bMovimQtaLotti    'gestione lotti
                .Parametri.nIncremContatoreRiga = nIncremContatoreRiga 'contatore riga

            End With

        Catch objEx As Exception

            'No gestione errori: return del messaggio dell'errore
            If GestErrorCallThrow() Then
                ' The mode decides the flow: when errors are thrown the caller gets an
                ' NTSException, otherwise execution carries on after End Try.
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

        PreparaParametriPromozioni = objNTSPromozioni

    End Function


    ''' <summary>
    ''' Reperisce gli estremi della promozione e ricalcola gli sconti se la promozione non prevede 
    ''' lo storno degli sconti in automatico
    ''' </summary>
    Public Overridable Sub RicalcolaScontiSeAnnullaPromozione(ByVal dtrEc As DataRow, ByVal lPromoAnnullata As Integer)

        Dim dtrPromo() As DataRow

        Try

            'Reperisce la testata della promo da annullare
            dtrPromo = dttPromozioni.Select("tb_codrepr = " & lPromoAnnullata)

            'Controllo sull'esistenza delle testate delle promo
            If dtrPromo.Length = 0 Then Exit Sub

            ' Only the first header with the cancelled code is read. With no match, the method
            ' exits without recalculating.
            With dtrPromo(0)

                'Controllo sul flag "NO STORNO SCONTI" (vedi tabella repc)
                If NTSCStr(.Item("tb_flnosconti")) = "N" Then

                    'Se lo storno sconti non è selezionato, controllo 
                    'che necessita un ricalcolo degli sconti
                    If NTSCStr(.Item("tb_tipopr")) <> "P" Then Exit Sub

                    'Se è una promozione prezzi effettua ricalcolo perchè
                    'altrimenti sulle condizioni non vengono più azzerati gli
                    'sconti come in origine perchè la promo è a PREZZO BLOCCATO

                    'Se non gestisce scaglioni
                    If (NTSCDec(.Item("tb_scont1")) +
                        NTSCDec(.Item("tb_scont2")) +
                        NTSCDec(.Item("tb_scont3")) +
                        NTSCDec(.Item("tb_scont4")) +
                        NTSCDec(.Item("tb_scont5")) +
                        NTSCDec(.Item("tb_scont6"))) <> 0 OrElse
                        NTSCStr(.Item("tb_flnosconti")) <> "N" Then

                        ' A price promotion with any discount of its own keeps its line as it is.
                        ' For example, tb_scont1 = 5 and the rest 0 gives a sum of 5, so it exits
                        ' here. Recalculation goes on only when tb_flnosconti is not "N", or when
                        ' it is "N", the type is "P" and all six discounts are 0.
                        Exit Sub

                    End If

                End If

            End With

            'Reperimento della riga di testate delle promozioni appena inserite
            'relativa al codice articolo e sconto articolo
            If GetMemDttArti(dtrEc.Item("ec_codart").ToString).Rows.Count = 0 Then Exit Sub

            'Imposta provvisoriamente a True il controllo sulla validazione del codice articolo 
            'che serve per ricalcolare gli sconti promozionali
            bInValidazCodart = True

            'Effettua il ricalcolo degli sconti impostando a false il controllo sulle promozioni
            'perchè nel caso in cui ci siano PROMOZIONI SODDISFATTE non solo quelle inserite le devo
            'riprende in considerazione.
            SettaCondCommerciali(False, True, dtrEc, NTSCInt(dttArti.Rows(0).Item("ar_clascon")), nClscan)

            'Ripristina la variabile
            bInValidazCodart = False

        Catch objEx As Exception

            'No gestione errori: return del messaggio dell'errore
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub


    ''' <summary>
    ''' The cast throws if oCleComm is not a CLELBMENU, and that error is reported like any other.
    ''' If PreparaParametriPromozioni reported its error through the event, Nothing is passed on
    ''' here.
    ''' </summary>
    Public Overridable Sub AggiungiArticoliOmaggio()

        Dim objNTSPromozioni As NTSPromozioni

        Try

            objNTSPromozioni = PreparaParametriPromozioni()

            CType(oCleComm, CLELBMENU).AggiungiArticoliOmaggio(objNTSPromozioni)

        Catch objEx As Exception

            'No gestione errori: return del messaggio dell'errore
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub


End Class
