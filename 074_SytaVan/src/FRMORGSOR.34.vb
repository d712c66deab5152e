' Adds to the child form a check, run before the caller continues, on whether the promotions tied
' to the document's contracts still need applying. It reads the promotion table, the dttEC table
' and a save flag, all held by oCleGsor. Depending on these it applies the promotions at once,
' asks the user first, or lets the caller go on.
#Region "Imports"

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__APP
Imports SytaVan.CLS__LOG
Imports SytaVan.CLS__CPAL
Imports SytaVan.CLE__CLDP
Imports SytaVan.CL__FUNC
Imports SytaVan.CLDP__MENU
Imports SytaVan.CLE__APP
Imports SytaVan.CLDP_DLG__GGEN
Imports SytaVan.CLDP_DLG__DOCU
Imports SytaVan.CLDP_DLG__IVAX
Imports SytaVan.CLDP_DLG__LGFIN
Imports SytaVan.CLDP_DLG__PKLIS
Imports SytaVan.CLDP_DLG__SELA
Imports SytaVan.CLDP_DLG__UMVE
Imports SytaVan.CLDP_DLG__CSDC
Imports SytaVan.CLDP_DLG__ARMA
Imports SytaVan.CLDP_DLG__CATE
Imports SytaVan.CLDP_DLG__COMM
Imports SytaVan.CLDP_DLG__TBCA
Imports SytaVan.CLDP_DLG__CLFO
Imports SytaVan.CLDP_DLG__DIMA
Imports SytaVan.CLDP_DLG__ARCO
Imports SytaVan.CLE__DBTB
Imports SytaVan.CLE__GEDO
Imports SytaVan.CLE__GEFI
Imports SytaVan.CLE__SYDC
Imports SytaVan.CLE__DSMO
Imports SytaVan.CLE__TNUM
Imports SytaVan.CL__DATA
Imports SytaVan.CLE__TTID
Imports SytaVan.CLE__TBCG
Imports SytaVan.CLE__GEAS
Imports SytaVan.CLE__AZFC
Imports SytaVan.CLDP_DLG__DIVI
Imports SytaVan.CLDP_DLG__ZOOM

#End Region

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region "Dichiarazioni"
#End Region

#Region "Metodi"
    Public Overridable Function RicalcoloPromozioni() As Boolean
        Dim bApplicaPromo As Boolean
        Dim sMsq As String = ""

        Try
            'verifica se esiste la promository associato al contratto ed esiste il documento
            If oCleGsor.dttPromozioni Is Nothing OrElse oCleGsor.dttPromozioni.Rows.Count = 0 OrElse oCleGsor.dttEC.Rows.Count = 0 Then
                bApplicaPromo = True
                Return bApplicaPromo
            End If

            'se sono appena stato salvato dopo il caricamento da contratto allora applico
            'automaticamnte le promozioni
            If oCleGsor.bSalvaNuovoDocApplicaPromo Then
                oCleGsor.ApplicaPromozioni()
            Else
                'verifica se esistono promo non applicate (backcome_row = -1)
                If oCleGsor.dttPromozioni.Select("backcolor_row = -1").Length = oCleGsor.dttPromozioni.Rows.Count Then
                    sMsq = oApp.Tr(Me, 130602744612769343, "Non sono state applicate le promozioni associate ai contratti presenti." & vbCrLf & "Procedere ora l'applicazione delle promozioni?")
                ElseIf oCleGsor.dttPromozioni.Select("backcolor_row = " & System.Drawing.Color.MistyRose.ToArgb).Length > 0 Then
                    'verifica se sono applicate promo in ed esiste modificato qualcosa nella riga rispetto all'ultimo caricamento dopo il
                    'calcolo delle promozioni quindi le righe da ricalcolare sono diverse da quelle della promo
                    sMsq = oApp.Tr(Me, 130602744700534334, "Sono state apportate delle modifiche al documento dopo aver calcolato le promozioni." & vbCrLf & "Procedere con il ricalcolo delle promozioni?" & vbCrLf & "NOTA: Eventuali rettifiche alle righe generate da una promozione saranno perse.")
                Else
                    bApplicaPromo = True
                    Return bApplicaPromo
                End If

                ' No skips applying but still returns True. Only Cancel stops the caller.
                Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(sMsq)
                    Case MsgBoxResult.Yes
                        oCleGsor.ApplicaPromozioni()
                    Case MsgBoxResult.Cancel
                        Return False
                End Select
            End If
            bApplicaPromo = True

        Catch ex As Exception
            ' The error is handled by GestError and the flag keeps its last value.
            Dim sErrorMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Return bApplicaPromo
    End Function
#End Region

End Class
