Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms

Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DATI
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STD


Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Variabili"


#End Region

    Public Overridable Function SelezionaDocumentiMga() As DataTable

        Try

            IstanziaMDSend()
            'Se non è attivo MSDEND va in errore perchè in  SelezionaDocumentiMga il progetto  BE__EBOLL non è istanziato perchè in ApreIstanze non è istanziato   Se bsMod_IMD
            If Not bsModIMD Then Return Nothing

            If dttET.Rows.Count = 0 Then Return Nothing

            'Se BEMDSEND o BEMDRICE non ho bisogno di cercare documenti
            If strProgChiamante = "BEMDSEND" OrElse strProgChiamante = "BEMDRICE" Then Return Nothing
            Dim miMeth As System.Reflection.MethodInfo
            ' The method is found by reflection. If the module lacks it, the function returns
            ' Nothing.
            miMeth = oCleMdSend.GetType.GetMethod("SelezionaDocumenti")
            If Not miMeth Is Nothing Then

                Dim dr As DataRow = dttET.Rows(0)
                ' Account, date and number each go in twice as a from/to range, so only this
                ' header's own document matches. A copy is returned because Using disposes the
                ' original table.
                Using wTable As DataTable = miMeth.Invoke(oCleMdSend, {NTSCStr(dr("et_tipork")), NTSCInt(dr("et_anno")), NTSCInt(dr("et_conto")), NTSCInt(dr("et_conto")), NTSCDate(dr("et_datdoc")), NTSCDate(dr("et_datdoc")), NTSCStr(dr("et_serie")), NTSCInt(dr("et_numdoc")), NTSCInt(dr("et_numdoc")), True, Nothing})
                    Return wTable.Copy
                End Using

            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    'Routine Personalizzabile , effettua degli aggiornamenti solamente in casi speciali se es. vi devono essere aggiornamenti su piu tabelle(skemabd e manutab differenti) 
    Public Overridable Function ArchiviaOrdineMes_Pers(ByVal dtoArchiviaMes As DTOMGDOCU_ArchiviazioneMes) As Boolean
        Try
            ' By default this does nothing and reports success. Overrides add the special updates.
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
