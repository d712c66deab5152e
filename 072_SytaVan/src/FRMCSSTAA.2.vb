Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPL
Imports SytaVan.CLS___STR
Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart3()

        '
        'fmPeriodoFatturazione
        '
        Me.fmPeriodoFatturazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPeriodoFatturazione.Location = New System.Drawing.Point(353, 25)
        Me.fmPeriodoFatturazione.Name = "fmPeriodoFatturazione"
        Me.fmPeriodoFatturazione.Size = New System.Drawing.Size(203, 87)
        Me.fmPeriodoFatturazione.TabIndex = 113
        Me.fmPeriodoFatturazione.Text = " Periodo fatturazione canone:"
        '
        'ckNnr_Periodfc5
        '
        Me.ckNnr_Periodfc5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Periodfc5.EditValue = True
        Me.ckNnr_Periodfc5.Location = New System.Drawing.Point(103, 57)
        Me.ckNnr_Periodfc5.Name = "ckNnr_Periodfc5"
        Me.ckNnr_Periodfc5.NTSCheckValue = "S"
        Me.ckNnr_Periodfc5.NTSUnCheckValue = "N"
        Me.ckNnr_Periodfc5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Periodfc5.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Periodfc5.Properties.AutoHeight = False
        Me.ckNnr_Periodfc5.Properties.Caption = "Mese"
        Me.ckNnr_Periodfc5.Size = New System.Drawing.Size(53, 19)
        Me.ckNnr_Periodfc5.TabIndex = 7
        '
        'ckNnr_Periodfc4
        '
        Me.ckNnr_Periodfc4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Periodfc4.EditValue = True
        Me.ckNnr_Periodfc4.Location = New System.Drawing.Point(103, 39)
        Me.ckNnr_Periodfc4.Name = "ckNnr_Periodfc4"
        Me.ckNnr_Periodfc4.NTSCheckValue = "S"
        Me.ckNnr_Periodfc4.NTSUnCheckValue = "N"
        Me.ckNnr_Periodfc4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Periodfc4.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Periodfc4.Properties.AutoHeight = False
        Me.ckNnr_Periodfc4.Properties.Caption = "Bimestre"
        Me.ckNnr_Periodfc4.Size = New System.Drawing.Size(68, 19)
        Me.ckNnr_Periodfc4.TabIndex = 6
        '
        'ckNnr_Periodfc3
        '
        Me.ckNnr_Periodfc3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Periodfc3.EditValue = True
        Me.ckNnr_Periodfc3.Location = New System.Drawing.Point(103, 21)
        Me.ckNnr_Periodfc3.Name = "ckNnr_Periodfc3"
        Me.ckNnr_Periodfc3.NTSCheckValue = "S"
        Me.ckNnr_Periodfc3.NTSUnCheckValue = "N"
        Me.ckNnr_Periodfc3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Periodfc3.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Periodfc3.Properties.AutoHeight = False
        Me.ckNnr_Periodfc3.Properties.Caption = "Trimestre"
        Me.ckNnr_Periodfc3.Size = New System.Drawing.Size(68, 19)
        Me.ckNnr_Periodfc3.TabIndex = 5
        '
        'ckNnr_Periodfc2
        '
        Me.ckNnr_Periodfc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Periodfc2.EditValue = True
        Me.ckNnr_Periodfc2.Location = New System.Drawing.Point(5, 59)
        Me.ckNnr_Periodfc2.Name = "ckNnr_Periodfc2"
        Me.ckNnr_Periodfc2.NTSCheckValue = "S"
        Me.ckNnr_Periodfc2.NTSUnCheckValue = "N"
        Me.ckNnr_Periodfc2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Periodfc2.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Periodfc2.Properties.AutoHeight = False
        Me.ckNnr_Periodfc2.Properties.Caption = "Quadrimestre"
        Me.ckNnr_Periodfc2.Size = New System.Drawing.Size(92, 19)
        Me.ckNnr_Periodfc2.TabIndex = 4
        '
        'ckNnr_Periodfc1
        '
        Me.ckNnr_Periodfc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Periodfc1.EditValue = True
        Me.ckNnr_Periodfc1.Location = New System.Drawing.Point(5, 41)
        Me.ckNnr_Periodfc1.Name = "ckNnr_Periodfc1"
        Me.ckNnr_Periodfc1.NTSCheckValue = "S"
        Me.ckNnr_Periodfc1.NTSUnCheckValue = "N"
        Me.ckNnr_Periodfc1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Periodfc1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Periodfc1.Properties.AutoHeight = False
        Me.ckNnr_Periodfc1.Properties.Caption = "Semestre"
        Me.ckNnr_Periodfc1.Size = New System.Drawing.Size(68, 19)
        Me.ckNnr_Periodfc1.TabIndex = 3
        '
        'ckNnr_Periodfc0
        '
        Me.ckNnr_Periodfc0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Periodfc0.EditValue = True
        Me.ckNnr_Periodfc0.Location = New System.Drawing.Point(5, 23)
        Me.ckNnr_Periodfc0.Name = "ckNnr_Periodfc0"
        Me.ckNnr_Periodfc0.NTSCheckValue = "S"
        Me.ckNnr_Periodfc0.NTSUnCheckValue = "N"
        Me.ckNnr_Periodfc0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Periodfc0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Periodfc0.Properties.AutoHeight = False
        Me.ckNnr_Periodfc0.Properties.Caption = "Anno"
        Me.ckNnr_Periodfc0.Size = New System.Drawing.Size(59, 19)
        Me.ckNnr_Periodfc0.TabIndex = 2
        '
        'fmSelezionaPeriodo
        '
        Me.fmSelezionaPeriodo.AllowDrop = True
        Me.fmSelezionaPeriodo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSelezionaPeriodo.Appearance.Options.UseBackColor = True
        Me.fmSelezionaPeriodo.Controls.Add(Me.lbNnr_Annocorr)
        Me.fmSelezionaPeriodo.Controls.Add(Me.lbNnr_Percorr)
        Me.fmSelezionaPeriodo.Controls.Add(Me.edNnr_Annocorr)
        Me.fmSelezionaPeriodo.Controls.Add(Me.edNnr_Percorr)
        Me.fmSelezionaPeriodo.Controls.Add(Me.ckNnr_SelezionaPeriodo)
        Me.fmSelezionaPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSelezionaPeriodo.Location = New System.Drawing.Point(101, 25)
        Me.fmSelezionaPeriodo.Name = "fmSelezionaPeriodo"
        Me.fmSelezionaPeriodo.Size = New System.Drawing.Size(246, 87)
        Me.fmSelezionaPeriodo.TabIndex = 112
        '
        'lbNnr_Annocorr
        '
        Me.lbNnr_Annocorr.AutoSize = True
        Me.lbNnr_Annocorr.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Annocorr.Location = New System.Drawing.Point(117, 27)
        Me.lbNnr_Annocorr.Name = "lbNnr_Annocorr"
        Me.lbNnr_Annocorr.NTSDbField = ""
        Me.lbNnr_Annocorr.Size = New System.Drawing.Size(32, 13)
        Me.lbNnr_Annocorr.TabIndex = 95
        Me.lbNnr_Annocorr.Text = "Anno"
        Me.lbNnr_Annocorr.Tooltip = ""
        Me.lbNnr_Annocorr.UseMnemonic = False
        '
        'lbNnr_Percorr
        '
        Me.lbNnr_Percorr.AutoSize = True
        Me.lbNnr_Percorr.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_Percorr.Location = New System.Drawing.Point(5, 27)
        Me.lbNnr_Percorr.Name = "lbNnr_Percorr"
        Me.lbNnr_Percorr.NTSDbField = ""
        Me.lbNnr_Percorr.Size = New System.Drawing.Size(43, 13)
        Me.lbNnr_Percorr.TabIndex = 94
        Me.lbNnr_Percorr.Text = "Periodo"
        Me.lbNnr_Percorr.Tooltip = ""
        Me.lbNnr_Percorr.UseMnemonic = False
        '
        'edNnr_Annocorr
        '
        Me.edNnr_Annocorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Annocorr.EditValue = "1900"
        Me.edNnr_Annocorr.Location = New System.Drawing.Point(155, 24)
        Me.edNnr_Annocorr.Name = "edNnr_Annocorr"
        Me.edNnr_Annocorr.NTSDbField = ""
        Me.edNnr_Annocorr.NTSFormat = "0"
        Me.edNnr_Annocorr.NTSForzaVisZoom = False
        Me.edNnr_Annocorr.NTSOldValue = "1900"
        Me.edNnr_Annocorr.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_Annocorr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_Annocorr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Annocorr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Annocorr.Properties.AutoHeight = False
        Me.edNnr_Annocorr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Annocorr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Annocorr.Size = New System.Drawing.Size(72, 20)
        Me.edNnr_Annocorr.TabIndex = 3
        Me.edNnr_Annocorr.TextDec = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.edNnr_Annocorr.TextInt = 1900
        '
        'edNnr_Percorr
        '
        Me.edNnr_Percorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_Percorr.EditValue = "1"
        Me.edNnr_Percorr.Location = New System.Drawing.Point(56, 24)
        Me.edNnr_Percorr.Name = "edNnr_Percorr"
        Me.edNnr_Percorr.NTSDbField = ""
        Me.edNnr_Percorr.NTSFormat = "0"
        Me.edNnr_Percorr.NTSForzaVisZoom = False
        Me.edNnr_Percorr.NTSOldValue = "1"
        Me.edNnr_Percorr.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_Percorr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_Percorr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_Percorr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_Percorr.Properties.AutoHeight = False
        Me.edNnr_Percorr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_Percorr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_Percorr.Size = New System.Drawing.Size(55, 20)
        Me.edNnr_Percorr.TabIndex = 2
        Me.edNnr_Percorr.TextDec = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edNnr_Percorr.TextInt = 1
        '
        'ckNnr_SelezionaPeriodo
        '
        Me.ckNnr_SelezionaPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_SelezionaPeriodo.Location = New System.Drawing.Point(5, 0)
        Me.ckNnr_SelezionaPeriodo.Name = "ckNnr_SelezionaPeriodo"
        Me.ckNnr_SelezionaPeriodo.NTSCheckValue = "S"
        Me.ckNnr_SelezionaPeriodo.NTSUnCheckValue = "N"
        Me.ckNnr_SelezionaPeriodo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_SelezionaPeriodo.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_SelezionaPeriodo.Properties.AutoHeight = False
        Me.ckNnr_SelezionaPeriodo.Properties.Caption = "Seleziona periodo/anno: "
        Me.ckNnr_SelezionaPeriodo.Size = New System.Drawing.Size(144, 19)
        Me.ckNnr_SelezionaPeriodo.TabIndex = 1
        '
        'fmStatuts4
        '
        Me.fmStatuts4.AllowDrop = True
        Me.fmStatuts4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStatuts4.Appearance.Options.UseBackColor = True
        Me.fmStatuts4.Controls.Add(Me.ckNnr_Statusp2)
        Me.fmStatuts4.Controls.Add(Me.ckNnr_Statusp1)
        Me.fmStatuts4.Controls.Add(Me.ckNnr_Statusp0)
        Me.fmStatuts4.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStatuts4.Location = New System.Drawing.Point(6, 25)
        Me.fmStatuts4.Name = "fmStatuts4"
        Me.fmStatuts4.Size = New System.Drawing.Size(85, 87)
        Me.fmStatuts4.TabIndex = 111
        Me.fmStatuts4.Text = " Status:"
        '
        'ckNnr_Statusp2
        '
        Me.ckNnr_Statusp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Statusp2.EditValue = True
        Me.ckNnr_Statusp2.Location = New System.Drawing.Point(5, 39)
        Me.ckNnr_Statusp2.Name = "ckNnr_Statusp2"
        Me.ckNnr_Statusp2.NTSCheckValue = "S"
        Me.ckNnr_Statusp2.NTSUnCheckValue = "N"
        Me.ckNnr_Statusp2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Statusp2.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Statusp2.Properties.AutoHeight = False
        Me.ckNnr_Statusp2.Properties.Caption = "Rata futura"
        Me.ckNnr_Statusp2.Size = New System.Drawing.Size(80, 19)
        Me.ckNnr_Statusp2.TabIndex = 3
        '
        'ckNnr_Statusp1
        '
        Me.ckNnr_Statusp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Statusp1.EditValue = True
        Me.ckNnr_Statusp1.Location = New System.Drawing.Point(5, 57)
        Me.ckNnr_Statusp1.Name = "ckNnr_Statusp1"
        Me.ckNnr_Statusp1.NTSCheckValue = "S"
        Me.ckNnr_Statusp1.NTSUnCheckValue = "N"
        Me.ckNnr_Statusp1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Statusp1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Statusp1.Properties.AutoHeight = False
        Me.ckNnr_Statusp1.Properties.Caption = "Chiuso"
        Me.ckNnr_Statusp1.Size = New System.Drawing.Size(59, 19)
        Me.ckNnr_Statusp1.TabIndex = 3
        '
        'ckNnr_Statusp0
        '
        Me.ckNnr_Statusp0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_Statusp0.EditValue = True
        Me.ckNnr_Statusp0.Location = New System.Drawing.Point(5, 21)
        Me.ckNnr_Statusp0.Name = "ckNnr_Statusp0"
        Me.ckNnr_Statusp0.NTSCheckValue = "S"
        Me.ckNnr_Statusp0.NTSUnCheckValue = "N"
        Me.ckNnr_Statusp0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_Statusp0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_Statusp0.Properties.AutoHeight = False
        Me.ckNnr_Statusp0.Properties.Caption = "In corso"
        Me.ckNnr_Statusp0.Size = New System.Drawing.Size(68, 19)
        Me.ckNnr_Statusp0.TabIndex = 2
        '
        'ckRinnovi
        '
        Me.ckRinnovi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRinnovi.Location = New System.Drawing.Point(6, 0)
        Me.ckRinnovi.Name = "ckRinnovi"
        Me.ckRinnovi.NTSCheckValue = "S"
        Me.ckRinnovi.NTSUnCheckValue = "N"
        Me.ckRinnovi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRinnovi.Properties.Appearance.Options.UseBackColor = True
        Me.ckRinnovi.Properties.AutoHeight = False
        Me.ckRinnovi.Properties.Caption = "Applica filtri su 'Rinnovo contratto': "
        Me.ckRinnovi.Size = New System.Drawing.Size(197, 19)
        Me.ckRinnovi.TabIndex = 0
        '
        'fmTipoContratto
        '
        Me.fmTipoContratto.AllowDrop = True
        Me.fmTipoContratto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoContratto.Appearance.Options.UseBackColor = True
        Me.fmTipoContratto.Controls.Add(Me.ckNnc_Tipocon2)
        Me.fmTipoContratto.Controls.Add(Me.ckNnc_Tipocon1)
        Me.fmTipoContratto.Controls.Add(Me.ckNnc_Tipocon0)
        Me.fmTipoContratto.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoContratto.Location = New System.Drawing.Point(576, 85)
        Me.fmTipoContratto.Name = "fmTipoContratto"
        Me.fmTipoContratto.Size = New System.Drawing.Size(182, 82)
        Me.fmTipoContratto.TabIndex = 110
        Me.fmTipoContratto.Text = "Tipo contratto:"
        '
        'ckNnc_Tipocon2
        '
        Me.ckNnc_Tipocon2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Tipocon2.EditValue = True
        Me.ckNnc_Tipocon2.Location = New System.Drawing.Point(5, 57)
        Me.ckNnc_Tipocon2.Name = "ckNnc_Tipocon2"
        Me.ckNnc_Tipocon2.NTSCheckValue = "S"
        Me.ckNnc_Tipocon2.NTSUnCheckValue = "N"
        Me.ckNnc_Tipocon2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Tipocon2.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Tipocon2.Properties.AutoHeight = False
        Me.ckNnc_Tipocon2.Properties.Caption = "Integrativo"
        Me.ckNnc_Tipocon2.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Tipocon2.TabIndex = 2
        '
        'ckNnc_Tipocon1
        '
        Me.ckNnc_Tipocon1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Tipocon1.EditValue = True
        Me.ckNnc_Tipocon1.Location = New System.Drawing.Point(5, 39)
        Me.ckNnc_Tipocon1.Name = "ckNnc_Tipocon1"
        Me.ckNnc_Tipocon1.NTSCheckValue = "S"
        Me.ckNnc_Tipocon1.NTSUnCheckValue = "N"
        Me.ckNnc_Tipocon1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Tipocon1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Tipocon1.Properties.AutoHeight = False
        Me.ckNnc_Tipocon1.Properties.Caption = "Sostitutivo/temporaneo"
        Me.ckNnc_Tipocon1.Size = New System.Drawing.Size(143, 19)
        Me.ckNnc_Tipocon1.TabIndex = 1
        '
        'ckNnc_Tipocon0
        '
        Me.ckNnc_Tipocon0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Tipocon0.EditValue = True
        Me.ckNnc_Tipocon0.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Tipocon0.Name = "ckNnc_Tipocon0"
        Me.ckNnc_Tipocon0.NTSCheckValue = "S"
        Me.ckNnc_Tipocon0.NTSUnCheckValue = "N"
        Me.ckNnc_Tipocon0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Tipocon0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Tipocon0.Properties.AutoHeight = False
        Me.ckNnc_Tipocon0.Properties.Caption = "Principale"
        Me.ckNnc_Tipocon0.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Tipocon0.TabIndex = 0
        '
        'fmStatuts3
        '
        Me.fmStatuts3.AllowDrop = True
        Me.fmStatuts3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStatuts3.Appearance.Options.UseBackColor = True
        Me.fmStatuts3.Controls.Add(Me.ckNnc_Status5)
        Me.fmStatuts3.Controls.Add(Me.ckNnc_Status3)
        Me.fmStatuts3.Controls.Add(Me.ckNnc_Status4)
        Me.fmStatuts3.Controls.Add(Me.ckNnc_Status2)
        Me.fmStatuts3.Controls.Add(Me.ckNnc_Status1)
        Me.fmStatuts3.Controls.Add(Me.ckNnc_Status0)
        Me.fmStatuts3.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStatuts3.Location = New System.Drawing.Point(576, 3)
        Me.fmStatuts3.Name = "fmStatuts3"
        Me.fmStatuts3.Size = New System.Drawing.Size(182, 80)
        Me.fmStatuts3.TabIndex = 109
        Me.fmStatuts3.Text = " Status:"
        '
        'ckNnc_Status5
        '
        Me.ckNnc_Status5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Status5.EditValue = True
        Me.ckNnc_Status5.Location = New System.Drawing.Point(102, 57)
        Me.ckNnc_Status5.Name = "ckNnc_Status5"
        Me.ckNnc_Status5.NTSCheckValue = "S"
        Me.ckNnc_Status5.NTSUnCheckValue = "N"
        Me.ckNnc_Status5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Status5.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Status5.Properties.AutoHeight = False
        Me.ckNnc_Status5.Properties.Caption = "Sostituito"
        Me.ckNnc_Status5.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Status5.TabIndex = 5
        '
        'ckNnc_Status3
        '
        Me.ckNnc_Status3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Status3.EditValue = True
        Me.ckNnc_Status3.Location = New System.Drawing.Point(102, 21)
        Me.ckNnc_Status3.Name = "ckNnc_Status3"
        Me.ckNnc_Status3.NTSCheckValue = "S"
        Me.ckNnc_Status3.NTSUnCheckValue = "N"
        Me.ckNnc_Status3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Status3.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Status3.Properties.AutoHeight = False
        Me.ckNnc_Status3.Properties.Caption = "Disdettato"
        Me.ckNnc_Status3.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Status3.TabIndex = 4
        '
        'ckNnc_Status4
        '
        Me.ckNnc_Status4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Status4.EditValue = True
        Me.ckNnc_Status4.Location = New System.Drawing.Point(102, 39)
        Me.ckNnc_Status4.Name = "ckNnc_Status4"
        Me.ckNnc_Status4.NTSCheckValue = "S"
        Me.ckNnc_Status4.NTSUnCheckValue = "N"
        Me.ckNnc_Status4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Status4.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Status4.Properties.AutoHeight = False
        Me.ckNnc_Status4.Properties.Caption = "Scaduto"
        Me.ckNnc_Status4.Size = New System.Drawing.Size(75, 19)
        Me.ckNnc_Status4.TabIndex = 3
        '
        'ckNnc_Status2
        '
        Me.ckNnc_Status2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Status2.EditValue = True
        Me.ckNnc_Status2.Location = New System.Drawing.Point(5, 57)
        Me.ckNnc_Status2.Name = "ckNnc_Status2"
        Me.ckNnc_Status2.NTSCheckValue = "S"
        Me.ckNnc_Status2.NTSUnCheckValue = "N"
        Me.ckNnc_Status2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Status2.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Status2.Properties.AutoHeight = False
        Me.ckNnc_Status2.Properties.Caption = "Sospeso"
        Me.ckNnc_Status2.Size = New System.Drawing.Size(64, 19)
        Me.ckNnc_Status2.TabIndex = 2
        '
        'ckNnc_Status1
        '
        Me.ckNnc_Status1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Status1.EditValue = True
        Me.ckNnc_Status1.Location = New System.Drawing.Point(5, 39)
        Me.ckNnc_Status1.Name = "ckNnc_Status1"
        Me.ckNnc_Status1.NTSCheckValue = "S"
        Me.ckNnc_Status1.NTSUnCheckValue = "N"
        Me.ckNnc_Status1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Status1.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Status1.Properties.AutoHeight = False
        Me.ckNnc_Status1.Properties.Caption = "In corso di att."
        Me.ckNnc_Status1.Size = New System.Drawing.Size(95, 19)
        Me.ckNnc_Status1.TabIndex = 1
        '
        'ckNnc_Status0
        '
        Me.ckNnc_Status0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnc_Status0.EditValue = True
        Me.ckNnc_Status0.Location = New System.Drawing.Point(5, 21)
        Me.ckNnc_Status0.Name = "ckNnc_Status0"
        Me.ckNnc_Status0.NTSCheckValue = "S"
        Me.ckNnc_Status0.NTSUnCheckValue = "N"
        Me.ckNnc_Status0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnc_Status0.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnc_Status0.Properties.AutoHeight = False
        Me.ckNnc_Status0.Properties.Caption = "In corso"
        Me.ckNnc_Status0.Size = New System.Drawing.Size(64, 19)
        Me.ckNnc_Status0.TabIndex = 0
        '
        'lbXx_opabitNnc
        '
        Me.lbXx_opabitNnc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opabitNnc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opabitNnc.Location = New System.Drawing.Point(297, 147)
        Me.lbXx_opabitNnc.Name = "lbXx_opabitNnc"
        Me.lbXx_opabitNnc.NTSDbField = ""
        Me.lbXx_opabitNnc.Size = New System.Drawing.Size(273, 20)
        Me.lbXx_opabitNnc.TabIndex = 108
        Me.lbXx_opabitNnc.Tooltip = ""
        Me.lbXx_opabitNnc.UseMnemonic = False
        '
        'lbNnc_Opabit
        '
        Me.lbNnc_Opabit.AutoSize = True
        Me.lbNnc_Opabit.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Opabit.Location = New System.Drawing.Point(9, 148)
        Me.lbNnc_Opabit.Name = "lbNnc_Opabit"
        Me.lbNnc_Opabit.NTSDbField = ""
        Me.lbNnc_Opabit.Size = New System.Drawing.Size(135, 13)
        Me.lbNnc_Opabit.TabIndex = 107
        Me.lbNnc_Opabit.Text = "Tecnico abituale (0 = tutti)"
        Me.lbNnc_Opabit.Tooltip = ""
        Me.lbNnc_Opabit.UseMnemonic = False
        '
        'edNnc_Opabit
        '
        Me.edNnc_Opabit.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Opabit.Location = New System.Drawing.Point(202, 147)
        Me.edNnc_Opabit.Name = "edNnc_Opabit"
        Me.edNnc_Opabit.NTSDbField = ""
        Me.edNnc_Opabit.NTSFormat = "0"
        Me.edNnc_Opabit.NTSForzaVisZoom = False
        Me.edNnc_Opabit.NTSOldValue = ""
        Me.edNnc_Opabit.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_Opabit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_Opabit.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Opabit.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Opabit.Properties.AutoHeight = False
        Me.edNnc_Opabit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Opabit.Properties.MaxLength = 65536
        Me.edNnc_Opabit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Opabit.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Opabit.TabIndex = 106
        Me.edNnc_Opabit.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edNnc_Opabit.TextInt = 0
        '
        'lbXx_codcenaNnc
        '
        Me.lbXx_codcenaNnc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcenaNnc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcenaNnc.Location = New System.Drawing.Point(297, 123)
        Me.lbXx_codcenaNnc.Name = "lbXx_codcenaNnc"
        Me.lbXx_codcenaNnc.NTSDbField = ""
        Me.lbXx_codcenaNnc.Size = New System.Drawing.Size(273, 20)
        Me.lbXx_codcenaNnc.TabIndex = 105
        Me.lbXx_codcenaNnc.Tooltip = ""
        Me.lbXx_codcenaNnc.UseMnemonic = False
        '
        'lbNnc_Codcena
        '
        Me.lbNnc_Codcena.AutoSize = True
        Me.lbNnc_Codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Codcena.Location = New System.Drawing.Point(9, 126)
        Me.lbNnc_Codcena.Name = "lbNnc_Codcena"
        Me.lbNnc_Codcena.NTSDbField = ""
        Me.lbNnc_Codcena.Size = New System.Drawing.Size(91, 13)
        Me.lbNnc_Codcena.TabIndex = 104
        Me.lbNnc_Codcena.Text = "Centro (0 = tutti)"
        Me.lbNnc_Codcena.Tooltip = ""
        Me.lbNnc_Codcena.UseMnemonic = False
        '
        'edNnc_Codcena
        '
        Me.edNnc_Codcena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Codcena.Location = New System.Drawing.Point(202, 123)
        Me.edNnc_Codcena.Name = "edNnc_Codcena"
        Me.edNnc_Codcena.NTSDbField = ""
        Me.edNnc_Codcena.NTSFormat = "0"
        Me.edNnc_Codcena.NTSForzaVisZoom = False
        Me.edNnc_Codcena.NTSOldValue = ""
        Me.edNnc_Codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_Codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_Codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Codcena.Properties.AutoHeight = False
        Me.edNnc_Codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Codcena.Properties.MaxLength = 65536
        Me.edNnc_Codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Codcena.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Codcena.TabIndex = 103
        Me.edNnc_Codcena.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edNnc_Codcena.TextInt = 0
        '
        'lbNnc_Datascanini
        '
        Me.lbNnc_Datascanini.AutoSize = True
        Me.lbNnc_Datascanini.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Datascanini.Location = New System.Drawing.Point(9, 102)
        Me.lbNnc_Datascanini.Name = "lbNnc_Datascanini"
        Me.lbNnc_Datascanini.NTSDbField = ""
        Me.lbNnc_Datascanini.Size = New System.Drawing.Size(122, 13)
        Me.lbNnc_Datascanini.TabIndex = 102
        Me.lbNnc_Datascanini.Text = "Da data scadenza finale"
        Me.lbNnc_Datascanini.Tooltip = ""
        Me.lbNnc_Datascanini.UseMnemonic = False
        '
        'lbNnc_Datascanfin
        '
        Me.lbNnc_Datascanfin.AutoSize = True
        Me.lbNnc_Datascanfin.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Datascanfin.Location = New System.Drawing.Point(298, 102)
        Me.lbNnc_Datascanfin.Name = "lbNnc_Datascanfin"
        Me.lbNnc_Datascanfin.NTSDbField = ""
        Me.lbNnc_Datascanfin.Size = New System.Drawing.Size(115, 13)
        Me.lbNnc_Datascanfin.TabIndex = 101
        Me.lbNnc_Datascanfin.Text = "a data scadenza finale"
        Me.lbNnc_Datascanfin.Tooltip = ""
        Me.lbNnc_Datascanfin.UseMnemonic = False
        '
        'edNnc_Datascanfin
        '
        Me.edNnc_Datascanfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Datascanfin.Location = New System.Drawing.Point(481, 99)
        Me.edNnc_Datascanfin.Name = "edNnc_Datascanfin"
        Me.edNnc_Datascanfin.NTSDbField = ""
        Me.edNnc_Datascanfin.NTSForzaVisZoom = False
        Me.edNnc_Datascanfin.NTSOldValue = ""
        Me.edNnc_Datascanfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Datascanfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Datascanfin.Properties.AutoHeight = False
        Me.edNnc_Datascanfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Datascanfin.Properties.MaxLength = 65536
        Me.edNnc_Datascanfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Datascanfin.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Datascanfin.TabIndex = 100
        Me.edNnc_Datascanfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edNnc_Datascanini
        '
        Me.edNnc_Datascanini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Datascanini.Location = New System.Drawing.Point(202, 99)
        Me.edNnc_Datascanini.Name = "edNnc_Datascanini"
        Me.edNnc_Datascanini.NTSDbField = ""
        Me.edNnc_Datascanini.NTSForzaVisZoom = False
        Me.edNnc_Datascanini.NTSOldValue = ""
        Me.edNnc_Datascanini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Datascanini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Datascanini.Properties.AutoHeight = False
        Me.edNnc_Datascanini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Datascanini.Properties.MaxLength = 65536
        Me.edNnc_Datascanini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Datascanini.Size = New System.Drawing.Size(90, 20)
        Me.edNnc_Datascanini.TabIndex = 99
        Me.edNnc_Datascanini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbNnc_Datadec1ini
        '
        Me.lbNnc_Datadec1ini.AutoSize = True
        Me.lbNnc_Datadec1ini.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Datadec1ini.Location = New System.Drawing.Point(9, 78)
        Me.lbNnc_Datadec1ini.Name = "lbNnc_Datadec1ini"
        Me.lbNnc_Datadec1ini.NTSDbField = ""
        Me.lbNnc_Datadec1ini.Size = New System.Drawing.Size(187, 13)
        Me.lbNnc_Datadec1ini.TabIndex = 98
        Me.lbNnc_Datadec1ini.Text = "Da data decorrenza nel primo periodo"
        Me.lbNnc_Datadec1ini.Tooltip = ""
        Me.lbNnc_Datadec1ini.UseMnemonic = False
        '
        'lbNnc_Datadec1fin
        '
        Me.lbNnc_Datadec1fin.AutoSize = True
        Me.lbNnc_Datadec1fin.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Datadec1fin.Location = New System.Drawing.Point(298, 78)
        Me.lbNnc_Datadec1fin.Name = "lbNnc_Datadec1fin"
        Me.lbNnc_Datadec1fin.NTSDbField = ""
        Me.lbNnc_Datadec1fin.Size = New System.Drawing.Size(180, 13)
        Me.lbNnc_Datadec1fin.TabIndex = 97
        Me.lbNnc_Datadec1fin.Text = "a data decorrenza nel primo periodo"
        Me.lbNnc_Datadec1fin.Tooltip = ""
        Me.lbNnc_Datadec1fin.UseMnemonic = False
        '
        'edNnc_Datadec1fin
        '
        Me.edNnc_Datadec1fin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Datadec1fin.Location = New System.Drawing.Point(481, 75)
        Me.edNnc_Datadec1fin.Name = "edNnc_Datadec1fin"
        Me.edNnc_Datadec1fin.NTSDbField = ""
        Me.edNnc_Datadec1fin.NTSForzaVisZoom = False
        Me.edNnc_Datadec1fin.NTSOldValue = ""
        Me.edNnc_Datadec1fin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Datadec1fin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Datadec1fin.Properties.AutoHeight = False
        Me.edNnc_Datadec1fin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Datadec1fin.Properties.MaxLength = 65536
        Me.edNnc_Datadec1fin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Datadec1fin.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Datadec1fin.TabIndex = 96
        Me.edNnc_Datadec1fin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edNnc_Datadec1ini
        '
        Me.edNnc_Datadec1ini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Datadec1ini.Location = New System.Drawing.Point(202, 75)
        Me.edNnc_Datadec1ini.Name = "edNnc_Datadec1ini"
        Me.edNnc_Datadec1ini.NTSDbField = ""
        Me.edNnc_Datadec1ini.NTSForzaVisZoom = False
        Me.edNnc_Datadec1ini.NTSOldValue = ""
        Me.edNnc_Datadec1ini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Datadec1ini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Datadec1ini.Properties.AutoHeight = False
        Me.edNnc_Datadec1ini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Datadec1ini.Properties.MaxLength = 65536
        Me.edNnc_Datadec1ini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Datadec1ini.Size = New System.Drawing.Size(90, 20)
    End Sub

End Class
