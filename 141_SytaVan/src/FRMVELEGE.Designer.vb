Partial Class FRMVELEGE
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'RICHIESTO DA PROGETTAZIONE WINDOWS FORM
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lbLightGreenColori As SytaVan.NTSLabel
    Public WithEvents lbOrangeColor As SytaVan.NTSLabel
    Public WithEvents lbSalmonColor As SytaVan.NTSLabel
    Public WithEvents lbLightGreen As SytaVan.NTSLabel
    Public WithEvents lbOrange As SytaVan.NTSLabel
    Public WithEvents lbSalmon As SytaVan.NTSLabel
    Public WithEvents lbYellowColor As NTSLabel
    Public WithEvents lbYellow As NTSLabel
    Public WithEvents lbPinkColor As NTSLabel
    Public WithEvents lbPink As NTSLabel

    Public Overridable Sub InitializeComponent()
        Me.cmdOk = New SytaVan.NTSButton()
        Me.lbLightGreenColori = New SytaVan.NTSLabel()
        Me.lbOrangeColor = New SytaVan.NTSLabel()
        Me.lbSalmonColor = New SytaVan.NTSLabel()
        Me.lbLightGreen = New SytaVan.NTSLabel()
        Me.lbOrange = New SytaVan.NTSLabel()
        Me.lbSalmon = New SytaVan.NTSLabel()
        Me.lbYellowColor = New SytaVan.NTSLabel()
        Me.lbYellow = New SytaVan.NTSLabel()
        Me.lbPinkColor = New SytaVan.NTSLabel()
        Me.lbPink = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(292, 100)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(44, 26)
        Me.cmdOk.Text = "OK"
        '
        'lbLightGreenColori
        '
        Me.lbLightGreenColori.BackColor = System.Drawing.Color.LightGreen
        Me.lbLightGreenColori.Location = New System.Drawing.Point(4, 52)
        Me.lbLightGreenColori.Name = "lbLightGreenColori"
        Me.lbLightGreenColori.Size = New System.Drawing.Size(20, 20)
        Me.lbLightGreenColori.UseMnemonic = False
        '
        'lbOrangeColor
        '
        Me.lbOrangeColor.BackColor = System.Drawing.Color.Orange
        Me.lbOrangeColor.Location = New System.Drawing.Point(4, 28)
        Me.lbOrangeColor.Name = "lbOrangeColor"
        Me.lbOrangeColor.Size = New System.Drawing.Size(20, 20)
        Me.lbOrangeColor.UseMnemonic = False
        '
        'lbSalmonColor
        '
        Me.lbSalmonColor.BackColor = System.Drawing.Color.Salmon
        Me.lbSalmonColor.Location = New System.Drawing.Point(4, 4)
        Me.lbSalmonColor.Name = "lbSalmonColor"
        Me.lbSalmonColor.Size = New System.Drawing.Size(20, 20)
        Me.lbSalmonColor.UseMnemonic = False
        '
        'lbLightGreen
        '
        Me.lbLightGreen.BackColor = System.Drawing.Color.Transparent
        Me.lbLightGreen.Location = New System.Drawing.Point(28, 52)
        Me.lbLightGreen.Name = "lbLightGreen"
        Me.lbLightGreen.NTSBordeStyle = SytaVan.[NTSLabel].NTSBorderStyle.Thin
        Me.lbLightGreen.Size = New System.Drawing.Size(212, 20)
        Me.lbLightGreen.Text = "Collegamento impostato"
        Me.lbLightGreen.UseMnemonic = False
        '
        'lbOrange
        '
        Me.lbOrange.BackColor = System.Drawing.Color.Transparent
        Me.lbOrange.Location = New System.Drawing.Point(28, 28)
        Me.lbOrange.Name = "lbOrange"
        Me.lbOrange.NTSBordeStyle = SytaVan.[NTSLabel].NTSBorderStyle.Thin
        Me.lbOrange.Size = New System.Drawing.Size(212, 20)
        Me.lbOrange.Text = "Riga selezionata per collegamento"
        Me.lbOrange.UseMnemonic = False
        '
        'lbSalmon
        '
        Me.lbSalmon.BackColor = System.Drawing.Color.Transparent
        Me.lbSalmon.Location = New System.Drawing.Point(28, 4)
        Me.lbSalmon.Name = "lbSalmon"
        Me.lbSalmon.NTSBordeStyle = SytaVan.[NTSLabel].NTSBorderStyle.Thin
        Me.lbSalmon.Size = New System.Drawing.Size(212, 20)
        Me.lbSalmon.Text = "Prezzo totale non coincidente"
        Me.lbSalmon.UseMnemonic = False
        '
        'lbYellowColor
        '
        Me.lbYellowColor.BackColor = System.Drawing.Color.Yellow
        Me.lbYellowColor.Location = New System.Drawing.Point(4, 76)
        Me.lbYellowColor.Name = "lbYellowColor"
        Me.lbYellowColor.Size = New System.Drawing.Size(20, 20)
        Me.lbYellowColor.UseMnemonic = False
        '
        'lbYellow
        '
        Me.lbYellow.BackColor = System.Drawing.Color.Transparent
        Me.lbYellow.Location = New System.Drawing.Point(28, 76)
        Me.lbYellow.Name = "lbYellow"
        Me.lbYellow.NTSBordeStyle = SytaVan.[NTSLabel].NTSBorderStyle.Thin
        Me.lbYellow.Size = New System.Drawing.Size(212, 20)
        Me.lbYellow.Text = "Riga corrente e righe collegate"
        Me.lbYellow.UseMnemonic = False
        '
        'lbPinkColor
        '
        Me.lbPinkColor.BackColor = System.Drawing.Color.Pink
        Me.lbPinkColor.Location = New System.Drawing.Point(4, 100)
        Me.lbPinkColor.Name = "lbPinkColor"
        Me.lbPinkColor.Size = New System.Drawing.Size(20, 20)
        Me.lbPinkColor.UseMnemonic = False
        '
        'lbPink
        '
        Me.lbPink.BackColor = System.Drawing.Color.Transparent
        Me.lbPink.Location = New System.Drawing.Point(28, 100)
        Me.lbPink.Name = "lbPink"
        Me.lbPink.NTSBordeStyle = SytaVan.[NTSLabel].NTSBorderStyle.Thin
        Me.lbPink.Size = New System.Drawing.Size(212, 20)
        Me.lbPink.Text = "Riga di FE scollegata da righe d'ordine"
        Me.lbPink.UseMnemonic = False
        '
        'FRMVELEGE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(345, 129)
        Me.Controls.Add(Me.lbPinkColor)
        Me.Controls.Add(Me.lbPink)
        Me.Controls.Add(Me.lbYellowColor)
        Me.Controls.Add(Me.lbYellow)
        Me.Controls.Add(Me.lbLightGreenColori)
        Me.Controls.Add(Me.lbOrangeColor)
        Me.Controls.Add(Me.lbSalmonColor)
        Me.Controls.Add(Me.lbLightGreen)
        Me.Controls.Add(Me.lbOrange)
        Me.Controls.Add(Me.lbSalmon)
        Me.Controls.Add(Me.cmdOk)
        Me.MinimizeBox = False
        Me.Name = "FRMVELEGE"
        Me.Text = "LEGENDA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
