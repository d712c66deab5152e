' Sets up the controls of a calendar grid form before it is used. InitControls gives each grid
' column and editor a translated caption through oApp.Tr, using a numeric key and an Italian
' default text, and then sets its type and limits through the NTSSetParam family. The columns come
' in fifteen numbered indexes, each with a morning ("m") and an afternoon ("p") pair made of a
' text tt_tempo column and a numeric tt_nimp column; four time editors hold morning and afternoon
' bounds. The text columns get a fixed-width font, and a back-color field name is registered for
' each of them. Everything runs between InitControlsBeginEndInit(Me, False) and
' InitControlsBeginEndInit(Me, True), with any exception routed to GestError.
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQLSTR
Imports SytaVan.CLS_USERINFO

Partial Public Class FRMCSCAOP
    Inherits FRM__CHIL
    ''' <summary>
    ''' Overridable, so a derived form can replace or extend this setup. The closing
    ''' InitControlsBeginEndInit(Me, True) sits after the Try/Catch, so it is reached both on
    ''' success and after an exception has been handed to GestError; the begin/end bracket therefore
    ''' stays paired.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try

            ' The grid itself gets only a caption; its columns are configured one by one below.
            grvCaop.NTSSetParam(oMenu, oApp.Tr(Me, 129483890576496760, "Calendario"))
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890576653558, "codditt"), 0, True)
            ' For each numeric column the two trailing numbers are 0 and a maximum whose digit
            ' count equals the width argument before them: 999999999 has 9 digits here, and 9999
            ' has 4 digits for the tt_nimp columns.
            instid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890576810356, "instid"), "0", 9, 0, 999999999)
            tt_codorga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890576967154, "Codice"), "0", 9, 0, 999999999)
            ' The check box is given the string pair "S" and "N" as its two values, in that order.
            ckAncheNonConfermati.NTSSetParam(oMenu, oApp.Tr(Me, 130511778639616101, "Anche non confermati"), "S", "N")
            tt_desorga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890577123952, "Nome operatore"), 0, True)
            tt_tempo01m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890577280750, "T. g 1 AM"), 0, True)
            tt_nimp01m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890577437548, "01 m"), "0", 4, 0, 9999)
            tt_tempo01p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890577594346, "T. g 1 PM"), 0, True)
            tt_nimp01p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890577751144, "01 p"), "0", 4, 0, 9999)
            tt_tempo02m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890577907942, "T. g 2 AM"), 0, True)
            tt_nimp02m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890578064740, "02 m"), "0", 4, 0, 9999)
            tt_tempo02p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890578221538, "T. g 2 PM"), 0, True)
            tt_nimp02p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890578378336, "02 p"), "0", 4, 0, 9999)
            tt_tempo03m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890578535134, "T. g 3 AM"), 0, True)
            tt_nimp03m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890578691932, "03 m"), "0", 4, 0, 9999)
            tt_tempo03p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890578848730, "T. g 3 PM"), 0, True)
            tt_nimp03p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890579005528, "03 p"), "0", 4, 0, 9999)
            tt_tempo04m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890579162326, "T. g 4 AM"), 0, True)
            tt_nimp04m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890579319124, "04 m"), "0", 4, 0, 9999)
            tt_tempo04p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890579475922, "T. g 4 PM"), 0, True)
            tt_nimp04p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890579632720, "04 p"), "0", 4, 0, 9999)
            tt_tempo05m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890579789518, "T. g 5 AM"), 0, True)
            tt_nimp05m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890579946316, "05 m"), "0", 4, 0, 9999)
            tt_tempo05p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890580103114, "T. g 5 PM"), 0, True)
            tt_nimp05p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890580259912, "05 p"), "0", 4, 0, 9999)
            tt_tempo06m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890580416710, "T. g 6 AM"), 0, True)
            tt_nimp06m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890580573508, "06 m"), "0", 4, 0, 9999)
            tt_tempo06p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890580730306, "T. g 6 PM"), 0, True)
            tt_nimp06p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890580887104, "06 p"), "0", 4, 0, 9999)
            tt_tempo07m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890581043902, "T. g 7 AM"), 0, True)
            tt_nimp07m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890581200700, "07 m"), "0", 4, 0, 9999)
            tt_tempo07p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890581357498, "T. g 7 PM"), 0, True)
            tt_nimp07p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890581514296, "07 p"), "0", 4, 0, 9999)
            tt_tempo08m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890581671094, "T. g 8 AM"), 0, True)
            tt_nimp08m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890581827892, "08 m"), "0", 4, 0, 9999)
            tt_tempo08p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890581984690, "T. g 8 PM"), 0, True)
            tt_nimp08p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890582141488, "08 p"), "0", 4, 0, 9999)
            tt_tempo09m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890582298286, "T. g 9 AM"), 0, True)
            tt_nimp09m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890582455084, "09 m"), "0", 4, 0, 9999)
            tt_tempo09p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890582611882, "T. g 9 PM"), 0, True)
            tt_nimp09p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890582768680, "09 p"), "0", 4, 0, 9999)
            tt_tempo10m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890582925478, "T. g 10 AM"), 0, True)
            tt_nimp10m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890583082276, "10 m"), "0", 4, 0, 9999)
            tt_tempo10p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890583239074, "T. g 10 PM"), 0, True)
            tt_nimp10p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890583395872, "10 p"), "0", 4, 0, 9999)
            tt_tempo11m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890583552670, "T. g 11 AM"), 0, True)
            tt_nimp11m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890583709468, "11 m"), "0", 4, 0, 9999)
            tt_tempo11p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890583866266, "T. g 11 PM"), 0, True)
            tt_nimp11p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890584023064, "11 p"), "0", 4, 0, 9999)
            tt_tempo12m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890584179862, "T. g 12 AM"), 0, True)
            tt_nimp12m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890584336660, "12 m"), "0", 4, 0, 9999)
            tt_tempo12p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890584493458, "T. g 12 PM"), 0, True)
            tt_nimp12p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890584650256, "12 p"), "0", 4, 0, 9999)
            tt_tempo13m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890584807054, "T. g 13 AM"), 0, True)
            tt_nimp13m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890584963852, "13 m"), "0", 4, 0, 9999)
            tt_tempo13p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890585120650, "T. g 13 PM"), 0, True)
            tt_nimp13p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890585277448, "13 p"), "0", 4, 0, 9999)
            tt_tempo14m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890585434246, "T. g 14 AM"), 0, True)
            tt_nimp14m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890585591044, "14 m"), "0", 4, 0, 9999)
            tt_tempo14p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890585747842, "T. g 14 PM"), 0, True)
            tt_nimp14p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890585904640, "14 p"), "0", 4, 0, 9999)
            tt_tempo15m.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890586061438, "T. g 15 AM"), 0, True)
            tt_nimp15m.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890586218236, "15 m"), "0", 4, 0, 9999)
            tt_tempo15p.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129483890586375034, "T. g 15 PM"), 0, True)
            tt_nimp15p.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129483890586531832, "15 p"), "0", 4, 0, 9999)
            ' All four time editors take their format from the shared oApp.FormatTempi, so the
            ' morning and afternoon bounds display times the same way. The end editors are
            ' configured before the start editors, but each call touches only its own control, so
            ' the order does not matter.
            edPomeriggiofin.NTSSetParam(oMenu, oApp.Tr(Me, 129483890592019762, "Pom fin"), oApp.FormatTempi)
            edPomeriggioini.NTSSetParam(oMenu, oApp.Tr(Me, 129483890592176560, "Pom ini"), oApp.FormatTempi)
            edMattinafin.NTSSetParam(oMenu, oApp.Tr(Me, 129483890592490156, "Mat fin"), oApp.FormatTempi)
            edMattinaini.NTSSetParam(oMenu, oApp.Tr(Me, 129483890592646954, "Mat ini"), oApp.FormatTempi)

            ' Each morning text cell gets its own Courier New 10 regular Font instance. With a
            ' fixed-width font, characters line up across rows. In a DevExpress AppearanceObject
            ' the Font is applied only when Options.UseFont is True, so every font assignment is
            ' paired with that flag.
            tt_tempo01m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo01m.AppearanceCell.Options.UseFont = True
            ' System.Drawing.Font and the unqualified Font name the same type, so the mixed
            ' spellings in this block and the next one behave identically.
            tt_tempo02m.AppearanceCell.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)
            tt_tempo02m.AppearanceCell.Options.UseFont = True
            tt_tempo03m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo03m.AppearanceCell.Options.UseFont = True
            tt_tempo04m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo04m.AppearanceCell.Options.UseFont = True
            tt_tempo05m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo05m.AppearanceCell.Options.UseFont = True
            tt_tempo06m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo06m.AppearanceCell.Options.UseFont = True
            tt_tempo07m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo07m.AppearanceCell.Options.UseFont = True
            tt_tempo08m.AppearanceCell.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)
            tt_tempo08m.AppearanceCell.Options.UseFont = True
            tt_tempo09m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo09m.AppearanceCell.Options.UseFont = True
            tt_tempo10m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo10m.AppearanceCell.Options.UseFont = True
            tt_tempo11m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo11m.AppearanceCell.Options.UseFont = True
            tt_tempo12m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo12m.AppearanceCell.Options.UseFont = True
            tt_tempo13m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo13m.AppearanceCell.Options.UseFont = True
            tt_tempo14m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo14m.AppearanceCell.Options.UseFont = True
            tt_tempo15m.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo15m.AppearanceCell.Options.UseFont = True
            ' The afternoon text columns get the same font treatment as the morning ones. The
            ' tt_nimp columns are left with the grid's default font.
            tt_tempo01p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo01p.AppearanceCell.Options.UseFont = True
            tt_tempo02p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo02p.AppearanceCell.Options.UseFont = True
            tt_tempo03p.AppearanceCell.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)
            tt_tempo03p.AppearanceCell.Options.UseFont = True
            tt_tempo04p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo04p.AppearanceCell.Options.UseFont = True
            tt_tempo05p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo05p.AppearanceCell.Options.UseFont = True
            tt_tempo06p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo06p.AppearanceCell.Options.UseFont = True
            tt_tempo07p.AppearanceCell.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)
            tt_tempo07p.AppearanceCell.Options.UseFont = True
            tt_tempo08p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo08p.AppearanceCell.Options.UseFont = True
            tt_tempo09p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo09p.AppearanceCell.Options.UseFont = True
            tt_tempo10p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo10p.AppearanceCell.Options.UseFont = True
            tt_tempo11p.AppearanceCell.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)
            tt_tempo11p.AppearanceCell.Options.UseFont = True
            tt_tempo12p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo12p.AppearanceCell.Options.UseFont = True
            tt_tempo13p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo13p.AppearanceCell.Options.UseFont = True
            tt_tempo14p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo14p.AppearanceCell.Options.UseFont = True
            tt_tempo15p.AppearanceCell.Font = New Font("Courier New", 10, FontStyle.Regular)
            tt_tempo15p.AppearanceCell.Options.UseFont = True

            ' Builds one back-color field name for each morning and afternoon text column, 30
            ' names in all. The index is zero-padded to two digits by prefixing "0" and keeping
            ' the rightmost two characters: therow = 7 gives "07" and then
            ' "backcolor_tt_tempo07m"; therow = 12 gives "012", and Right keeps "12". The result
            ' matches the tt_tempoNN column numbering above.
            For therow As Integer = 1 To 15
                grvCaop.AddColumnBackColor("backcolor_tt_tempo" & Strings.Right("0" & therow.ToString, 2) & "m")
                grvCaop.AddColumnBackColor("backcolor_tt_tempo" & Strings.Right("0" & therow.ToString, 2) & "p")
            Next

            ' The grid is left disabled and with row insertion off when setup ends, so a user
            ' cannot edit it or add rows until other code changes these settings.
            grvCaop.Enabled = False
            grvCaop.NTSAllowInsert = False
            ' The script hook runs after all the standard setup, so anything the "InitControls"
            ' script changes takes precedence over the settings made above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Any exception from the setup is caught here and passed to GestError together with
            ' the form, oApp.InfoError and oApp.ErrorLogFile. After that, execution continues to
            ' the closing init call.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' Closes the bracket opened by InitControlsBeginEndInit(Me, False) at the start of the
        ' method.
        InitControlsBeginEndInit(Me, True)
    End Sub

End Class
