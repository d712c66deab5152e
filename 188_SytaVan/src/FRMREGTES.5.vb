' Updates the promotions frame caption from the grid's current row. The row's ret_codrett value
' goes to oCleGtes, and the usage count it returns decides between a caption that names the count
' and a plain one. The file also holds a settings class whose single shared instance is wrapped by
' Synchronized.
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD.ERR_MSG
Imports SytaVan.CLN_MEX
Imports DevExpress

Partial Public Class FRMREGTES
    Inherits FRM__CHIL

    Public Overridable Sub CaricaUtilizzoTipoTessera()
        Try

            ' With no current row, for example an empty grid, the caption keeps its previous text.
            If grvGtes.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Dim nclienti As Integer = oCleGtes.NumeroUtilizziTipoTessera(NTSCInt(grvGtes.NTSGetCurrentDataRow.Item("ret_codrett")))
            ' A count of 0 or 1 gets the plain caption. A count of 3 gets a caption with
            ' lbRet_codrett's text and 3.
            If nclienti > 1 Then
                fmPromozioni.Text = oApp.Tr(Me, 130595929060780153, "Promozioni (|" & lbRet_codrett.Text & "| in uso su |" & nclienti & "| clienti\fornitori)")
            Else
                fmPromozioni.Text = oApp.Tr(Me, 130595929060780152, "Promozioni")
            End If


        Catch Err As Exception
            ' Failures in the lookup or caption go to GestError instead of propagating.
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class

Namespace My
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the one shared instance so that settings access from several threads
        ''' is serialized.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Every caller gets the same instance, created once when the type initializes.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace
