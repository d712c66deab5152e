' Declares, as public WithEvents fields, the grid columns, buttons and panel of the FRMREGSRE
' form, which derives from SytaVan.FRM__CHIL. No field has an initializer, so each one holds
' Nothing until an instance is assigned to it. In Visual Basic, assigning a WithEvents field
' attaches any Handles-bound handlers, and assigning a new instance moves them to that instance.
' Because the fields are Public, code outside the class can also read them or assign new
' instances.
Partial Class FRMREGSRE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' WithEvents lets handlers in the other part of this partial class bind to these fields with
    ''' Handles clauses. Renaming or removing a field breaks every such clause.
    ''' </summary>
    Public WithEvents ec_codrepr1out As NTSGridColumn
    ''' <summary>
    ''' The six ec_codrepr columns follow one numbered pattern, so a handler meant for all of them
    ''' must list each field in its Handles clause.
    ''' </summary>
    Public WithEvents ec_codrepr2out As NTSGridColumn
    Public WithEvents ec_codrepr3out As NTSGridColumn
    Public WithEvents ec_codrepr4out As NTSGridColumn
    Public WithEvents ec_codrepr5out As NTSGridColumn
    Public WithEvents ec_codrepr6out As NTSGridColumn

    Public WithEvents ec_flprzmod As NTSGridColumn
    Public WithEvents ec_flsc1mod As NTSGridColumn
    Public WithEvents ec_flsc2mod As NTSGridColumn
    Public WithEvents ec_flsc3mod As NTSGridColumn
    Public WithEvents ec_flsc4mod As NTSGridColumn
    Public WithEvents ec_flsc5mod As NTSGridColumn
    Public WithEvents ec_flsc6mod As NTSGridColumn
    Public WithEvents ec_flprov1mod As NTSGridColumn
    Public WithEvents ec_flprov2mod As NTSGridColumn
    Public WithEvents cmdApriCassetto As NTSButton
    ''' <summary>
    ''' The fifteen cmdBar2xx buttons are declared out of numeric order; declaration order has no
    ''' effect on event binding.
    ''' </summary>
    Public WithEvents cmdBar215 As NTSButton
    Public WithEvents cmdBar201 As NTSButton
    Public WithEvents cmdBar209 As NTSButton
    Public WithEvents cmdBar202 As NTSButton
    Public WithEvents cmdBar214 As NTSButton
    Public WithEvents cmdBar203 As NTSButton
    Public WithEvents cmdBar208 As NTSButton
    Public WithEvents cmdBar204 As NTSButton
    Public WithEvents cmdBar213 As NTSButton
    Public WithEvents cmdBar210 As NTSButton
    Public WithEvents cmdBar207 As NTSButton
    Public WithEvents cmdBar205 As NTSButton
    Public WithEvents cmdBar212 As NTSButton
    Public WithEvents cmdBar211 As NTSButton
    Public WithEvents cmdBar206 As NTSButton
    ''' <summary>
    ''' This set of fifteen uses the same suffixes, 01 to 15, as the cmdBar2xx set, so each name
    ''' differs from its counterpart only in the leading digit.
    ''' </summary>
    Public WithEvents cmdBar115 As NTSButton
    Public WithEvents cmdBar101 As NTSButton
    Public WithEvents cmdBar109 As NTSButton
    Public WithEvents cmdBar102 As NTSButton
    Public WithEvents cmdBar114 As NTSButton
    Public WithEvents cmdBar103 As NTSButton
    Public WithEvents cmdBar108 As NTSButton
    Public WithEvents cmdBar104 As NTSButton
    Public WithEvents cmdBar113 As NTSButton
    Public WithEvents cmdBar110 As NTSButton
    Public WithEvents cmdBar107 As NTSButton
    Public WithEvents cmdBar105 As NTSButton
    Public WithEvents cmdBar112 As NTSButton
    Public WithEvents cmdBar111 As NTSButton
    Public WithEvents cmdBar106 As NTSButton
    ''' <summary>
    ''' There are ten cmdFunc buttons, numbered 01 to 10, again declared out of numeric order.
    ''' </summary>
    Public WithEvents cmdFunc07 As NTSButton
    Public WithEvents cmdFunc06 As NTSButton
    Public WithEvents cmdFunc10 As NTSButton
    Public WithEvents cmdFunc05 As NTSButton
    Public WithEvents cmdFunc09 As NTSButton
    Public WithEvents cmdFunc03 As NTSButton
    Public WithEvents cmdFunc04 As NTSButton
    Public WithEvents cmdFunc08 As NTSButton
    Public WithEvents cmdFunc02 As NTSButton
    Public WithEvents cmdFunc01 As NTSButton
    ''' <summary>
    ''' ec_salcon is declared after the buttons, but declaration order does not set the column's
    ''' position in any grid.
    ''' </summary>
    Public WithEvents ec_salcon As NTSGridColumn
    ''' <summary>
    ''' Keypad digits 1 to 7, plus cmdRX, the uppercase key and the abbuono key.
    ''' </summary>
    Public WithEvents pnRegistratore As NTSPanel
    ''' <summary>
    ''' Declaring these ten buttons after pnRegistratore does not make them its children, since a
    ''' field declaration sets no parent control.
    ''' </summary>
    Public WithEvents cmdR1 As NTSButton
    Public WithEvents cmdR2 As NTSButton
    Public WithEvents cmdR3 As NTSButton
    Public WithEvents cmdR4 As NTSButton
    Public WithEvents cmdRX As NTSButton
    Public WithEvents cmdR5 As NTSButton
    Public WithEvents cmdRMagg As NTSButton
    Public WithEvents cmdR6 As NTSButton
    Public WithEvents cmdRAbbuono As NTSButton
    Public WithEvents cmdR7 As NTSButton
End Class
