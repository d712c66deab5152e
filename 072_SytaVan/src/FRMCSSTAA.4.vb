Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart6()
        'ckOp_Status6
        Me.ckOp_Status6.Properties.AutoHeight = False
        Me.ckOp_Status6.Properties.Caption = "In esecuzione"
        Me.ckOp_Status6.Size = New System.Drawing.Size(89, 19)
        Me.ckOp_Status6.TabIndex = 2
        'ckOp_Status1
        Me.ckOp_Status1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Status1.EditValue = True
        Me.ckOp_Status1.Location = New System.Drawing.Point(9, 41)
        Me.ckOp_Status1.Name = "ckOp_Status1"
        Me.ckOp_Status1.NTSCheckValue = "S"
        Me.ckOp_Status1.NTSUnCheckValue = "N"
        Me.ckOp_Status1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Status1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Status1.Properties.AutoHeight = False
        Me.ckOp_Status1.Properties.Caption = "Aperto/da trattare"
        Me.ckOp_Status1.Size = New System.Drawing.Size(117, 19)
        Me.ckOp_Status1.TabIndex = 1
        'ckOp_Status0
        Me.ckOp_Status0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Status0.EditValue = True
        Me.ckOp_Status0.Location = New System.Drawing.Point(9, 23)
        Me.ckOp_Status0.Name = "ckOp_Status0"
        Me.ckOp_Status0.NTSCheckValue = "S"
        Me.ckOp_Status0.NTSUnCheckValue = "N"
        Me.ckOp_Status0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Status0.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Status0.Properties.AutoHeight = False
        Me.ckOp_Status0.Properties.Caption = "Da verificare"
        Me.ckOp_Status0.Size = New System.Drawing.Size(88, 19)
        Me.ckOp_Status0.TabIndex = 0
        'fmPriorità
        Me.fmPriorità.AllowDrop = True
        Me.fmPriorità.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPriorità.Appearance.Options.UseBackColor = True
        Me.fmPriorità.Controls.Add(Me.ckOp_Prior2)
        Me.fmPriorità.Controls.Add(Me.ckOp_Prior1)
        Me.fmPriorità.Controls.Add(Me.ckOp_Prior0)
        Me.fmPriorità.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPriorità.Location = New System.Drawing.Point(553, 230)
        Me.fmPriorità.Name = "fmPriorità"
        Me.fmPriorità.Size = New System.Drawing.Size(160, 108)
        Me.fmPriorità.TabIndex = 66
        Me.fmPriorità.Text = " Priorità:"
        'ckOp_Prior2
        Me.ckOp_Prior2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Prior2.EditValue = True
        Me.ckOp_Prior2.Location = New System.Drawing.Point(5, 59)
        Me.ckOp_Prior2.Name = "ckOp_Prior2"
        Me.ckOp_Prior2.NTSCheckValue = "S"
        Me.ckOp_Prior2.NTSUnCheckValue = "N"
        Me.ckOp_Prior2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Prior2.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Prior2.Properties.AutoHeight = False
        Me.ckOp_Prior2.Properties.Caption = "Alta"
        Me.ckOp_Prior2.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Prior2.TabIndex = 16
        'ckOp_Prior1
        Me.ckOp_Prior1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Prior1.EditValue = True
        Me.ckOp_Prior1.Location = New System.Drawing.Point(5, 41)
        Me.ckOp_Prior1.Name = "ckOp_Prior1"
        Me.ckOp_Prior1.NTSCheckValue = "S"
        Me.ckOp_Prior1.NTSUnCheckValue = "N"
        Me.ckOp_Prior1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Prior1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Prior1.Properties.AutoHeight = False
        Me.ckOp_Prior1.Properties.Caption = "Normale"
        Me.ckOp_Prior1.Size = New System.Drawing.Size(68, 19)
        Me.ckOp_Prior1.TabIndex = 15
        'ckOp_Prior0
        Me.ckOp_Prior0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Prior0.EditValue = True
        Me.ckOp_Prior0.Location = New System.Drawing.Point(5, 23)
        Me.ckOp_Prior0.Name = "ckOp_Prior0"
        Me.ckOp_Prior0.NTSCheckValue = "S"
        Me.ckOp_Prior0.NTSUnCheckValue = "N"
        Me.ckOp_Prior0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Prior0.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Prior0.Properties.AutoHeight = False
        Me.ckOp_Prior0.Properties.Caption = "Bassa"
        Me.ckOp_Prior0.Size = New System.Drawing.Size(53, 19)
        Me.ckOp_Prior0.TabIndex = 14
        'edOp_Numcontr
        Me.edOp_Numcontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Numcontr.Location = New System.Drawing.Point(666, 75)
        Me.edOp_Numcontr.Name = "edOp_Numcontr"
        Me.edOp_Numcontr.NTSDbField = ""
        Me.edOp_Numcontr.NTSFormat = "0"
        Me.edOp_Numcontr.NTSForzaVisZoom = False
        Me.edOp_Numcontr.NTSOldValue = ""
        Me.edOp_Numcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edOp_Numcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOp_Numcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Numcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Numcontr.Properties.AutoHeight = False
        Me.edOp_Numcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Numcontr.Properties.MaxLength = 65536
        Me.edOp_Numcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Numcontr.Size = New System.Drawing.Size(93, 20)
        Me.edOp_Numcontr.TabIndex = 82
        Me.edOp_Numcontr.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOp_Numcontr.TextInt = 0
        'fmAssegnato
        Me.fmAssegnato.AllowDrop = True
        Me.fmAssegnato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAssegnato.Appearance.Options.UseBackColor = True
        Me.fmAssegnato.Controls.Add(Me.ckOp_Assegnato1)
        Me.fmAssegnato.Controls.Add(Me.ckOp_Assegnato0)
        Me.fmAssegnato.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAssegnato.Location = New System.Drawing.Point(553, 173)
        Me.fmAssegnato.Name = "fmAssegnato"
        Me.fmAssegnato.Size = New System.Drawing.Size(160, 51)
        Me.fmAssegnato.TabIndex = 65
        Me.fmAssegnato.Text = " Assegnato:"
        'ckOp_Assegnato1
        Me.ckOp_Assegnato1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Assegnato1.EditValue = True
        Me.ckOp_Assegnato1.Location = New System.Drawing.Point(58, 23)
        Me.ckOp_Assegnato1.Name = "ckOp_Assegnato1"
        Me.ckOp_Assegnato1.NTSCheckValue = "S"
        Me.ckOp_Assegnato1.NTSUnCheckValue = "N"
        Me.ckOp_Assegnato1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Assegnato1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Assegnato1.Properties.AutoHeight = False
        Me.ckOp_Assegnato1.Properties.Caption = "Si"
        Me.ckOp_Assegnato1.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Assegnato1.TabIndex = 15
        'ckOp_Assegnato0
        Me.ckOp_Assegnato0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Assegnato0.EditValue = True
        Me.ckOp_Assegnato0.Location = New System.Drawing.Point(5, 23)
        Me.ckOp_Assegnato0.Name = "ckOp_Assegnato0"
        Me.ckOp_Assegnato0.NTSCheckValue = "S"
        Me.ckOp_Assegnato0.NTSUnCheckValue = "N"
        Me.ckOp_Assegnato0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Assegnato0.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Assegnato0.Properties.AutoHeight = False
        Me.ckOp_Assegnato0.Properties.Caption = "No"
        Me.ckOp_Assegnato0.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Assegnato0.TabIndex = 14
        'lbOp_Datchiafin
        Me.lbOp_Datchiafin.AutoSize = True
        Me.lbOp_Datchiafin.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Datchiafin.Location = New System.Drawing.Point(324, 150)
        Me.lbOp_Datchiafin.Name = "lbOp_Datchiafin"
        Me.lbOp_Datchiafin.NTSDbField = ""
        Me.lbOp_Datchiafin.Size = New System.Drawing.Size(139, 13)
        Me.lbOp_Datchiafin.TabIndex = 81
        Me.lbOp_Datchiafin.Text = "alla data apertura chiamata"
        Me.lbOp_Datchiafin.Tooltip = ""
        Me.lbOp_Datchiafin.UseMnemonic = False
        'fmResoMerce
        Me.fmResoMerce.AllowDrop = True
        Me.fmResoMerce.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmResoMerce.Appearance.Options.UseBackColor = True
        Me.fmResoMerce.Controls.Add(Me.ckOp_Rma1)
        Me.fmResoMerce.Controls.Add(Me.ckOp_Rma0)
        Me.fmResoMerce.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmResoMerce.Location = New System.Drawing.Point(371, 287)
        Me.fmResoMerce.Name = "fmResoMerce"
        Me.fmResoMerce.Size = New System.Drawing.Size(176, 51)
        Me.fmResoMerce.TabIndex = 64
        Me.fmResoMerce.Text = " Reso merce autorizzato:"
        'ckOp_Rma1
        Me.ckOp_Rma1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Rma1.EditValue = True
        Me.ckOp_Rma1.Location = New System.Drawing.Point(58, 23)
        Me.ckOp_Rma1.Name = "ckOp_Rma1"
        Me.ckOp_Rma1.NTSCheckValue = "S"
        Me.ckOp_Rma1.NTSUnCheckValue = "N"
        Me.ckOp_Rma1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Rma1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Rma1.Properties.AutoHeight = False
        Me.ckOp_Rma1.Properties.Caption = "Si"
        Me.ckOp_Rma1.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Rma1.TabIndex = 15
        'ckOp_Rma0
        Me.ckOp_Rma0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Rma0.EditValue = True
        Me.ckOp_Rma0.Location = New System.Drawing.Point(5, 23)
        Me.ckOp_Rma0.Name = "ckOp_Rma0"
        Me.ckOp_Rma0.NTSCheckValue = "S"
        Me.ckOp_Rma0.NTSUnCheckValue = "N"
        Me.ckOp_Rma0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Rma0.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Rma0.Properties.AutoHeight = False
        Me.ckOp_Rma0.Properties.Caption = "No"
        Me.ckOp_Rma0.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Rma0.TabIndex = 14
        'lbOp_Datchiaini
        Me.lbOp_Datchiaini.AutoSize = True
        Me.lbOp_Datchiaini.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Datchiaini.Location = New System.Drawing.Point(8, 150)
        Me.lbOp_Datchiaini.Name = "lbOp_Datchiaini"
        Me.lbOp_Datchiaini.NTSDbField = ""
        Me.lbOp_Datchiaini.Size = New System.Drawing.Size(146, 13)
        Me.lbOp_Datchiaini.TabIndex = 80
        Me.lbOp_Datchiaini.Text = "Dalla data apertura chiamata"
        Me.lbOp_Datchiaini.Tooltip = ""
        Me.lbOp_Datchiaini.UseMnemonic = False
        'fmRestituitoCLav
        Me.fmRestituitoCLav.AllowDrop = True
        Me.fmRestituitoCLav.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRestituitoCLav.Appearance.Options.UseBackColor = True
        Me.fmRestituitoCLav.Controls.Add(Me.ckOp_Restmat1)
        Me.fmRestituitoCLav.Controls.Add(Me.ckOp_Restmat0)
        Me.fmRestituitoCLav.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmRestituitoCLav.Location = New System.Drawing.Point(371, 230)
        Me.fmRestituitoCLav.Name = "fmRestituitoCLav"
        Me.fmRestituitoCLav.Size = New System.Drawing.Size(176, 51)
        Me.fmRestituitoCLav.TabIndex = 63
        Me.fmRestituitoCLav.Text = "Restituito materiale in c/lav:"
        'ckOp_Restmat1
        Me.ckOp_Restmat1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Restmat1.EditValue = True
        Me.ckOp_Restmat1.Location = New System.Drawing.Point(58, 27)
        Me.ckOp_Restmat1.Name = "ckOp_Restmat1"
        Me.ckOp_Restmat1.NTSCheckValue = "S"
        Me.ckOp_Restmat1.NTSUnCheckValue = "N"
        Me.ckOp_Restmat1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Restmat1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Restmat1.Properties.AutoHeight = False
        Me.ckOp_Restmat1.Properties.Caption = "Si"
        Me.ckOp_Restmat1.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Restmat1.TabIndex = 15
        'ckOp_Restmat0
        Me.ckOp_Restmat0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Restmat0.EditValue = True
        Me.ckOp_Restmat0.Location = New System.Drawing.Point(5, 27)
        Me.ckOp_Restmat0.Name = "ckOp_Restmat0"
        Me.ckOp_Restmat0.NTSCheckValue = "S"
        Me.ckOp_Restmat0.NTSUnCheckValue = "N"
        Me.ckOp_Restmat0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Restmat0.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Restmat0.Properties.AutoHeight = False
        Me.ckOp_Restmat0.Properties.Caption = "No"
        Me.ckOp_Restmat0.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Restmat0.TabIndex = 14
        'lbOp_Opricc
        Me.lbOp_Opricc.AutoSize = True
        Me.lbOp_Opricc.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Opricc.Location = New System.Drawing.Point(9, 126)
        Me.lbOp_Opricc.Name = "lbOp_Opricc"
        Me.lbOp_Opricc.NTSDbField = ""
        Me.lbOp_Opricc.Size = New System.Drawing.Size(145, 13)
        Me.lbOp_Opricc.TabIndex = 79
        Me.lbOp_Opricc.Text = "Operatore chiamata ricevuta"
        Me.lbOp_Opricc.Tooltip = ""
        Me.lbOp_Opricc.UseMnemonic = False
        'fmArrivatoCLav
        Me.fmArrivatoCLav.AllowDrop = True
        Me.fmArrivatoCLav.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmArrivatoCLav.Appearance.Options.UseBackColor = True
        Me.fmArrivatoCLav.Controls.Add(Me.ckOp_Arrmat1)
        Me.fmArrivatoCLav.Controls.Add(Me.ckOp_Arrmat0)
        Me.fmArrivatoCLav.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmArrivatoCLav.Location = New System.Drawing.Point(371, 173)
        Me.fmArrivatoCLav.Name = "fmArrivatoCLav"
        Me.fmArrivatoCLav.Size = New System.Drawing.Size(176, 51)
        Me.fmArrivatoCLav.TabIndex = 62
        Me.fmArrivatoCLav.Text = "Arrivato materiale in c/lav:"
        'ckOp_Arrmat1
        Me.ckOp_Arrmat1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Arrmat1.EditValue = True
        Me.ckOp_Arrmat1.Location = New System.Drawing.Point(58, 23)
        Me.ckOp_Arrmat1.Name = "ckOp_Arrmat1"
        Me.ckOp_Arrmat1.NTSCheckValue = "S"
        Me.ckOp_Arrmat1.NTSUnCheckValue = "N"
        Me.ckOp_Arrmat1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Arrmat1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Arrmat1.Properties.AutoHeight = False
        Me.ckOp_Arrmat1.Properties.Caption = "Si"
        Me.ckOp_Arrmat1.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Arrmat1.TabIndex = 13
        'ckOp_Arrmat0
        Me.ckOp_Arrmat0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOp_Arrmat0.EditValue = True
        Me.ckOp_Arrmat0.Location = New System.Drawing.Point(5, 23)
        Me.ckOp_Arrmat0.Name = "ckOp_Arrmat0"
        Me.ckOp_Arrmat0.NTSCheckValue = "S"
        Me.ckOp_Arrmat0.NTSUnCheckValue = "N"
        Me.ckOp_Arrmat0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOp_Arrmat0.Properties.Appearance.Options.UseBackColor = True
        Me.ckOp_Arrmat0.Properties.AutoHeight = False
        Me.ckOp_Arrmat0.Properties.Caption = "No"
        Me.ckOp_Arrmat0.Size = New System.Drawing.Size(47, 19)
        Me.ckOp_Arrmat0.TabIndex = 12
        'lbOp_Opinc
        Me.lbOp_Opinc.AutoSize = True
        Me.lbOp_Opinc.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Opinc.Location = New System.Drawing.Point(9, 102)
        Me.lbOp_Opinc.Name = "lbOp_Opinc"
        Me.lbOp_Opinc.NTSDbField = ""
        Me.lbOp_Opinc.Size = New System.Drawing.Size(106, 13)
        Me.lbOp_Opinc.TabIndex = 78
        Me.lbOp_Opinc.Text = "Operatore incaricato"
        Me.lbOp_Opinc.Tooltip = ""
        Me.lbOp_Opinc.UseMnemonic = False
        'lbOp_Opresp
        Me.lbOp_Opresp.AutoSize = True
        Me.lbOp_Opresp.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Opresp.Location = New System.Drawing.Point(9, 78)
        Me.lbOp_Opresp.Name = "lbOp_Opresp"
        Me.lbOp_Opresp.NTSDbField = ""
        Me.lbOp_Opresp.Size = New System.Drawing.Size(120, 13)
        Me.lbOp_Opresp.TabIndex = 77
        Me.lbOp_Opresp.Text = "Operatore responsabile"
        Me.lbOp_Opresp.Tooltip = ""
        Me.lbOp_Opresp.UseMnemonic = False
        'lbOp_Oggetto
        Me.lbOp_Oggetto.AutoSize = True
        Me.lbOp_Oggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Oggetto.Location = New System.Drawing.Point(9, 54)
        Me.lbOp_Oggetto.Name = "lbOp_Oggetto"
        Me.lbOp_Oggetto.NTSDbField = ""
        Me.lbOp_Oggetto.Size = New System.Drawing.Size(47, 13)
        Me.lbOp_Oggetto.TabIndex = 76
        Me.lbOp_Oggetto.Text = "Oggetto"
        Me.lbOp_Oggetto.Tooltip = ""
        Me.lbOp_Oggetto.UseMnemonic = False
        'lbOp_Matric1
        Me.lbOp_Matric1.AutoSize = True
        Me.lbOp_Matric1.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Matric1.Location = New System.Drawing.Point(9, 30)
        Me.lbOp_Matric1.Name = "lbOp_Matric1"
        Me.lbOp_Matric1.NTSDbField = ""
        Me.lbOp_Matric1.Size = New System.Drawing.Size(50, 13)
        Me.lbOp_Matric1.TabIndex = 75
        Me.lbOp_Matric1.Text = "Matricola"
        Me.lbOp_Matric1.Tooltip = ""
        Me.lbOp_Matric1.UseMnemonic = False
        'lbOp_Codart
        Me.lbOp_Codart.AutoSize = True
        Me.lbOp_Codart.BackColor = System.Drawing.Color.Transparent
        Me.lbOp_Codart.Location = New System.Drawing.Point(9, 6)
        Me.lbOp_Codart.Name = "lbOp_Codart"
        Me.lbOp_Codart.NTSDbField = ""
        Me.lbOp_Codart.Size = New System.Drawing.Size(43, 13)
        Me.lbOp_Codart.TabIndex = 74
        Me.lbOp_Codart.Text = "Articolo"
        Me.lbOp_Codart.Tooltip = ""
        Me.lbOp_Codart.UseMnemonic = False
        'lbXx_opricc
        Me.lbXx_opricc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opricc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opricc.Location = New System.Drawing.Point(268, 123)
        Me.lbXx_opricc.Name = "lbXx_opricc"
        Me.lbXx_opricc.NTSDbField = ""
        Me.lbXx_opricc.Size = New System.Drawing.Size(301, 20)
        Me.lbXx_opricc.TabIndex = 73
        Me.lbXx_opricc.Tooltip = ""
        Me.lbXx_opricc.UseMnemonic = False
        'lbXx_opincOp
        Me.lbXx_opincOp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opincOp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opincOp.Location = New System.Drawing.Point(268, 99)
        Me.lbXx_opincOp.Name = "lbXx_opincOp"
        Me.lbXx_opincOp.NTSDbField = ""
        Me.lbXx_opincOp.Size = New System.Drawing.Size(301, 20)
        Me.lbXx_opincOp.TabIndex = 72
        Me.lbXx_opincOp.Tooltip = ""
        Me.lbXx_opincOp.UseMnemonic = False
        'lbXx_opresp
        Me.lbXx_opresp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opresp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opresp.Location = New System.Drawing.Point(268, 77)
        Me.lbXx_opresp.Name = "lbXx_opresp"
        Me.lbXx_opresp.NTSDbField = ""
        Me.lbXx_opresp.Size = New System.Drawing.Size(301, 20)
        Me.lbXx_opresp.TabIndex = 71
        Me.lbXx_opresp.Tooltip = ""
        Me.lbXx_opresp.UseMnemonic = False
        'lbXx_codartOp
        Me.lbXx_codartOp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codartOp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codartOp.Location = New System.Drawing.Point(404, 3)
        Me.lbXx_codartOp.Name = "lbXx_codartOp"
        Me.lbXx_codartOp.NTSDbField = ""
        Me.lbXx_codartOp.Size = New System.Drawing.Size(355, 20)
        Me.lbXx_codartOp.TabIndex = 70
        Me.lbXx_codartOp.Tooltip = ""
        Me.lbXx_codartOp.UseMnemonic = False
        'edOp_Datchiafin
        Me.edOp_Datchiafin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Datchiafin.Location = New System.Drawing.Point(469, 147)
        Me.edOp_Datchiafin.Name = "edOp_Datchiafin"
        Me.edOp_Datchiafin.NTSDbField = ""
        Me.edOp_Datchiafin.NTSForzaVisZoom = False
        Me.edOp_Datchiafin.NTSOldValue = ""
        Me.edOp_Datchiafin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Datchiafin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Datchiafin.Properties.AutoHeight = False
        Me.edOp_Datchiafin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Datchiafin.Properties.MaxLength = 65536
        Me.edOp_Datchiafin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Datchiafin.Size = New System.Drawing.Size(100, 20)
        Me.edOp_Datchiafin.TabIndex = 69
        Me.edOp_Datchiafin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        'edOp_Datchiaini
        Me.edOp_Datchiaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Datchiaini.Location = New System.Drawing.Point(162, 147)
        Me.edOp_Datchiaini.Name = "edOp_Datchiaini"
        Me.edOp_Datchiaini.NTSDbField = ""
        Me.edOp_Datchiaini.NTSForzaVisZoom = False
        Me.edOp_Datchiaini.NTSOldValue = ""
        Me.edOp_Datchiaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Datchiaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Datchiaini.Properties.AutoHeight = False
        Me.edOp_Datchiaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Datchiaini.Properties.MaxLength = 65536
        Me.edOp_Datchiaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Datchiaini.Size = New System.Drawing.Size(100, 20)
        Me.edOp_Datchiaini.TabIndex = 68
        Me.edOp_Datchiaini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        'edOp_Opricc
        Me.edOp_Opricc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Opricc.Location = New System.Drawing.Point(162, 123)
        Me.edOp_Opricc.Name = "edOp_Opricc"
        Me.edOp_Opricc.NTSDbField = ""
        Me.edOp_Opricc.NTSFormat = "0"
        Me.edOp_Opricc.NTSForzaVisZoom = False
        Me.edOp_Opricc.NTSOldValue = ""
        Me.edOp_Opricc.Properties.Appearance.Options.UseTextOptions = True
        Me.edOp_Opricc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOp_Opricc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Opricc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Opricc.Properties.AutoHeight = False
        Me.edOp_Opricc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Opricc.Properties.MaxLength = 65536
        Me.edOp_Opricc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Opricc.Size = New System.Drawing.Size(100, 20)
        Me.edOp_Opricc.TabIndex = 67
        Me.edOp_Opricc.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOp_Opricc.TextInt = 0
        'edOp_Opinc
        Me.edOp_Opinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Opinc.Location = New System.Drawing.Point(162, 99)
        Me.edOp_Opinc.Name = "edOp_Opinc"
        Me.edOp_Opinc.NTSDbField = ""
        Me.edOp_Opinc.NTSFormat = "0"
        Me.edOp_Opinc.NTSForzaVisZoom = False
        Me.edOp_Opinc.NTSOldValue = ""
        Me.edOp_Opinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edOp_Opinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOp_Opinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Opinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Opinc.Properties.AutoHeight = False
        Me.edOp_Opinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Opinc.Properties.MaxLength = 65536
        Me.edOp_Opinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Opinc.Size = New System.Drawing.Size(100, 20)
        Me.edOp_Opinc.TabIndex = 66
        Me.edOp_Opinc.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOp_Opinc.TextInt = 0
        'edOp_Opresp
        Me.edOp_Opresp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Opresp.Location = New System.Drawing.Point(162, 75)
        Me.edOp_Opresp.Name = "edOp_Opresp"
        Me.edOp_Opresp.NTSDbField = ""
        Me.edOp_Opresp.NTSFormat = "0"
        Me.edOp_Opresp.NTSForzaVisZoom = False
        Me.edOp_Opresp.NTSOldValue = ""
        Me.edOp_Opresp.Properties.Appearance.Options.UseTextOptions = True
        Me.edOp_Opresp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOp_Opresp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Opresp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Opresp.Properties.AutoHeight = False
        Me.edOp_Opresp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Opresp.Properties.MaxLength = 65536
        Me.edOp_Opresp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Opresp.Size = New System.Drawing.Size(100, 20)
        Me.edOp_Opresp.TabIndex = 65
        Me.edOp_Opresp.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edOp_Opresp.TextInt = 0
        'edOp_Oggetto
        Me.edOp_Oggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Oggetto.Location = New System.Drawing.Point(162, 51)
        Me.edOp_Oggetto.Name = "edOp_Oggetto"
        Me.edOp_Oggetto.NTSDbField = ""
        Me.edOp_Oggetto.NTSForzaVisZoom = False
        Me.edOp_Oggetto.NTSOldValue = ""
        Me.edOp_Oggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Oggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Oggetto.Properties.AutoHeight = False
        Me.edOp_Oggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Oggetto.Properties.MaxLength = 65536
        Me.edOp_Oggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Oggetto.Size = New System.Drawing.Size(597, 20)
        Me.edOp_Oggetto.TabIndex = 64
        Me.edOp_Oggetto.TextStr = ""
        'edOp_Matric1
        Me.edOp_Matric1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Matric1.Location = New System.Drawing.Point(162, 27)
        Me.edOp_Matric1.Name = "edOp_Matric1"
        Me.edOp_Matric1.NTSDbField = ""
        Me.edOp_Matric1.NTSForzaVisZoom = False
        Me.edOp_Matric1.NTSOldValue = ""
        Me.edOp_Matric1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Matric1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Matric1.Properties.AutoHeight = False
        Me.edOp_Matric1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Matric1.Properties.MaxLength = 65536
        Me.edOp_Matric1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Matric1.Size = New System.Drawing.Size(236, 20)
        Me.edOp_Matric1.TabIndex = 63
        Me.edOp_Matric1.TextStr = ""
        'edOp_Codart
        Me.edOp_Codart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOp_Codart.Location = New System.Drawing.Point(162, 3)
        Me.edOp_Codart.Name = "edOp_Codart"
        Me.edOp_Codart.NTSDbField = ""
        Me.edOp_Codart.NTSForzaVisZoom = False
        Me.edOp_Codart.NTSOldValue = ""
        Me.edOp_Codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOp_Codart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOp_Codart.Properties.AutoHeight = False
        Me.edOp_Codart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOp_Codart.Properties.MaxLength = 65536
        Me.edOp_Codart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOp_Codart.Size = New System.Drawing.Size(236, 20)
        Me.edOp_Codart.TabIndex = 62
        Me.edOp_Codart.TextStr = ""
        'NtsTabPage4
        Me.NtsTabPage4.AllowDrop = True
        Me.NtsTabPage4.Controls.Add(Me.pnPag3)
        Me.NtsTabPage4.Enable = True
        Me.NtsTabPage4.Name = "NtsTabPage4"
        Me.NtsTabPage4.Size = New System.Drawing.Size(764, 456)
        Me.NtsTabPage4.Text = "&3 - Ricambi"
        'pnPag3
        Me.pnPag3.AllowDrop = True
        Me.pnPag3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag3.Appearance.Options.UseBackColor = True
        Me.pnPag3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag3.Controls.Add(Me.cmdReset3)
        Me.pnPag3.Controls.Add(Me.fmOfferta)
        Me.pnPag3.Controls.Add(Me.lbRi_Codmaga)
        Me.pnPag3.Controls.Add(Me.fmScaricato)
        Me.pnPag3.Controls.Add(Me.edRi_Codart)
        Me.pnPag3.Controls.Add(Me.fmFatturato)
        Me.pnPag3.Controls.Add(Me.lbRi_Codart)
        Me.pnPag3.Controls.Add(Me.fmGeneratoImpegno)
        Me.pnPag3.Controls.Add(Me.lbXx_CodartRi)
        Me.pnPag3.Controls.Add(Me.fmTipoAddebito)
        Me.pnPag3.Controls.Add(Me.lbXx_codmaga)
        Me.pnPag3.Controls.Add(Me.edRi_Codmaga)
        Me.pnPag3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag3.Location = New System.Drawing.Point(0, 0)
        Me.pnPag3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPag3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPag3.Name = "pnPag3"
        Me.pnPag3.NTSActiveTrasparency = True
        Me.pnPag3.Size = New System.Drawing.Size(764, 456)
        Me.pnPag3.TabIndex = 81
        Me.pnPag3.Text = "NtsPanel1"
        'cmdReset3
        Me.cmdReset3.ImageText = ""
        Me.cmdReset3.Location = New System.Drawing.Point(644, 427)
        Me.cmdReset3.Name = "cmdReset3"
        Me.cmdReset3.NTSContextMenu = Nothing
        Me.cmdReset3.Size = New System.Drawing.Size(114, 23)
        Me.cmdReset3.TabIndex = 81
        Me.cmdReset3.Text = "Reimposta filtri"
        'fmOfferta
        Me.fmOfferta.AllowDrop = True
        Me.fmOfferta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOfferta.Appearance.Options.UseBackColor = True
        Me.fmOfferta.Controls.Add(Me.ckRi_Conferm1)
        Me.fmOfferta.Controls.Add(Me.ckRi_Conferm0)
        Me.fmOfferta.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOfferta.Location = New System.Drawing.Point(393, 156)
        Me.fmOfferta.Name = "fmOfferta"
        Me.fmOfferta.Size = New System.Drawing.Size(119, 73)
        Me.fmOfferta.TabIndex = 73
        Me.fmOfferta.Text = "Offerta:"
        'ckRi_Conferm1
        Me.ckRi_Conferm1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRi_Conferm1.EditValue = True
        Me.ckRi_Conferm1.Location = New System.Drawing.Point(5, 44)
        Me.ckRi_Conferm1.Name = "ckRi_Conferm1"
        Me.ckRi_Conferm1.NTSCheckValue = "S"
        Me.ckRi_Conferm1.NTSUnCheckValue = "N"
        Me.ckRi_Conferm1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRi_Conferm1.Properties.Appearance.Options.UseBackColor = True
        Me.ckRi_Conferm1.Properties.AutoHeight = False
        Me.ckRi_Conferm1.Properties.Caption = "Emessa"
        Me.ckRi_Conferm1.Size = New System.Drawing.Size(68, 19)
        Me.ckRi_Conferm1.TabIndex = 73
        'ckRi_Conferm0
        Me.ckRi_Conferm0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRi_Conferm0.EditValue = True
        Me.ckRi_Conferm0.Location = New System.Drawing.Point(5, 26)
        Me.ckRi_Conferm0.Name = "ckRi_Conferm0"
        Me.ckRi_Conferm0.NTSCheckValue = "S"
        Me.ckRi_Conferm0.NTSUnCheckValue = "N"
    End Sub

End Class
