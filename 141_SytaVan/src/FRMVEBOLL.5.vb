' Lets another form drive this document form through string commands handled by ChiediAChild. The
' ApriDoc command fills the key fields, opens the document and checks that the header row loaded
' into dsBoll matches the requested key.
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.TextEditController

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE_CODI
Imports SytaVan.CLE_CLFO


Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region "Dichiarazioni"
    ''' <summary>
    ''' After Apri, row 0 of its "TESTA" table holds the header of the opened document.
    ''' </summary>
    Public dsBoll As DataSet
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Returns "" for unknown commands, for commands with no result, and after an error handled by
    ''' GestErr.
    ''' </summary>
    Public Overrides Function ChiediAChild(ByVal strAsk As String, ByVal strParams As String) As String
        ' Saved so that the Finally block restores it after ApriDoc may clear it.
        Dim old_bSalvaAncheSeNonModificato As Boolean = oCleBoll.bSalvaAncheSeNonModificato

        Try

            Select Case strAsk
                Case "SetCallFromFdin"
                    oCleBoll.bCallFromFdin = CBool(strParams)

                Case "ApriDoc"
                    ' Element 0 is ignored. For "x;B;24;A;15" the keys are type B, year 24, series
                    ' A and number 15.
                    Dim aParams As String() = strParams.Split(";"c)
                    cbTipoDoc.SelectedValue = aParams(1)
                    edAnnoDoc.Text = aParams(2)
                    edSerieDoc.Text = aParams(3)
                    edNumDoc.Text = aParams(4)
                    If aParams.Length >= 6 AndAlso aParams(5) IsNot Nothing AndAlso aParams(5) = "BSVEFDI2" Then
                        oCleBoll.bSalvaAncheSeNonModificato = False
                    End If
                    oCleBoll.bRiapriDocSuSalva = 0
                    Apri()

                    Dim oRow As DataRow
                    oRow = dsBoll.Tables("TESTA").Rows(0)

                    ' If a different document is loaded, or none, the caller gets "CANCEL".
                    If NTSCStr(oRow("et_tipork")) = aParams(1) AndAlso _
                       NTSCInt(oRow("et_anno")) = NTSCInt(aParams(2)) AndAlso _
                       NTSCStr(oRow("et_serie")) = aParams(3) AndAlso _
                       NTSCInt(oRow("et_numdoc")) = NTSCInt(aParams(4)) Then
                        Return "OK"
                    Else
                        Return "CANCEL"
                    End If

                Case "RipristinaDoc"
                    Call Ripristina()

                Case "BN__WING"
                    Call AggiornaWing()

                Case "BN__WING_ARTICO_INFODOC"
                    Call grvRighe_NTSFocusedRowChanged(Me.grvRighe, Nothing)

            End Select

        Catch Err As Exception
            GestErr(Err, Me, "")
        Finally
            ' This also runs after Return "OK" or "CANCEL".
            oCleBoll.bSalvaAncheSeNonModificato = old_bSalvaAncheSeNonModificato
        End Try

        Return ""

    End Function

#End Region

End Class
