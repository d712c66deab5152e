' Builds search conditions on the organig table from the form's personnel filter fields. Each
' condition is appended as SQL text to the shared strWhereOut string, ending with a § separator;
' empty fields add nothing, and any exception goes to the standard error handler.
Partial Public Class FRMCRHLFL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Appends to strWhereOut rather than resetting it, so conditions already present are kept and
    ''' calling it twice duplicates them.
    ''' </summary>
    Public Overridable Sub AggiungiFiltriOrganig(ByVal bFiltroDitta As Boolean)
        Try
            'GESTIONE FILTRI DEFAULT
            If Me.edPersStatus.TextInt <> 0 Then strWhereOut = strWhereOut & "organig.og_codstco = " & Me.edPersStatus.Text & "§"
            If Me.edPersProv.Text <> "" Then strWhereOut = strWhereOut & "organig.og_prov LIKE " & CampoTesto(Me.edPersProv.Text, True) & "§"
            If Me.edPersCitta.Text <> "" Then strWhereOut = strWhereOut & "organig.og_citta LIKE " & CampoTesto(Me.edPersCitta.Text, True) & "§"
            If Me.edPersCAP.Text <> "" Then strWhereOut = strWhereOut & "organig.og_cap LIKE " & CampoTesto(Me.edPersCAP.Text, True) & "§"

            ' Spaces are stripped from both input and stored values, so "055 123" matches a stored
            ' "055123". Either the company or the personal column may match, and the parentheses
            ' keep the OR together as one condition.
            If Me.edPersFax.Text <> "" Then strWhereOut = strWhereOut & "(REPLACE(organig.og_fax, ' ','') LIKE " & CampoTesto(Me.edPersFax.Text.Replace(" ", ""), True) & " OR REPLACE(organig.og_faxpers, ' ','') LIKE " & CampoTesto(Me.edPersFax.Text.Replace(" ", ""), True) & ")§"
            If Me.edPersEmail.Text <> "" Then strWhereOut = strWhereOut & "(REPLACE(organig.og_email, ' ','') LIKE " & CampoTesto(Me.edPersEmail.Text.Replace(" ", ""), True) & " OR REPLACE(organig.og_emailpers, ' ','') LIKE " & CampoTesto(Me.edPersEmail.Text.Replace(" ", ""), True) & ")§"
            If Me.edPersCellulare.Text <> "" Then strWhereOut = strWhereOut & "(REPLACE(organig.og_cell, ' ','') LIKE " & CampoTesto(Me.edPersCellulare.Text.Replace(" ", ""), True) & " OR REPLACE(organig.og_cellpers, ' ','') LIKE " & CampoTesto(Me.edPersCellulare.Text.Replace(" ", ""), True) & ")§"
            If Me.edPersTelefono.Text <> "" Then strWhereOut = strWhereOut & "(REPLACE(organig.og_telef, ' ','') LIKE " & CampoTesto(Me.edPersTelefono.Text.Replace(" ", ""), True) & " OR REPLACE(organig.og_telefpers, ' ','') LIKE " & CampoTesto(Me.edPersTelefono.Text.Replace(" ", ""), True) & ")§"

            If Me.edPersReparto.Text <> "" Then strWhereOut = strWhereOut & "organig.og_rep LIKE " & CampoTesto(Me.edPersReparto.Text, True) & "§"
            If Me.edPersDivisione.Text <> "" Then strWhereOut = strWhereOut & "organig.og_divis LIKE " & CampoTesto(Me.edPersDivisione.Text, True) & "§"
            If Me.edPersSede.Text <> "" Then strWhereOut = strWhereOut & "organig.og_sede LIKE " & CampoTesto(Me.edPersSede.Text, True) & "§"


            ' Cognome filters og_descont and Nome filters og_descont2.
            If Me.edPersCognome.Text <> "" Then strWhereOut = strWhereOut & "organig.og_descont LIKE " & CampoTesto(Me.edPersCognome.Text, True) & "§"
            If Me.edPersRuolo.Text <> "" Then strWhereOut = strWhereOut & "organig.og_codruaz LIKE " & CampoTesto(Me.edPersRuolo.Text, True) & "§"
            If Me.edPersNome.Text <> "" Then strWhereOut = strWhereOut & "organig.og_descont2 LIKE " & CampoTesto(Me.edPersNome.Text, True) & "§"
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
