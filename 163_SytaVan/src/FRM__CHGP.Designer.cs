namespace SytaVan
{
    using System.Drawing;
    using System.Resources;
    using System.Runtime.CompilerServices;
    using Microsoft.VisualBasic.CompilerServices;
    using SytaVan;

    public partial class FRM__CHGP : FRM__CHIL
    {

        // Il metodo InitializeComponent è richiesto per il supporto di Progettazione.
        // Non modificarlo utilizzando l'editor di codice.
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM__CHGP));

            this.pnChgp = new NTSPanel();
            this.cmdAnnulla = new NTSButton();
            this.cmdCambia = new NTSButton();
            this.edConfermaPwd = new NTSTextBoxStr();
            this.edNuovaPwd = new NTSTextBoxStr();
            this.edOpPasswd = new NTSTextBoxStr();
            this.lbConfermaPwd = new NTSLabel();
            this.lbNuovaPwd = new NTSLabel();
            this.lbOpPasswd = new NTSLabel();
            this.lbOpNome = new NTSLabel();
            this.NtsBarManager1 = new NTSBarManager();
            this.tlbMain = new NTSBar();
            this.tlbSalva = new NTSBarButtonItem();
            this.tlbRipristina = new NTSBarButtonItem();
            this.tlbGuida = new NTSBarButtonItem();
            this.tlbEsci = new NTSBarButtonItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            ((System.ComponentModel.ISupportInitialize)this.pnChgp).BeginInit();
            this.pnChgp.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.edConfermaPwd.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edNuovaPwd.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edOpPasswd.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.NtsBarManager1).BeginInit();
            this.SuspendLayout();
            // 
            // frmPopup
            // 
            this.frmPopup.Appearance.BackColor = Color.Red;
            this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
            this.frmPopup.Appearance.Options.UseBackColor = true;
            this.frmPopup.Appearance.Options.UseImage = true;
            this.frmPopup.ClientSize = new System.Drawing.Size(77, 21);
            // 
            // pnChgp
            // 
            this.pnChgp.AllowDrop = true;
            this.pnChgp.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnChgp.Appearance.Options.UseBackColor = true;
            this.pnChgp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnChgp.Controls.Add(this.cmdAnnulla);
            this.pnChgp.Controls.Add(this.cmdCambia);
            this.pnChgp.Controls.Add(this.edConfermaPwd);
            this.pnChgp.Controls.Add(this.edNuovaPwd);
            this.pnChgp.Controls.Add(this.edOpPasswd);
            this.pnChgp.Controls.Add(this.lbConfermaPwd);
            this.pnChgp.Controls.Add(this.lbNuovaPwd);
            this.pnChgp.Controls.Add(this.lbOpPasswd);
            this.pnChgp.Controls.Add(this.lbOpNome);
            this.pnChgp.Cursor = System.Windows.Forms.Cursors.Default;
            this.pnChgp.Location = new System.Drawing.Point(1, 29);
            this.pnChgp.Name = "pnChgp";
            this.pnChgp.Size = new System.Drawing.Size(499, 139);
            this.pnChgp.TabIndex = 0;
            this.pnChgp.Text = "NtsPanel1";
            // 
            // cmdAnnulla
            // 
            this.cmdAnnulla.Location = new System.Drawing.Point(371, 94);
            this.cmdAnnulla.Name = "cmdAnnulla";
            this.cmdAnnulla.Size = new System.Drawing.Size(101, 20);
            this.cmdAnnulla.TabIndex = 8;
            this.cmdAnnulla.Text = "&Annulla (F8)";
            // 
            // cmdCambia
            // 
            this.cmdCambia.Location = new System.Drawing.Point(371, 53);
            this.cmdCambia.Name = "cmdCambia";
            this.cmdCambia.Size = new System.Drawing.Size(101, 21);
            this.cmdCambia.TabIndex = 7;
            this.cmdCambia.Text = "&Cambia (F9)";
            // 
            // edConfermaPwd
            // 
            this.edConfermaPwd.Cursor = System.Windows.Forms.Cursors.Default;
            this.edConfermaPwd.Location = new System.Drawing.Point(147, 98);
            this.edConfermaPwd.Name = "edConfermaPwd";
            this.edConfermaPwd.NTSDbField = "";
            this.edConfermaPwd.NTSForzaVisZoom = false;
            this.edConfermaPwd.NTSOldValue = "";
            this.edConfermaPwd.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
                new DevExpress.XtraEditors.Controls.EditorButton()});
            this.edConfermaPwd.Properties.MaxLength = 65536;
            this.edConfermaPwd.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edConfermaPwd.Size = new System.Drawing.Size(193, 20);
            this.edConfermaPwd.TabIndex = 6;
            // 
            // edNuovaPwd
            // 
            this.edNuovaPwd.Cursor = System.Windows.Forms.Cursors.Default;
            this.edNuovaPwd.Location = new System.Drawing.Point(147, 76);
            this.edNuovaPwd.Name = "edNuovaPwd";
            this.edNuovaPwd.NTSDbField = "";
            this.edNuovaPwd.NTSForzaVisZoom = false;
            this.edNuovaPwd.NTSOldValue = "";
            this.edNuovaPwd.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
                new DevExpress.XtraEditors.Controls.EditorButton()});
            this.edNuovaPwd.Properties.MaxLength = 65536;
            this.edNuovaPwd.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edNuovaPwd.Size = new System.Drawing.Size(193, 20);
            this.edNuovaPwd.TabIndex = 5;
            // 
            // edOpPasswd
            // 
            this.edOpPasswd.Cursor = System.Windows.Forms.Cursors.Default;
            this.edOpPasswd.Location = new System.Drawing.Point(147, 54);
            this.edOpPasswd.Name = "edOpPasswd";
            this.edOpPasswd.NTSDbField = "";
            this.edOpPasswd.NTSForzaVisZoom = false;
            this.edOpPasswd.NTSOldValue = "";
            this.edOpPasswd.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
                new DevExpress.XtraEditors.Controls.EditorButton()});
            this.edOpPasswd.Properties.MaxLength = 65536;
            this.edOpPasswd.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edOpPasswd.Size = new System.Drawing.Size(193, 20);
            this.edOpPasswd.TabIndex = 4;
            // 
            // lbConfermaPwd
            // 
            this.lbConfermaPwd.AutoSize = true;
            this.lbConfermaPwd.BackColor = System.Drawing.Color.Transparent;
            this.lbConfermaPwd.Location = new System.Drawing.Point(16, 101);
            this.lbConfermaPwd.Name = "lbConfermaPwd";
            this.lbConfermaPwd.NTSDbField = "";
            this.lbConfermaPwd.Size = new System.Drawing.Size(116, 13);
            this.lbConfermaPwd.TabIndex = 3;
            this.lbConfermaPwd.Text = "Ripeti nuova Password";
            // 
            // lbNuovaPwd
            // 
            this.lbNuovaPwd.AutoSize = true;
            this.lbNuovaPwd.BackColor = System.Drawing.Color.Transparent;
            this.lbNuovaPwd.Location = new System.Drawing.Point(16, 79);
            this.lbNuovaPwd.Name = "lbNuovaPwd";
            this.lbNuovaPwd.NTSDbField = "";
            this.lbNuovaPwd.Size = new System.Drawing.Size(87, 13);
            this.lbNuovaPwd.TabIndex = 2;
            this.lbNuovaPwd.Text = "Nuova Password";
            // 
            // lbOpPasswd
            // 
            this.lbOpPasswd.AutoSize = true;
            this.lbOpPasswd.BackColor = System.Drawing.Color.Transparent;
            this.lbOpPasswd.Location = new System.Drawing.Point(16, 57);
            this.lbOpPasswd.Name = "lbOpPasswd";
            this.lbOpPasswd.NTSDbField = "";
            this.lbOpPasswd.Size = new System.Drawing.Size(100, 13);
            this.lbOpPasswd.TabIndex = 1;
            this.lbOpPasswd.Text = "Password esistente";
            // 
            // lbOpNome
            // 
            this.lbOpNome.BackColor = System.Drawing.Color.Transparent;
            this.lbOpNome.Location = new System.Drawing.Point(17, 22);
            this.lbOpNome.Name = "lbOpNome";
            this.lbOpNome.NTSDbField = "";
            this.lbOpNome.Size = new System.Drawing.Size(403, 19);
            this.lbOpNome.TabIndex = 0;
            // 
            // NtsBarManager1
            // 
            this.NtsBarManager1.AllowCustomization = false;
            this.NtsBarManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
                this.tlbMain});
            this.NtsBarManager1.DockControls.Add(this.barDockControlTop);
            this.NtsBarManager1.DockControls.Add(this.barDockControlBottom);
            this.NtsBarManager1.DockControls.Add(this.barDockControlLeft);
            this.NtsBarManager1.DockControls.Add(this.barDockControlRight);
            this.NtsBarManager1.Form = this;
            this.NtsBarManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
                this.tlbRipristina,
                this.tlbSalva,
                this.tlbGuida,
                this.tlbEsci});
            this.NtsBarManager1.MaxItemId = 8;
            // 
            // tlbMain
            // 
            this.tlbMain.BarName = "tlbMain";
            this.tlbMain.DockCol = 0;
            this.tlbMain.DockRow = 0;
            this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
                new DevExpress.XtraBars.LinkPersistInfo(this.tlbSalva),
                new DevExpress.XtraBars.LinkPersistInfo(this.tlbRipristina),
                new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true),
                new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)});
            this.tlbMain.OptionsBar.AllowQuickCustomization = false;
            this.tlbMain.OptionsBar.DisableClose = true;
            this.tlbMain.OptionsBar.DrawDragBorder = false;
            this.tlbMain.OptionsBar.UseWholeRow = true;
            this.tlbMain.Text = "tlbMain";
            // 
            // tlbSalva
            // 
            this.tlbSalva.Caption = "Salva";
            this.tlbSalva.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbSalva.Glyph")));
            this.tlbSalva.Id = 5;
            this.tlbSalva.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.F9));
            this.tlbSalva.Name = "tlbSalva";
            this.tlbSalva.Visible = true;
            // 
            // tlbRipristina
            // 
            this.tlbRipristina.Caption = "Ripristina";
            this.tlbRipristina.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbRipristina.Glyph")));
            this.tlbRipristina.Id = 4;
            this.tlbRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.F8));
            this.tlbRipristina.Name = "tlbRipristina";
            this.tlbRipristina.Visible = true;
            // 
            // tlbGuida
            // 
            this.tlbGuida.Caption = "Guida";
            this.tlbGuida.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbGuida.Glyph")));
            this.tlbGuida.Id = 6;
            this.tlbGuida.Name = "tlbGuida";
            this.tlbGuida.Visible = true;
            // 
            // tlbEsci
            // 
            this.tlbEsci.Caption = "Esci";
            this.tlbEsci.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Glyph")));
            this.tlbEsci.Id = 7;
            this.tlbEsci.Name = "tlbEsci";
            this.tlbEsci.Visible = true;
            // 
            // FRM__CHGP
            // 
            this.ClientSize = new System.Drawing.Size(500, 168);
            this.Controls.Add(this.pnChgp);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.HelpContext = "*";
            this.Name = "FRM__CHGP";
            this.Text = "Cambia Password operatore";
            ((System.ComponentModel.ISupportInitialize)this.pnChgp).EndInit();
            this.pnChgp.ResumeLayout(false);
            this.pnChgp.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.edConfermaPwd.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edNuovaPwd.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edOpPasswd.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.NtsBarManager1).EndInit();
            this.ResumeLayout(false);

        }

        [AccessedThroughProperty("pnChgp")]
        private NTSPanel _pnChgp;
        [AccessedThroughProperty("tlbMain")]
        private NTSBar _tlbMain;
        [AccessedThroughProperty("tlbRipristina")]
        private NTSBarButtonItem _tlbRipristina;
        [AccessedThroughProperty("tlbSalva")]
        private NTSBarButtonItem _tlbSalva;
        [AccessedThroughProperty("tlbGuida")]
        private NTSBarButtonItem _tlbGuida;
        [AccessedThroughProperty("tlbEsci")]
        private NTSBarButtonItem _tlbEsci;
        [AccessedThroughProperty("lbOpNome")]
        private NTSLabel _lbOpNome;
        [AccessedThroughProperty("cmdAnnulla")]
        private NTSButton _cmdAnnulla;
        [AccessedThroughProperty("cmdCambia")]
        private NTSButton _cmdCambia;
        [AccessedThroughProperty("edConfermaPwd")]
        private NTSTextBoxStr _edConfermaPwd;
        [AccessedThroughProperty("edNuovaPwd")]
        private NTSTextBoxStr _edNuovaPwd;
        [AccessedThroughProperty("edOpPasswd")]
        private NTSTextBoxStr _edOpPasswd;
        [AccessedThroughProperty("lbConfermaPwd")]
        private NTSLabel _lbConfermaPwd;
        [AccessedThroughProperty("lbNuovaPwd")]
        private NTSLabel _lbNuovaPwd;
        [AccessedThroughProperty("lbOpPasswd")]
        private NTSLabel _lbOpPasswd;

        // NOTA: la procedura che segue è richiesta da Progettazione Windows Form
        // Può essere modificata in Progettazione Windows Form.  
        // Non modificarla nell'editor di codice.
        public virtual NTSPanel pnChgp
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._pnChgp;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._pnChgp = value;
            }
        }

        public virtual NTSBarManager NtsBarManager1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._NtsBarManager1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._NtsBarManager1 = value;
            }
        }

        public virtual DevExpress.XtraBars.BarDockControl barDockControlTop
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._barDockControlTop;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._barDockControlTop = value;
            }
        }

        public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._barDockControlBottom;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._barDockControlBottom = value;
            }
        }

        public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._barDockControlLeft;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._barDockControlLeft = value;
            }
        }

        public virtual DevExpress.XtraBars.BarDockControl barDockControlRight
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._barDockControlRight;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._barDockControlRight = value;
            }
        }

        public virtual NTSBar tlbMain
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._tlbMain;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._tlbMain = value;
            }
        }

        public virtual NTSBarButtonItem tlbRipristina
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._tlbRipristina;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._tlbRipristina != null)
                {
                    this._tlbRipristina.ItemClick -= this.tlbRipristina_ItemClick;
                }

                this._tlbRipristina = value;
                if (this._tlbRipristina != null)
                {
                    this._tlbRipristina.ItemClick += this.tlbRipristina_ItemClick;
                }
            }
        }

        public virtual NTSBarButtonItem tlbSalva
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._tlbSalva;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._tlbSalva != null)
                {
                    this._tlbSalva.ItemClick -= this.tlbSalva_ItemClick;
                }

                this._tlbSalva = value;
                if (this._tlbSalva != null)
                {
                    this._tlbSalva.ItemClick += this.tlbSalva_ItemClick;
                }
            }
        }

        public virtual NTSBarButtonItem tlbGuida
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._tlbGuida;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._tlbGuida != null)
                {
                    this._tlbGuida.ItemClick -= this.tlbGuida_ItemClick;
                }

                this._tlbGuida = value;
                if (this._tlbGuida != null)
                {
                    this._tlbGuida.ItemClick += this.tlbGuida_ItemClick;
                }
            }
        }

        public virtual NTSBarButtonItem tlbEsci
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._tlbEsci;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._tlbEsci != null)
                {
                    this._tlbEsci.ItemClick -= this.tlbEsci_ItemClick;
                }

                this._tlbEsci = value;
                if (this._tlbEsci != null)
                {
                    this._tlbEsci.ItemClick += this.tlbEsci_ItemClick;
                }
            }
        }

        public virtual NTSLabel lbOpNome
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._lbOpNome;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._lbOpNome = value;
            }
        }

        public virtual NTSButton cmdAnnulla
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._cmdAnnulla;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._cmdAnnulla != null)
                {
                    this._cmdAnnulla.Click -= this.cmdAnnulla_Click;
                }

                this._cmdAnnulla = value;
                if (this._cmdAnnulla != null)
                {
                    this._cmdAnnulla.Click += this.cmdAnnulla_Click;
                }
            }
        }

        public virtual NTSButton cmdCambia
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._cmdCambia;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._cmdCambia != null)
                {
                    this._cmdCambia.Click -= this.cmdCambia_Click;
                }

                this._cmdCambia = value;
                if (this._cmdCambia != null)
                {
                    this._cmdCambia.Click += this.cmdCambia_Click;
                }
            }
        }

        public virtual NTSTextBoxStr edConfermaPwd
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._edConfermaPwd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._edConfermaPwd != null)
                {
                    this._edConfermaPwd.TextChanged -= this.edConfermaPwd_TextChanged;
                }

                this._edConfermaPwd = value;
                if (this._edConfermaPwd != null)
                {
                    this._edConfermaPwd.TextChanged += this.edConfermaPwd_TextChanged;
                }
            }
        }

        public virtual NTSTextBoxStr edNuovaPwd
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._edNuovaPwd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (this._edNuovaPwd != null)
                {
                    this._edNuovaPwd.TextChanged -= this.edNuovaPwd_TextChanged;
                }

                this._edNuovaPwd = value;
                if (this._edNuovaPwd != null)
                {
                    this._edNuovaPwd.TextChanged += this.edNuovaPwd_TextChanged;
                }
            }
        }

        public virtual NTSTextBoxStr edOpPasswd
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._edOpPasswd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._edOpPasswd = value;
            }
        }

        public virtual NTSLabel lbConfermaPwd
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._lbConfermaPwd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._lbConfermaPwd = value;
            }
        }

        public virtual NTSLabel lbNuovaPwd
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._lbNuovaPwd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._lbNuovaPwd = value;
            }
        }

        public virtual NTSLabel lbOpPasswd
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return this._lbOpPasswd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                this._lbOpPasswd = value;
            }
        }

        static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
    }
}
