' Sets up the child form's controls. It assigns toolbar glyph images from the application's child
' image directory. It then gives each edit control its menu object, a caption obtained through
' oApp.Tr and a numeric argument, and sets the form's starting state. InitControls runs the whole
' sequence between InitControlsBeginEndInit calls with False and then True: LoadImage first,
' InitEnviroment near the end, then the script hook of the same name. All three routines are
' Overridable, so a derived form can replace any step while InitControls keeps the order.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CLDP

Partial Public Class FRM__AEXT
	Inherits FRM__CHIL

	''' <summary>
	''' Builds each glyph path by appending a fixed file name to oApp.ChildImageDir; for a directory
	''' D the new button gets D\new.gif. Each assignment sits in its own Try, so a failure on one
	''' toolbar button keeps the earlier ones set and still lets the later ones run.
	''' </summary>
	Overridable Sub LoadImage()
           Try
               tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
           Catch Exp As Exception
           End Try
           Try
               tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
           Catch Exp As Exception
           End Try
           Try
               tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
           Catch Exp As Exception
           End Try
           Try
               tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
           Catch Exp As Exception
           End Try
           Try
               tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
           Catch Exp As Exception
           End Try
           Try
               tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
           Catch Exp As Exception
           End Try
           ' The exit glyph is the last one set; another toolbar button would need its own guarded
           ' block in this same pattern to keep failures independent.
           Try
               tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
           Catch Exp As Exception

           End Try
       End Sub

	''' <summary>
	''' Configures every control on the form in one pass. The Catch handles any exception instead of
	''' rethrowing it, so execution always reaches the closing bracket call after the Try.
	''' </summary>
	Overridable Sub InitControls()
		Dim strLastError As String

		' Opens the bracket with False. The matching call with True sits outside the Try so it
		' runs whether or not initialisation succeeded.
		InitControlsBeginEndInit(Me, False)

		Try
               ' Glyphs are loaded before the tooltips are set on tlbMain.
               Call LoadImage()
               tlbMain.NTSSetToolTip()

               ' Each edit control gets the same three inputs: oMenu, a caption from oApp.Tr
               ' called with the form, a numeric key and a default text, and a third numeric
               ' argument. That argument is 30 for the check, combo, date, descriptive,
               ' extended-description, help-value, memo, numeric and type fields. It is 15 for the
               ' six tab descriptions and 255 for the three mbTb help controls.
               Me.edTb_check1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751059062500, "Campo check 1"), 30)
               Me.edTb_check10.NTSSetParam(oMenu, oApp.Tr(Me, 128492751057812500, "Campo check 10"), 30)
               Me.edTb_check2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751058437500, "Campo check 2"), 30)
               Me.edTb_check3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751058750000, "Campo check 3"), 30)
               Me.edTb_check4.NTSSetParam(oMenu, oApp.Tr(Me, 128492751058125000, "Campo check 4"), 30)
               Me.edTb_check5.NTSSetParam(oMenu, oApp.Tr(Me, 128492751057968750, "Campo check 5"), 30)
               Me.edTb_check6.NTSSetParam(oMenu, oApp.Tr(Me, 128492751059218750, "Campo check 6"), 30)
               Me.edTb_check7.NTSSetParam(oMenu, oApp.Tr(Me, 128492751058906250, "Campo check 7"), 30)
               Me.edTb_check8.NTSSetParam(oMenu, oApp.Tr(Me, 128492751058281250, "Campo check 8"), 30)
               Me.edTb_check9.NTSSetParam(oMenu, oApp.Tr(Me, 128492751058593750, "Campo check 9"), 30)
               Me.edTb_combo1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751064843750, "Campo combo 1"), 30)
               Me.edTb_combo2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751064531250, "Campo combo 2"), 30)
               Me.edTb_combo3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751069843750, "Campo combo 3"), 30)
               Me.edTb_data1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751054218750, "Campo data 1"), 30)
               Me.edTb_data2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751053281250, "Campo data 2"), 30)
               Me.edTb_data3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751052812500, "Campo data 3"), 30)
               Me.edTb_data4.NTSSetParam(oMenu, oApp.Tr(Me, 128492751053906250, "Campo data 4"), 30)
               Me.edTb_data5.NTSSetParam(oMenu, oApp.Tr(Me, 128492751052968750, "Campo data 5"), 30)
               Me.edTb_descr1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751054843750, "Campo descrittivo 1"), 30)
               Me.edTb_descr10.NTSSetParam(oMenu, oApp.Tr(Me, 128492751053125000, "Campo descrittivo 10"), 30)
               Me.edTb_descr2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751054062500, "Campo descrittivo 2"), 30)
               Me.edTb_descr3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751054531250, "Campo descrittivo 3"), 30)
               Me.edTb_descr4.NTSSetParam(oMenu, oApp.Tr(Me, 128492751053593750, "Campo descrittivo 4"), 30)
               Me.edTb_descr5.NTSSetParam(oMenu, oApp.Tr(Me, 128492751053437500, "Campo descrittivo 5"), 30)
               Me.edTb_descr6.NTSSetParam(oMenu, oApp.Tr(Me, 128492751055000000, "Campo descrittivo 6"), 30)
               Me.edTb_descr7.NTSSetParam(oMenu, oApp.Tr(Me, 128492751054687500, "Campo descrittivo 7"), 30)
               Me.edTb_descr8.NTSSetParam(oMenu, oApp.Tr(Me, 128492751053750000, "Campo descrittivo 8"), 30)
               Me.edTb_descr9.NTSSetParam(oMenu, oApp.Tr(Me, 128492751054375000, "Campo descrittivo 9"), 30)
               Me.edTb_desext1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751056093750, "Descrizione estesa 1"), 30)
               Me.edTb_desext2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751055625000, "Descrizione estesa 2"), 30)
               Me.edTb_desext3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751055468750, "Descrizione estesa 3"), 30)
               ' The six tab description controls are the only ones given 15 as the third
               ' argument.
               Me.edTb_destab1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751050000000, "Descrizione Tab 1"), 15)
               Me.edTb_destab2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751055156250, "Descrizione Tab 2"), 15)
               Me.edTb_destab3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751063593750, "Descrizione Tab 3"), 15)
               Me.edTb_destab4.NTSSetParam(oMenu, oApp.Tr(Me, 128492751063750000, "Descrizione Tab 4"), 15)
               Me.edTb_destab5.NTSSetParam(oMenu, oApp.Tr(Me, 128492751063906250, "Descrizione Tab 5"), 15)
               Me.edTb_destab6.NTSSetParam(oMenu, oApp.Tr(Me, 128492751059531250, "Descrizione Tab 6"), 15)
               ' The helpcom groups hold 10, 5 and 20 value-description controls respectively.
               ' Their default texts repeat across groups, but every call passes a different key
               ' to oApp.Tr.
               Me.edTb_helpcom1_A.NTSSetParam(oMenu, oApp.Tr(Me, 128492751069375000, "Descr. valore 1"), 30)
               Me.edTb_helpcom1_B.NTSSetParam(oMenu, oApp.Tr(Me, 128492751068437500, "Descr. valore 2"), 30)
               Me.edTb_helpcom1_C.NTSSetParam(oMenu, oApp.Tr(Me, 128492751068906250, "Descr. valore 3"), 30)
               Me.edTb_helpcom1_D.NTSSetParam(oMenu, oApp.Tr(Me, 128492751067968750, "Descr. valore 4"), 30)
               Me.edTb_helpcom1_E.NTSSetParam(oMenu, oApp.Tr(Me, 128492751067812500, "Descr. valore 5"), 30)
               Me.edTb_helpcom1_F.NTSSetParam(oMenu, oApp.Tr(Me, 128492751069687500, "Descr. valore 6"), 30)
               Me.edTb_helpcom1_G.NTSSetParam(oMenu, oApp.Tr(Me, 128492751069218750, "Descr. valore 7"), 30)
               Me.edTb_helpcom1_H.NTSSetParam(oMenu, oApp.Tr(Me, 128492751068281250, "Descr. valore 8"), 30)
               Me.edTb_helpcom1_I.NTSSetParam(oMenu, oApp.Tr(Me, 128492751068750000, "Descr. valore 9"), 30)
               Me.edTb_helpcom1_L.NTSSetParam(oMenu, oApp.Tr(Me, 128492751067500000, "Descr. valore 10"), 30)
               Me.edTb_helpcom2_A.NTSSetParam(oMenu, oApp.Tr(Me, 128492751069062500, "Descr. valore 1"), 30)
               Me.edTb_helpcom2_B.NTSSetParam(oMenu, oApp.Tr(Me, 128492751068125000, "Descr. valore 2"), 30)
               Me.edTb_helpcom2_C.NTSSetParam(oMenu, oApp.Tr(Me, 128492751068593750, "Descr. valore 3"), 30)
               Me.edTb_helpcom2_D.NTSSetParam(oMenu, oApp.Tr(Me, 128492751067656250, "Descr. valore 4"), 30)
               Me.edTb_helpcom2_E.NTSSetParam(oMenu, oApp.Tr(Me, 128492751067343750, "Descr. valore 5"), 30)
               Me.edTb_helpcom3_A.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075937500, "Descr. valore 1"), 30)
               Me.edTb_helpcom3_B.NTSSetParam(oMenu, oApp.Tr(Me, 128492751074687500, "Descr. valore 2"), 30)
               Me.edTb_helpcom3_C.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075312500, "Descr. valore 3"), 30)
               Me.edTb_helpcom3_D.NTSSetParam(oMenu, oApp.Tr(Me, 128492751074062500, "Descr. valore 4"), 30)
               Me.edTb_helpcom3_E.NTSSetParam(oMenu, oApp.Tr(Me, 128492751073593750, "Descr. valore 5"), 30)
               Me.edTb_helpcom3_F.NTSSetParam(oMenu, oApp.Tr(Me, 128492751076093750, "Descr. valore 6"), 30)
               Me.edTb_helpcom3_G.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075468750, "Descr. valore 7"), 30)
               Me.edTb_helpcom3_H.NTSSetParam(oMenu, oApp.Tr(Me, 128492751074218750, "Descr. valore 8"), 30)
               Me.edTb_helpcom3_I.NTSSetParam(oMenu, oApp.Tr(Me, 128492751074843750, "Descr. valore 9"), 30)
               Me.edTb_helpcom3_L.NTSSetParam(oMenu, oApp.Tr(Me, 128492751073437500, "Descr. valore 10"), 30)
               Me.edTb_helpcom3_M.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075625000, "Descr. valore 11"), 30)
               Me.edTb_helpcom3_N.NTSSetParam(oMenu, oApp.Tr(Me, 128492751074375000, "Descr. valore 12"), 30)
               Me.edTb_helpcom3_O.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075000000, "Descr. valore 13"), 30)
               Me.edTb_helpcom3_P.NTSSetParam(oMenu, oApp.Tr(Me, 128492751073750000, "Descr. valore 14"), 30)
               Me.edTb_helpcom3_Q.NTSSetParam(oMenu, oApp.Tr(Me, 128492751073281250, "Descr. valore 15"), 30)
               Me.edTb_helpcom3_R.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075781250, "Descr. valore 16"), 30)
               Me.edTb_helpcom3_S.NTSSetParam(oMenu, oApp.Tr(Me, 128492751075156250, "Descr. valore 17"), 30)
               Me.edTb_helpcom3_T.NTSSetParam(oMenu, oApp.Tr(Me, 128492751073906250, "Descr. valore 18"), 30)
               Me.edTb_helpcom3_U.NTSSetParam(oMenu, oApp.Tr(Me, 128492751074531250, "Descr. valore 19"), 30)
               Me.edTb_helpcom3_V.NTSSetParam(oMenu, oApp.Tr(Me, 128492751072812500, "Descr. valore 20"), 30)
               Me.edTb_memo1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751063125000, "Campo memo 1"), 30)
               Me.edTb_memo2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062656250, "Campo memo 2"), 30)
               Me.edTb_num1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751063281250, "Campo numerico 1"), 30)
               Me.edTb_num10.NTSSetParam(oMenu, oApp.Tr(Me, 128492751061718750, "Campo numerico 10"), 30)
               Me.edTb_num2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062343750, "Campo numerico 2"), 30)
               Me.edTb_num3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062812500, "Campo numerico 3"), 30)
               Me.edTb_num4.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062031250, "Campo numerico 4"), 30)
               Me.edTb_num5.NTSSetParam(oMenu, oApp.Tr(Me, 128492751061875000, "Campo numerico 5"), 30)
               Me.edTb_num6.NTSSetParam(oMenu, oApp.Tr(Me, 128492751063437500, "Campo numerico 6"), 30)
               Me.edTb_num7.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062968750, "Campo numerico 7"), 30)
               Me.edTb_num8.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062187500, "Campo numerico 8"), 30)
               Me.edTb_num9.NTSSetParam(oMenu, oApp.Tr(Me, 128492751062500000, "Campo numerico 9"), 30)
               Me.edTb_tipo1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751049843750, "Tipo da un carattere 1"), 30)
               Me.edTb_tipo2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751049375000, "Tipo da un carattere 2"), 30)
               Me.edTb_tipo3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751048750000, "Tipo da un carattere 3"), 30)
               ' The three mbTb controls take 255 as their third argument, the largest value used
               ' in this routine.
               Me.mbTb_helptipo1.NTSSetParam(oMenu, oApp.Tr(Me, 128492751048281250, "Help tipo da un carattere 1"), 255)
               Me.mbTb_helptipo2.NTSSetParam(oMenu, oApp.Tr(Me, 128492751047812500, "Help tipo da un carattere 2"), 255)
               Me.mbTb_helptipo3.NTSSetParam(oMenu, oApp.Tr(Me, 128492751047343750, "Help tipo da un carattere 3"), 255)

               ' InitEnviroment runs only after every control has its parameters, and the script
               ' hook follows it, so both act on an already configured form.
               Call InitEnviroment()
               ' NTSScriptExec receives the routine name, the form and Nothing. Because it runs
               ' last inside the Try, an exception it raises is reported through GestError like
               ' any other.
               Call Me.NTSScriptExec("InitControls", Me, Nothing)

           Catch ex As Exception
               ' GestError receives the exception, the form, an empty string, oApp.InfoError,
               ' oApp.ErrorLogFile and True, and its return value lands in strLastError.
               ' Statements after the failing one inside the Try are skipped, so an early failure
               ' leaves the later controls without their parameters.
               strLastError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
           End Try

           ' Closes the bracket opened with False above, after both the success path and the error
           ' path.
           InitControlsBeginEndInit(Me, True)
       End Sub

	''' <summary>
	''' Sets the form's starting state by calling SetStato with 0 and setting charTipork to the
	''' character C. InitControls calls this once, after all controls are parameterised, so a
	''' derived form that overrides it should keep both steps or supply its own equivalents.
	''' </summary>
	Overridable Sub InitEnviroment()
		SetStato(0)

           ' The c suffix makes this a Char literal, so the field receives a Char rather than a
           ' one-character String.
           charTipork = "C"c
	End Sub
End Class
