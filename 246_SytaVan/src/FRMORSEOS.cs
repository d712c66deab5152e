/*
 * A modal dialog that collects the header of a new order: type, year, series, number, date,
 * bolla/fattura type and, when the company has the extra module, the TCO year and season. The
 * caller runs Init first, because it builds the controls. It then runs InitEntity before the form
 * loads, because Load reads its first type and internal flag from the attached CLEORGNOR entity.
 * Load seeds the fields from saved recent settings and then replays the type-change handler.
 * Changes to type, year or series re-propose the next number through ProponiNumdoc. Confirm checks
 * the input, saves the recent values and sets bOk before closing.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
    /// <summary>
    /// Dialog whose outcome the caller reads from bOk after it closes. On confirm the entity also
    /// receives the privilegia tipo bolla/fattura flag.
    /// </summary>
    public class FRMORSEOS : FRM__CHIL
    {

        public CLE__CLDP oCallParams;
        /// <summary>
        /// Set to true only at the end of cmdOk_Click, after every check has passed and the
        /// settings are saved. cmdAnnulla_Click sets it to false. Closing the window any other way
        /// leaves it at its previous value, which starts as false.
        /// </summary>
        public bool bOk;
        /// <summary>
        /// Entity attached by InitEntity and shared by every handler. It supplies the starting type
        /// and internal flag, the number proposal (LegNuma) and the tipo bf and season validation,
        /// and it receives the privilegia flag on confirm.
        /// </summary>
        public CLEORGNOR oCleGnor;
        /// <summary>
        /// When true, cmdOk_Click skips the check that the document date's year equals the order
        /// year. Load replaces it with the DisabilitaCheckAnnoData option.
        /// </summary>
        public bool bDisabilitaCheckAnnoData;

        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Static list holding a weak reference to every instance created, so the list itself never
        /// keeps a closed form alive.
        /// </summary>
        private static List<WeakReference> __ENCList = new List<WeakReference>();
        [System.Diagnostics.DebuggerNonUserCode()]
        public FRMORSEOS() : base()
        {
            // Hooks Load here, so the Load handler runs only when the form is shown, after Init
            // and InitEntity have already been called.
            Load += FRMORSEOS_Load;

            // The list is static and shared, so additions from several threads are serialised on
            // it.
            lock (__ENCList)
                __ENCList.Add(new WeakReference(this));
            // Defaults to running the year/date check until Load reads the saved option.
            bDisabilitaCheckAnnoData = false;
        }

        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container only when called from Dispose(), not from the
            // finaliser, then always lets the base class release its own resources.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public virtual NTSTextBoxNum edNumero
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edNumero;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _edNumero = value;
            }
        }
        private NTSTextBoxNum _edNumero;
        /// <summary>
        /// The setter detaches the handler from the old editor before attaching it to the new one,
        /// so swapping the control never leaves a duplicate or orphaned subscription. The other
        /// wired properties follow the same pattern.
        /// </summary>
        public virtual NTSTextBoxStr edSerie
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edSerie;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_edSerie != null)
                {
                    _edSerie.ValidatedAndChanged -= edSerie_ValidatedAndChanged;
                }
                _edSerie = value;
                if (_edSerie != null)
                {
                    _edSerie.ValidatedAndChanged += edSerie_ValidatedAndChanged;
                }
            }
        }
        private NTSTextBoxStr _edSerie;
        /// <summary>
        /// Wired to cbTipo_SelectedValueChanged. Because InitializeComponent assigns this property,
        /// setting SelectedValue during Load can already fire the handler.
        /// </summary>
        public virtual NTSComboBox cbTipo
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _cbTipo;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_cbTipo != null)
                {
                    _cbTipo.SelectedValueChanged -= cbTipo_SelectedValueChanged;
                }
                _cbTipo = value;
                if (_cbTipo != null)
                {
                    _cbTipo.SelectedValueChanged += cbTipo_SelectedValueChanged;
                }
            }
        }
        private NTSComboBox _cbTipo;
        /// <summary>
        /// Wired so that a validated change of year re-proposes the document number.
        /// </summary>
        public virtual NTSTextBoxNum edAnno
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edAnno;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_edAnno != null)
                {
                    _edAnno.ValidatedAndChanged -= edAnno_ValidatedAndChanged;
                }
                _edAnno = value;
                if (_edAnno != null)
                {
                    _edAnno.ValidatedAndChanged += edAnno_ValidatedAndChanged;
                }
            }
        }
        private NTSTextBoxNum _edAnno;
        public virtual NTSButton cmdAnnulla
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _cmdAnnulla;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_cmdAnnulla != null)
                {
                    _cmdAnnulla.Click -= cmdAnnulla_Click;
                }
                _cmdAnnulla = value;
                if (_cmdAnnulla != null)
                {
                    _cmdAnnulla.Click += cmdAnnulla_Click;
                }
            }
        }
        private NTSButton _cmdAnnulla;
        public virtual NTSButton cmdOk
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _cmdOk;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_cmdOk != null)
                {
                    _cmdOk.Click -= cmdOk_Click;
                }
                _cmdOk = value;
                if (_cmdOk != null)
                {
                    _cmdOk.Click += cmdOk_Click;
                }
            }
        }
        private NTSButton _cmdOk;
        public virtual NTSLabel lbNumero
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbNumero;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbNumero = value;
            }
        }
        private NTSLabel _lbNumero;
        public virtual NTSLabel lbSerie
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbSerie;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbSerie = value;
            }
        }
        private NTSLabel _lbSerie;
        public virtual NTSLabel lbAnno
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbAnno;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbAnno = value;
            }
        }
        private NTSLabel _lbAnno;
        public virtual NTSLabel lbTipo
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbTipo;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbTipo = value;
            }
        }
        private NTSLabel _lbTipo;
        public virtual NTSLabel lbAnnoTcLabel
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbAnnoTcLabel;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbAnnoTcLabel = value;
            }
        }
        private NTSLabel _lbAnnoTcLabel;
        public virtual NTSTextBoxNum edAnnoTc
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edAnnoTc;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _edAnnoTc = value;
            }
        }
        private NTSTextBoxNum _edAnnoTc;
        public virtual NTSLabel lbStagioneLabel
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbStagioneLabel;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbStagioneLabel = value;
            }
        }
        private NTSLabel _lbStagioneLabel;
        public virtual NTSTextBoxNum edStagione
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edStagione;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_edStagione != null)
                {
                    _edStagione.ValidatedAndChanged -= edStagione_ValidatedAndChanged;
                }
                _edStagione = value;
                if (_edStagione != null)
                {
                    _edStagione.ValidatedAndChanged += edStagione_ValidatedAndChanged;
                }
            }
        }
        private NTSTextBoxNum _edStagione;
        public virtual NTSLabel lbStagione
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbStagione;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbStagione = value;
            }
        }
        private NTSLabel _lbStagione;
        public virtual NTSTextBoxData edDatdoc
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edDatdoc;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _edDatdoc = value;
            }
        }
        private NTSTextBoxData _edDatdoc;
        public virtual NTSLabel lbDatdoc
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbDatdoc;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbDatdoc = value;
            }
        }
        private NTSLabel _lbDatdoc;
        /// <summary>
        /// Wired so that toggling the internal production flag re-derives the default bolla/fattura
        /// type, which for type H depends on this box.
        /// </summary>
        public virtual NTSCheckBox ckOpInterni
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ckOpInterni;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_ckOpInterni != null)
                {
                    _ckOpInterni.CheckedChanged -= ckOpInterni_CheckedChanged;
                }
                _ckOpInterni = value;
                if (_ckOpInterni != null)
                {
                    _ckOpInterni.CheckedChanged += ckOpInterni_CheckedChanged;
                }
            }
        }
        private NTSCheckBox _ckOpInterni;
        public virtual NTSLabel lbTipobf
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbTipobf;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbTipobf = value;
            }
        }
        private NTSLabel _lbTipobf;
        public virtual NTSLabel lbTipobfLabel
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _lbTipobfLabel;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lbTipobfLabel = value;
            }
        }
        private NTSLabel _lbTipobfLabel;
        /// <summary>
        /// Wired to edTipoBf_ValidatedAndChanged, which checks the typed code against the entity
        /// and fills lbTipobf with its description.
        /// </summary>
        public virtual NTSTextBoxNum edTipobf
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _edTipobf;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_edTipobf != null)
                {
                    _edTipobf.ValidatedAndChanged -= edTipoBf_ValidatedAndChanged;
                }
                _edTipobf = value;
                if (_edTipobf != null)
                {
                    _edTipobf.ValidatedAndChanged += edTipoBf_ValidatedAndChanged;
                }
            }
        }
        private NTSTextBoxNum _edTipobf;
        public virtual NTSPanel pnConfermaFocus
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _pnConfermaFocus;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnConfermaFocus = value;
            }
        }
        private NTSPanel _pnConfermaFocus;
        public virtual NTSCheckBox ckPrivilegiaTipoBF_CF
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ckPrivilegiaTipoBF_CF;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ckPrivilegiaTipoBF_CF = value;
            }
        }
        private NTSCheckBox _ckPrivilegiaTipoBF_CF;
        public virtual NTSPanel pnOrdine
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _pnOrdine;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnOrdine = value;
            }
        }
        private NTSPanel _pnOrdine;

        /// <summary>
        /// Creates every control, brackets the property setup with BeginInit/SuspendLayout and
        /// EndInit/ResumeLayout so that editors and panels apply their settings in one pass, then
        /// nests the fields in pnOrdine and the two buttons in pnConfermaFocus. The literal year
        /// and date values set here are placeholders that Load overwrites.
        /// </summary>
        public virtual void InitializeComponent()
        {
            this.edNumero = new NTSTextBoxNum();
            this.edSerie = new NTSTextBoxStr();
            this.cbTipo = new NTSComboBox();
            this.edAnno = new NTSTextBoxNum();
            this.cmdAnnulla = new NTSButton();
            this.cmdOk = new NTSButton();
            this.lbNumero = new NTSLabel();
            this.lbSerie = new NTSLabel();
            this.lbAnno = new NTSLabel();
            this.lbTipo = new NTSLabel();
            this.pnOrdine = new NTSPanel();
            this.ckPrivilegiaTipoBF_CF = new NTSCheckBox();
            this.lbTipobf = new NTSLabel();
            this.lbStagione = new NTSLabel();
            this.lbTipobfLabel = new NTSLabel();
            this.lbStagioneLabel = new NTSLabel();
            this.edTipobf = new NTSTextBoxNum();
            this.edStagione = new NTSTextBoxNum();
            this.ckOpInterni = new NTSCheckBox();
            this.lbAnnoTcLabel = new NTSLabel();
            this.edAnnoTc = new NTSTextBoxNum();
            this.edDatdoc = new NTSTextBoxData();
            this.lbDatdoc = new NTSLabel();
            this.pnConfermaFocus = new NTSPanel();
            ((System.ComponentModel.ISupportInitialize)this.dttSmartArt).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edNumero.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edSerie.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cbTipo.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edAnno.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.pnOrdine).BeginInit();
            this.pnOrdine.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.ckPrivilegiaTipoBF_CF.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edTipobf.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edStagione.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.ckOpInterni.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edAnnoTc.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.edDatdoc.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.pnConfermaFocus).BeginInit();
            this.pnConfermaFocus.SuspendLayout();
            this.SuspendLayout();
            // 
            // frmPopup
            // 
            this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info;
            this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
            this.frmPopup.Appearance.Options.UseBackColor = true;
            this.frmPopup.Appearance.Options.UseImage = true;
            // 
            // frmAuto
            // 
            this.frmAuto.Appearance.BackColor = System.Drawing.Color.Black;
            this.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
            this.frmAuto.Appearance.Options.UseBackColor = true;
            this.frmAuto.Appearance.Options.UseImage = true;
            // 
            // edNumero
            // 
            this.edNumero.Cursor = System.Windows.Forms.Cursors.Default;
            this.edNumero.EditValue = "0";
            this.edNumero.Location = new System.Drawing.Point(74, 48);
            this.edNumero.Name = "edNumero";
            this.edNumero.NTSDbField = "";
            this.edNumero.NTSFormat = "0";
            this.edNumero.NTSForzaVisZoom = false;
            this.edNumero.NTSOldValue = "";
            this.edNumero.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.edNumero.Properties.Appearance.Options.UseBackColor = true;
            this.edNumero.Properties.Appearance.Options.UseTextOptions = true;
            this.edNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.edNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edNumero.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edNumero.Properties.AutoHeight = false;
            this.edNumero.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edNumero.Properties.MaxLength = 9;
            this.edNumero.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edNumero.Size = new System.Drawing.Size(97, 20);
            this.edNumero.TabIndex = 8;
            // 
            // edSerie
            // 
            this.edSerie.Cursor = System.Windows.Forms.Cursors.Default;
            this.edSerie.EditValue = " ";
            this.edSerie.Location = new System.Drawing.Point(245, 27);
            this.edSerie.Name = "edSerie";
            this.edSerie.NTSDbField = "";
            this.edSerie.NTSForzaVisZoom = false;
            this.edSerie.NTSOldValue = " ";
            this.edSerie.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.edSerie.Properties.Appearance.Options.UseBackColor = true;
            this.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edSerie.Properties.AutoHeight = false;
            this.edSerie.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edSerie.Properties.MaxLength = 1;
            this.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edSerie.Size = new System.Drawing.Size(45, 20);
            this.edSerie.TabIndex = 0;
            // 
            // cbTipo
            // 
            this.cbTipo.Cursor = System.Windows.Forms.Cursors.Default;
            this.cbTipo.DataSource = null;
            this.cbTipo.DisplayMember = "";
            this.cbTipo.Location = new System.Drawing.Point(74, 4);
            this.cbTipo.Name = "cbTipo";
            this.cbTipo.NTSDbField = "";
            this.cbTipo.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.cbTipo.Properties.Appearance.Options.UseBackColor = true;
            this.cbTipo.Properties.AutoHeight = false;
            this.cbTipo.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            this.cbTipo.Properties.DropDownRows = 30;
            this.cbTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            this.cbTipo.SelectedValue = "";
            this.cbTipo.Size = new System.Drawing.Size(222, 20);
            this.cbTipo.TabIndex = 0;
            this.cbTipo.ValueMember = "";
            // 
            // edAnno
            // 
            this.edAnno.Cursor = System.Windows.Forms.Cursors.Default;
            this.edAnno.EditValue = "2008";
            this.edAnno.Location = new System.Drawing.Point(74, 26);
            this.edAnno.Name = "edAnno";
            this.edAnno.NTSDbField = "";
            this.edAnno.NTSFormat = "0";
            this.edAnno.NTSForzaVisZoom = false;
            this.edAnno.NTSOldValue = "2008";
            this.edAnno.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.edAnno.Properties.Appearance.Options.UseBackColor = true;
            this.edAnno.Properties.Appearance.Options.UseTextOptions = true;
            this.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edAnno.Properties.AutoHeight = false;
            this.edAnno.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edAnno.Size = new System.Drawing.Size(53, 20);
            this.edAnno.TabIndex = 0;
            // 
            // cmdAnnulla
            // 
            this.cmdAnnulla.Anchor = (AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right);
            this.cmdAnnulla.ImagePath = "";
            this.cmdAnnulla.ImageText = "";
            this.cmdAnnulla.Location = new System.Drawing.Point(3, 54);
            this.cmdAnnulla.Name = "cmdAnnulla";
            this.cmdAnnulla.NTSContextMenu = null;
            this.cmdAnnulla.Size = new System.Drawing.Size(116, 22);
            this.cmdAnnulla.TabIndex = 1;
            this.cmdAnnulla.Text = "&Annulla";
            // 
            // cmdOk
            // 
            this.cmdOk.Anchor = (AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right);
            this.cmdOk.ImagePath = "";
            this.cmdOk.ImageText = "";
            this.cmdOk.Location = new System.Drawing.Point(3, 25);
            this.cmdOk.Name = "cmdOk";
            this.cmdOk.NTSContextMenu = null;
            this.cmdOk.Size = new System.Drawing.Size(116, 23);
            this.cmdOk.TabIndex = 2;
            this.cmdOk.Text = "&Conferma";
            // 
            // lbNumero
            // 
            this.lbNumero.AutoSize = true;
            this.lbNumero.BackColor = System.Drawing.Color.Transparent;
            this.lbNumero.Location = new System.Drawing.Point(10, 51);
            this.lbNumero.Name = "lbNumero";
            this.lbNumero.NTSDbField = "";
            this.lbNumero.Size = new System.Drawing.Size(44, 13);
            this.lbNumero.TabIndex = 3;
            this.lbNumero.Text = "Numero";
            this.lbNumero.Tooltip = "";
            this.lbNumero.UseMnemonic = false;
            // 
            // lbSerie
            // 
            this.lbSerie.AutoSize = true;
            this.lbSerie.BackColor = System.Drawing.Color.Transparent;
            this.lbSerie.Location = new System.Drawing.Point(203, 30);
            this.lbSerie.Name = "lbSerie";
            this.lbSerie.NTSDbField = "";
            this.lbSerie.Size = new System.Drawing.Size(31, 13);
            this.lbSerie.TabIndex = 4;
            this.lbSerie.Text = "Serie";
            this.lbSerie.Tooltip = "";
            this.lbSerie.UseMnemonic = false;
            // 
            // lbAnno
            // 
            this.lbAnno.AutoSize = true;
            this.lbAnno.BackColor = System.Drawing.Color.Transparent;
            this.lbAnno.Location = new System.Drawing.Point(10, 29);
            this.lbAnno.Name = "lbAnno";
            this.lbAnno.NTSDbField = "";
            this.lbAnno.Size = new System.Drawing.Size(32, 13);
            this.lbAnno.TabIndex = 5;
            this.lbAnno.Text = "Anno";
            this.lbAnno.Tooltip = "";
            this.lbAnno.UseMnemonic = false;
            // 
            // lbTipo
            // 
            this.lbTipo.AutoSize = true;
            this.lbTipo.BackColor = System.Drawing.Color.Transparent;
            this.lbTipo.Location = new System.Drawing.Point(10, 7);
            this.lbTipo.Name = "lbTipo";
            this.lbTipo.NTSDbField = "";
            this.lbTipo.Size = new System.Drawing.Size(27, 13);
            this.lbTipo.TabIndex = 6;
            this.lbTipo.Text = "Tipo";
            this.lbTipo.Tooltip = "";
            this.lbTipo.UseMnemonic = false;
            // 
            // pnOrdine
            // 
            this.pnOrdine.AllowDrop = true;
            this.pnOrdine.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnOrdine.Appearance.Options.UseBackColor = true;
            this.pnOrdine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnOrdine.Controls.Add(this.ckPrivilegiaTipoBF_CF);
            this.pnOrdine.Controls.Add(this.lbTipobf);
            this.pnOrdine.Controls.Add(this.lbStagione);
            this.pnOrdine.Controls.Add(this.lbTipobfLabel);
            this.pnOrdine.Controls.Add(this.lbStagioneLabel);
            this.pnOrdine.Controls.Add(this.edTipobf);
            this.pnOrdine.Controls.Add(this.edStagione);
            this.pnOrdine.Controls.Add(this.ckOpInterni);
            this.pnOrdine.Controls.Add(this.lbAnnoTcLabel);
            this.pnOrdine.Controls.Add(this.edAnnoTc);
            this.pnOrdine.Controls.Add(this.edDatdoc);
            this.pnOrdine.Controls.Add(this.lbDatdoc);
            this.pnOrdine.Controls.Add(this.lbTipo);
            this.pnOrdine.Controls.Add(this.edAnno);
            this.pnOrdine.Controls.Add(this.lbAnno);
            this.pnOrdine.Controls.Add(this.edSerie);
            this.pnOrdine.Controls.Add(this.lbSerie);
            this.pnOrdine.Controls.Add(this.cbTipo);
            this.pnOrdine.Controls.Add(this.lbNumero);
            this.pnOrdine.Controls.Add(this.edNumero);
            this.pnOrdine.Cursor = System.Windows.Forms.Cursors.Default;
            this.pnOrdine.Location = new System.Drawing.Point(2, 8);
            this.pnOrdine.Name = "pnOrdine";
            this.pnOrdine.NTSActiveTrasparency = true;
            this.pnOrdine.Size = new System.Drawing.Size(472, 193);
            this.pnOrdine.TabIndex = 9;
            this.pnOrdine.Text = "NtsPanel1";
            // 
            // ckPrivilegiaTipoBF_CF
            // 
            this.ckPrivilegiaTipoBF_CF.Cursor = System.Windows.Forms.Cursors.Default;
            this.ckPrivilegiaTipoBF_CF.Location = new System.Drawing.Point(13, 114);
            this.ckPrivilegiaTipoBF_CF.Name = "ckPrivilegiaTipoBF_CF";
            this.ckPrivilegiaTipoBF_CF.NTSCheckValue = "S";
            this.ckPrivilegiaTipoBF_CF.NTSUnCheckValue = "N";
            this.ckPrivilegiaTipoBF_CF.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.ckPrivilegiaTipoBF_CF.Properties.Appearance.Options.UseBackColor = true;
            this.ckPrivilegiaTipoBF_CF.Properties.AutoHeight = false;
            this.ckPrivilegiaTipoBF_CF.Properties.Caption = "Privilegia tipo bolla/fattura indicato in Anagrafica Clienti/Fornitori";
            this.ckPrivilegiaTipoBF_CF.Size = new System.Drawing.Size(352, 19);
            this.ckPrivilegiaTipoBF_CF.TabIndex = 56;
            // 
            // lbTipobf
            // 
            this.lbTipobf.BackColor = System.Drawing.Color.Transparent;
            this.lbTipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lbTipobf.Location = new System.Drawing.Point(133, 92);
            this.lbTipobf.Name = "lbTipobf";
            this.lbTipobf.NTSDbField = "";
            this.lbTipobf.Size = new System.Drawing.Size(336, 20);
            this.lbTipobf.TabIndex = 54;
            this.lbTipobf.Tooltip = "";
            this.lbTipobf.UseMnemonic = false;
            // 
            // lbStagione
            // 
            this.lbStagione.BackColor = System.Drawing.Color.Transparent;
            this.lbStagione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lbStagione.Location = new System.Drawing.Point(133, 161);
            this.lbStagione.Name = "lbStagione";
            this.lbStagione.NTSDbField = "";
            this.lbStagione.Size = new System.Drawing.Size(336, 20);
            this.lbStagione.TabIndex = 50;
            this.lbStagione.Tooltip = "";
            this.lbStagione.UseMnemonic = false;
            // 
            // lbTipobfLabel
            // 
            this.lbTipobfLabel.AutoSize = true;
            this.lbTipobfLabel.BackColor = System.Drawing.Color.Transparent;
            this.lbTipobfLabel.Location = new System.Drawing.Point(10, 95);
            this.lbTipobfLabel.Name = "lbTipobfLabel";
            this.lbTipobfLabel.NTSDbField = "";
            this.lbTipobfLabel.Size = new System.Drawing.Size(40, 13);
            this.lbTipobfLabel.TabIndex = 52;
            this.lbTipobfLabel.Text = "Tipo Bf";
            this.lbTipobfLabel.Tooltip = "";
            this.lbTipobfLabel.UseMnemonic = false;
            // 
            // lbStagioneLabel
            // 
            this.lbStagioneLabel.AutoSize = true;
            this.lbStagioneLabel.BackColor = System.Drawing.Color.Transparent;
            this.lbStagioneLabel.Location = new System.Drawing.Point(10, 164);
            this.lbStagioneLabel.Name = "lbStagioneLabel";
            this.lbStagioneLabel.NTSDbField = "";
            this.lbStagioneLabel.Size = new System.Drawing.Size(49, 13);
            this.lbStagioneLabel.TabIndex = 12;
            this.lbStagioneLabel.Text = "Stagione";
            this.lbStagioneLabel.Tooltip = "";
            this.lbStagioneLabel.UseMnemonic = false;
            // 
            // edTipobf
            // 
            this.edTipobf.Cursor = System.Windows.Forms.Cursors.Default;
            this.edTipobf.EditValue = "0";
            this.edTipobf.Location = new System.Drawing.Point(74, 92);
            this.edTipobf.Name = "edTipobf";
            this.edTipobf.NTSDbField = "";
            this.edTipobf.NTSFormat = "0";
            this.edTipobf.NTSForzaVisZoom = false;
            this.edTipobf.NTSOldValue = "";
            this.edTipobf.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.edTipobf.Properties.Appearance.Options.UseBackColor = true;
            this.edTipobf.Properties.Appearance.Options.UseTextOptions = true;
            this.edTipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.edTipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edTipobf.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edTipobf.Properties.AutoHeight = false;
            this.edTipobf.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edTipobf.Properties.MaxLength = 9;
            this.edTipobf.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edTipobf.Size = new System.Drawing.Size(53, 20);
            this.edTipobf.TabIndex = 53;
            // 
            // edStagione
            // 
            this.edStagione.Cursor = System.Windows.Forms.Cursors.Default;
            this.edStagione.EditValue = "0";
            this.edStagione.Location = new System.Drawing.Point(74, 161);
            this.edStagione.Name = "edStagione";
            this.edStagione.NTSDbField = "";
            this.edStagione.NTSFormat = "0";
            this.edStagione.NTSForzaVisZoom = false;
            this.edStagione.NTSOldValue = "";
            this.edStagione.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.edStagione.Properties.Appearance.Options.UseBackColor = true;
            this.edStagione.Properties.Appearance.Options.UseTextOptions = true;
            this.edStagione.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.edStagione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edStagione.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edStagione.Properties.AutoHeight = false;
            this.edStagione.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edStagione.Properties.MaxLength = 9;
            this.edStagione.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edStagione.Size = new System.Drawing.Size(53, 20);
            this.edStagione.TabIndex = 13;
            // 
            // ckOpInterni
            // 
            this.ckOpInterni.Cursor = System.Windows.Forms.Cursors.Default;
            this.ckOpInterni.Location = new System.Drawing.Point(188, 70);
            this.ckOpInterni.Name = "ckOpInterni";
            this.ckOpInterni.NTSCheckValue = "S";
            this.ckOpInterni.NTSUnCheckValue = "N";
            this.ckOpInterni.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.ckOpInterni.Properties.Appearance.Options.UseBackColor = true;
            this.ckOpInterni.Properties.AutoHeight = false;
            this.ckOpInterni.Properties.Caption = "Ordini &interni di produzione";
            this.ckOpInterni.Size = new System.Drawing.Size(156, 19);
            this.ckOpInterni.TabIndex = 11;
            // 
            // lbAnnoTcLabel
            // 
            this.lbAnnoTcLabel.AutoSize = true;
            this.lbAnnoTcLabel.BackColor = System.Drawing.Color.Transparent;
            this.lbAnnoTcLabel.Location = new System.Drawing.Point(10, 142);
            this.lbAnnoTcLabel.Name = "lbAnnoTcLabel";
            this.lbAnnoTcLabel.NTSDbField = "";
            this.lbAnnoTcLabel.Size = new System.Drawing.Size(56, 13);
            this.lbAnnoTcLabel.TabIndex = 10;
            this.lbAnnoTcLabel.Text = "Anno (TC)";
            this.lbAnnoTcLabel.Tooltip = "";
            this.lbAnnoTcLabel.UseMnemonic = false;
            // 
            // edAnnoTc
            // 
            this.edAnnoTc.Cursor = System.Windows.Forms.Cursors.Default;
            this.edAnnoTc.EditValue = "2008";
            this.edAnnoTc.Location = new System.Drawing.Point(74, 139);
            this.edAnnoTc.Name = "edAnnoTc";
            this.edAnnoTc.NTSDbField = "";
            this.edAnnoTc.NTSFormat = "0";
            this.edAnnoTc.NTSForzaVisZoom = false;
            this.edAnnoTc.NTSOldValue = "2008";
            this.edAnnoTc.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.edAnnoTc.Properties.Appearance.Options.UseBackColor = true;
            this.edAnnoTc.Properties.Appearance.Options.UseTextOptions = true;
            this.edAnnoTc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.edAnnoTc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edAnnoTc.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edAnnoTc.Properties.AutoHeight = false;
            this.edAnnoTc.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edAnnoTc.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edAnnoTc.Size = new System.Drawing.Size(53, 20);
            this.edAnnoTc.TabIndex = 11;
            // 
            // edDatdoc
            // 
            this.edDatdoc.Cursor = System.Windows.Forms.Cursors.Default;
            this.edDatdoc.EditValue = "01/01/1900";
            this.edDatdoc.Location = new System.Drawing.Point(74, 70);
            this.edDatdoc.Name = "edDatdoc";
            this.edDatdoc.NTSDbField = "";
            this.edDatdoc.NTSForzaVisZoom = false;
            this.edDatdoc.NTSOldValue = "";
            this.edDatdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
            this.edDatdoc.Properties.AppearanceDisabled.Options.UseForeColor = true;
            this.edDatdoc.Properties.AutoHeight = false;
            this.edDatdoc.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edDatdoc.Properties.MaxLength = 65536;
            this.edDatdoc.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edDatdoc.Size = new System.Drawing.Size(97, 20);
            this.edDatdoc.TabIndex = 10;
            // 
            // lbDatdoc
            // 
            this.lbDatdoc.AutoSize = true;
            this.lbDatdoc.BackColor = System.Drawing.Color.Transparent;
            this.lbDatdoc.Location = new System.Drawing.Point(10, 73);
            this.lbDatdoc.Name = "lbDatdoc";
            this.lbDatdoc.NTSDbField = "";
            this.lbDatdoc.Size = new System.Drawing.Size(30, 13);
            this.lbDatdoc.TabIndex = 9;
            this.lbDatdoc.Text = "Data";
            this.lbDatdoc.Tooltip = "";
            this.lbDatdoc.UseMnemonic = false;
            // 
            // pnConfermaFocus
            // 
            this.pnConfermaFocus.AllowDrop = true;
            this.pnConfermaFocus.Anchor = (AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right);
            this.pnConfermaFocus.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnConfermaFocus.Appearance.Options.UseBackColor = true;
            this.pnConfermaFocus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnConfermaFocus.Controls.Add(this.cmdOk);
            this.pnConfermaFocus.Controls.Add(this.cmdAnnulla);
            this.pnConfermaFocus.Cursor = System.Windows.Forms.Cursors.Default;
            this.pnConfermaFocus.Location = new System.Drawing.Point(478, 122);
            this.pnConfermaFocus.Name = "pnConfermaFocus";
            this.pnConfermaFocus.NTSActiveTrasparency = true;
            this.pnConfermaFocus.Size = new System.Drawing.Size(122, 79);
            this.pnConfermaFocus.TabIndex = 10;
            this.pnConfermaFocus.Text = "NtsPanel1";
            // 
            // FRMORSEOS
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.ClientSize = new System.Drawing.Size(605, 204);
            this.Controls.Add(this.pnConfermaFocus);
            this.Controls.Add(this.pnOrdine);
            this.Cursor = System.Windows.Forms.Cursors.Default;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FRMORSEOS";
            this.Text = "NUOVO ORDINE";
            ((System.ComponentModel.ISupportInitialize)this.dttSmartArt).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edNumero.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edSerie.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cbTipo.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edAnno.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.pnOrdine).EndInit();
            this.pnOrdine.ResumeLayout(false);
            this.pnOrdine.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.ckPrivilegiaTipoBF_CF.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edTipobf.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edStagione.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.ckOpInterni.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edAnnoTc.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.edDatdoc.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.pnConfermaFocus).EndInit();
            this.pnConfermaFocus.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Stores the menu, application and call parameters, chooses the company, and only then
        /// builds the controls. It therefore has to be called before the form is shown, and it
        /// returns true in every case.
        /// </summary>
        public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string Ditta, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
        {
            oMenu = Menu;
            oApp = oMenu.App;
            oCallParams = Param;
            // An empty or null Ditta falls back to the application's current company.
            // DittaCorrente later selects which module flags apply.
            if (!string.IsNullOrEmpty(Ditta))
                DittaCorrente = Ditta;
            else
            {
                DittaCorrente = oApp.Ditta;
            }
            GctlTipoDoc = "";

            InitializeComponent();

            // Taken right after InitializeComponent, so the designer size, 605x204 client, becomes
            // the smallest size the user can shrink to.
            MinimumSize = Size;

            return true;
        }

        /// <summary>
        /// Must run before Load, which dereferences oCleGnor without a null check. RemoteEvent is
        /// routed to the base class handler GestisciEventiEntity.
        /// </summary>
        public virtual void InitEntity(ref CLEORGNOR cleGnor)
        {
            oCleGnor = cleGnor;
            oCleGnor.RemoteEvent += this.GestisciEventiEntity;
        }

        /// <summary>
        /// Binds the type list and gives each editor its caption, format and range. Everything sits
        /// between InitControlsBeginEndInit(false) and (true), and the closing call stays outside
        /// the try so it still runs when a setup step throws.
        /// </summary>
        public virtual void InitControls()
        {
            object oForm = this;
            InitControlsBeginEndInit(this, false);
            try
            {
                // Fixed list of three types: code O, H or X as the value and the text as the
                // display. These codes drive every type switch in the form.
                var dt = new DataTable();
                dt.Columns.Add("cod", typeof(string));
                dt.Columns.Add("val", typeof(string));
                dt.Rows.Add(new object[] { "O", "Ordine fornitore" });
                dt.Rows.Add(new object[] { "H", "Ordine di produzione" });
                dt.Rows.Add(new object[] { "X", "Impegno Trasferimento" });
                cbTipo.DataSource = dt;
                cbTipo.ValueMember = "cod";
                cbTipo.DisplayMember = "val";
                // The year accepts up to 4 digits from 1900 to 2099. So 2024 is accepted and 1899
                // is outside the range.
                edAnno.NTSSetParam(oMenu, oApp.Tr(ref oForm, 128230023057311727L, "Anno"), "0", 4, 1900M, 2099M);
                edSerie.NTSSetParam(oMenu, oApp.Tr(ref oForm, 128230023057467900L, "Serie"), CLN__STD.SerieMaxLen, false);
                cbTipo.NTSSetParam(oApp.Tr(ref oForm, 128230023057624073L, "Tipo documento"));
                // The number accepts up to 9 digits, from 0 to 999999999. Zero is allowed here but
                // refused later by cmdOk_Click.
                edNumero.NTSSetParam(oMenu, oApp.Tr(ref oForm, 128230023057780246L, "Numero"), "0", 9, 0M, 999999999M);
                edAnnoTc.NTSSetParam(oMenu, oApp.Tr(ref oForm, 128602577224531250L, "Anno TCO"), "0", 4, 1900M, 2099M);
                // Tipo bf and season are bound to lookup tables through the numeric identifiers
                // passed here, so their codes are validated and described in the handlers further
                // down.
                edTipobf.NTSSetParamTabe(oMenu, oApp.Tr(ref oForm, 128602577538750000L, "Tipo bolla/fattura"), 283);
                edStagione.NTSSetParamTabe(oMenu, oApp.Tr(ref oForm, 128607804532656250L, "Stagione"), 263);
                ckOpInterni.NTSSetParam(oMenu, oApp.Tr(ref oForm, 128607823731718750L, "Ordini interni di prod."), "S", "N");
                edDatdoc.NTSSetParam(oMenu, oApp.Tr(ref oForm, 128607823732187500L, "Data documento"), false);
                ckPrivilegiaTipoBF_CF.NTSSetParam(oMenu, oApp.Tr(ref oForm, 130433193399001928L, "Privilegia tipo bolla/fattura indicato in Anagrafica Clienti/Fornitori"), "S", "N");
                NTSScriptExec("InitControls", oForm, null);
            }
            catch (Exception ex)
            {
                // Setup errors are reported through GestError instead of being raised, so the form
                // still opens with whatever was configured before the failure.
                object oErrForm = this;
                var cError = CLN__STD.GestError(ex, ref oErrForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
            InitControlsBeginEndInit(this, true);
        }

        /// <summary>
        /// Fills the defaults in a set order: current values, then saved recent values, then the
        /// module-dependent fields, then the base-class rules and defaults, and finally a forced
        /// replay of the type change.
        /// </summary>
        public virtual void FRMORSEOS_Load(object sender, EventArgs e)
        {
            try
            {
                InitControls();
                edAnno.Text = DateTime.Now.Year.ToString();
                edAnnoTc.Text = edAnno.Text;
                edDatdoc.Text = DateTime.Now.ToShortDateString();
                // Falls back to the current year when no recent value is stored.
                edAnno.Text = oMenu.GetSettingBus("Bsorgsor", "Recent", ".", "AnnoOrdineNuovo", DateTime.Now.Year.ToString(), " ", DateTime.Now.Year.ToString());
                edSerie.Text = oMenu.GetSettingBus("Bsorgsor", "Recent", ".", "SerieOrdineNuovo", " ", " ", " ");
                // The stored option is converted with Conversions.ToBoolean, so "0" gives false
                // and the year/date check stays active.
                bDisabilitaCheckAnnoData = Conversions.ToBoolean(oMenu.GetSettingBus("BSORGNOR", "Opzioni", ".", "DisabilitaCheckAnnoData", "0", " ", "0"));
                // The entity's list type selects the starting type. A value outside O/H/X leaves
                // no matching row selected.
                cbTipo.SelectedValue = oCleGnor.strOrdlistTipork;
                ckOpInterni.Checked = oCleGnor.bOpInterni;
                // Bit value 4 of the company's module flags gates the TCO year and season. With
                // the bit clear, for example flags 3, since 3 & 4 = 0, the form is shortened to
                // height 174 and both fields are disabled. With the bit set, for example 6, they
                // are loaded from recent settings.
                if ((oMenu.ModuliExtDittaDitt(DittaCorrente) & 4) == 0)
                {
                    // The minimum height is cleared first, otherwise the minimum size taken in
                    // Init would block the shorter height.
                    MinimumSize = new System.Drawing.Size(Width, 0);
                    Height = 174;
                    edAnnoTc.Enabled = false;
                    edStagione.Enabled = false;
                }
                else
                {
                    edAnnoTc.Text = oMenu.GetSettingBus("Bsorgsor", "Recent", ".", "AnnoTCOrdineNuovo", DateTime.Now.Year.ToString(), " ", DateTime.Now.Year.ToString());
                    edStagione.Text = oMenu.GetSettingBus("Bsorgsor", "Recent", ".", "StagioneOrdineNuovo", "0", " ", "0");
                }
                GctlSetRoules();
                GctlApplicaDefaultValue(false);
                // Called directly so that the forced series, the default tipo bf and the proposed
                // number reflect the final type and defaults, whether or not the earlier
                // SelectedValue assignment raised the event.
                cbTipo_SelectedValueChanged(cbTipo, null);
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Checks the input in a fixed order and stops at the first failure with a message: date
        /// year against order year, non-zero tipo bf, non-zero season when the module bit is set,
        /// non-zero number. Only after all of these pass does it save the recent values and close
        /// with bOk set.
        /// </summary>
        public virtual void cmdOk_Click(object sender, EventArgs e)
        {
            string cTipo_Doc = "";
            object oForm = this;

            try
            {
                // For example, date 15/03/2024 with year 2023 fails here, and date 01/01/2024 with
                // year 2024 passes. bDisabilitaCheckAnnoData bypasses this comparison completely.
                if (!bDisabilitaCheckAnnoData && (DateAndTime.Year(CLN__STD.NTSCDate(edDatdoc.Text)) != CLN__STD.NTSCInt(edAnno.Text)))
                {
                    oApp.MsgBoxErr(oApp.Tr(ref oForm, 128607818533437500L, "Attenzione!\r\n\r\nL'anno della 'Data ordine' (|" + edDatdoc.Text + "|)\r\nnon corrisponde all'anno indicato (|" + edAnno.Text + "|).\r\n\r\nGenerazione ordini da proposte d'ordine non possibile."));
                    return;
                }
                else if (CLN__STD.NTSCInt(edTipobf.Text) == 0)
                {
                    // Tipo bf 0 is refused, and that includes a blank field, which converts to 0.
                    oApp.MsgBoxErr(oApp.Tr(ref oForm, 128607819056875000L, "Tipo bolla/fattura obbligatorio.\r\n\r\nGenerazione ordini da proposte d'ordine non possibile."));
                    return;
                }
                else if (CLN__STD.NTSCInt(edStagione.Text) == 0 && (oMenu.ModuliExtDittaDitt(DittaCorrente) & 4) != 0)
                {
                    // The season is mandatory only for companies with module bit 4. Without that
                    // bit, season 0 passes.
                    oApp.MsgBoxErr(oApp.Tr(ref oForm, 128607820231093750L, "Stagione obbligatoria.\r\n\r\nGenerazione ordini da proposte d'ordine non possibile."));
                    return;
                }
                else if (CLN__STD.NTSCInt(edNumero.Text) == 0)
                {
                    oApp.MsgBoxErr(oApp.Tr(ref oForm, 128607820246562500L, "Il numero documento deve essere diverso da 0.\r\n\r\nGenerazione ordini da proposte d'ordine non possibile."));
                    return;
                }
                // Same mapping as the type and checkbox handlers: O gives OF, H gives OP when
                // internal production is ticked and OT otherwise, X gives IT, and any other value
                // leaves the code empty.
                string tipork = Conversions.ToString(cbTipo.SelectedValue);
                switch (tipork)
                {
                    case "O":
                        {
                            cTipo_Doc = "OF";
                            break;
                        }
                    case "H":
                        {
                            if (ckOpInterni.Checked)
                                cTipo_Doc = "OP";
                            else
                            {
                                cTipo_Doc = "OT";
                            }

                            break;
                        }
                    case "X":
                        {
                            cTipo_Doc = "IT";
                            break;
                        }
                }
                // The year and series are remembered for the next new order and read back in Load.
                oMenu.SaveSettingBus("Bsorgsor", "Recent", ".", "AnnoOrdineNuovo", edAnno.Text, " ", "NS.", "...", "...");
                oMenu.SaveSettingBus("Bsorgsor", "Recent", ".", "SerieOrdineNuovo", edSerie.Text, " ", "NS.", "...", "...");
                // The tipo bf is stored per document code, under keys such as TipoBFNuovoOF, so
                // each type recalls its own last value. With no code it is not saved.
                if (!string.Equals(cTipo_Doc, "", StringComparison.Ordinal))
                    oMenu.SaveSettingBus("Bsorgnor", "Recent", ".", "TipoBFNuovo" + cTipo_Doc, edTipobf.Text, " ", "NS.", "...", "...");
                // The TCO year and season are saved only when the module bit is set, which matches
                // Load, where they are read only in that case.
                if ((oMenu.ModuliExtDittaDitt(DittaCorrente) & 4) != 0)
                {
                    oMenu.SaveSettingBus("Bsorgsor", "Recent", ".", "AnnoTcOrdineNuovo", edAnnoTc.Text, " ", "NS.", "...", "...");
                    oMenu.SaveSettingBus("Bsorgsor", "Recent", ".", "StagioneOrdineNuovo", edStagione.Text, " ", "NS.", "...", "...");
                }
                // The flag is handed to the entity before bOk is raised, so a caller that sees bOk
                // true already finds it set.
                oCleGnor.bPrivilegiaTipoBF_CF = ckPrivilegiaTipoBF_CF.Checked;
                bOk = true;
                Close();
            }
            catch (Exception ex)
            {
                object oErrForm = this;
                var cError = CLN__STD.GestError(ex, ref oErrForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Marks the dialog as cancelled and closes it without saving any setting or touching the
        /// entity.
        /// </summary>
        public virtual void cmdAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                bOk = false;
                Close();
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Re-derives the series rule, the default tipo bf and the proposed number whenever the
        /// type changes. Load also calls it directly.
        /// </summary>
        public virtual void cbTipo_SelectedValueChanged(object sender, EventArgs e)
        {
            string cTipo_Doc = "";
            string cTipo_Bf = "";
            try
            {
                // A per-type SoloSerie option, with "?" as the default meaning no restriction, can
                // force a fixed series.
                cTipo_Bf = oMenu.GetSettingBus("Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipo.SelectedValue.ToString(), "?");
                // An empty stored value is treated as the blank series " ", so it still counts as
                // a forced series rather than falling through to "?".
                if (string.IsNullOrEmpty(cTipo_Bf))
                    cTipo_Bf = " ";
                // With a forced value, the series is written and locked. So for type O with
                // SoloSerie "A" the field shows A and is disabled.
                if (!string.Equals(cTipo_Bf, "?", StringComparison.Ordinal))
                {
                    edSerie.Text = cTipo_Bf;
                    edSerie.Enabled = false;
                }
                else
                {
                    // Without a restriction, the field's state is handed to the base class rule
                    // handling.
                    GctlSetVisEnab(edSerie, false);
                }
                string tipork = Conversions.ToString(cbTipo.SelectedValue);
                switch (tipork)
                {
                    case "O":
                        {
                            cTipo_Doc = "OF";
                            break;
                        }
                    case "H":
                        {
                            if (ckOpInterni.Checked)
                                cTipo_Doc = "OP";
                            else
                            {
                                cTipo_Doc = "OT";
                            }

                            break;
                        }
                    case "X":
                        {
                            cTipo_Doc = "IT";
                            break;
                        }
                }
                // With no document code the tipo bf defaults to 1. Otherwise it takes the last
                // value saved for that code, or 2 when nothing is saved.
                if (string.Equals(cTipo_Doc, "", StringComparison.Ordinal))
                    edTipobf.Text = "1";
                else
                {
                    edTipobf.Text = oMenu.GetSettingBus("BSORGNOR", "Recent", ".", "TipoBFNuovo" + cTipo_Doc, "2", " ", "2");
                }
                // The type code is passed to the base class autocomplete setting before the number
                // is re-proposed with the new type.
                NTSGetDataAutocompletamentoTipork = Conversions.ToString(cbTipo.SelectedValue);
                ProponiNumdoc();
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Only the tipo bf default changes here, using the same per-code recall as the type
        /// handler. For type H, ticking the box switches the lookup from TipoBFNuovoOT to
        /// TipoBFNuovoOP. The number is not re-proposed.
        /// </summary>
        public virtual void ckOpInterni_CheckedChanged(object sender, EventArgs e)
        {
            string cTipo_Doc = "";
            try
            {
                string tipork = Conversions.ToString(cbTipo.SelectedValue);
                switch (tipork)
                {
                    case "O":
                        {
                            cTipo_Doc = "OF";
                            break;
                        }
                    case "H":
                        {
                            if (ckOpInterni.Checked)
                                cTipo_Doc = "OP";
                            else
                            {
                                cTipo_Doc = "OT";
                            }

                            break;
                        }
                    case "X":
                        {
                            cTipo_Doc = "IT";
                            break;
                        }
                }
                if (string.Equals(cTipo_Doc, "", StringComparison.Ordinal))
                    edTipobf.Text = "1";
                else
                {
                    edTipobf.Text = oMenu.GetSettingBus("Bsorgnor", "Recent", ".", "TipoBFNuovo" + cTipo_Doc, "2", " ", "2");
                }
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Any validated year change re-proposes the number, because LegNuma takes the year as
        /// input.
        /// </summary>
        public virtual void edAnno_ValidatedAndChanged(object sender, EventArgs e)
        {
            try
            {
                ProponiNumdoc();
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Normalises the series and then re-proposes the number for the new series.
        /// </summary>
        public virtual void edSerie_ValidatedAndChanged(object sender, EventArgs e)
        {
            string cOut = "";
            try
            {
                // The text is rewritten only when the length check returns something different,
                // which avoids a needless assignment.
                cOut = CLN__STD.TestSerieMaxLen(edSerie.Text, false);
                if (!string.Equals(cOut, edSerie.Text, StringComparison.Ordinal))
                    edSerie.Text = cOut;
                // The series is upper-cased, so "a" becomes "A".
                if (!string.Equals(edSerie.Text, edSerie.Text.ToUpper(), StringComparison.Ordinal))
                    edSerie.Text = edSerie.Text.ToUpper();
                ProponiNumdoc();
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Checks the season code through the entity. A rejected code restores the editor's
        /// previous value, and an accepted code shows its description in lbStagione.
        /// </summary>
        public virtual void edStagione_ValidatedAndChanged(object sender, EventArgs e)
        {
            string cDescri = "";
            try
            {
                // Returns without checking while no entity is attached, for example if the field
                // is validated before InitEntity runs.
                if (oCleGnor is null)
                {
                    return;
                }
                // Text that does not convert to a number becomes 0 through NTSCInt before the
                // entity checks it.
                if (!oCleGnor.edStagione_Validated(CLN__STD.NTSCInt(edStagione.Text), ref cDescri))
                    edStagione.Text = CLN__STD.NTSCStr(edStagione.OldEditValue);
                else
                {
                    lbStagione.Text = cDescri;
                }
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Same pattern as the season: the entity checks the code, a rejection restores the old
        /// value, and a success fills lbTipobf with the description.
        /// </summary>
        public virtual void edTipoBf_ValidatedAndChanged(object sender, EventArgs e)
        {
            string cDescri = "";
            try
            {
                if (oCleGnor is null)
                {
                    return;
                }
                if (!oCleGnor.edTipoBf_Validated(CLN__STD.NTSCInt(edTipobf.Text), ref cDescri))
                    edTipobf.Text = CLN__STD.NTSCStr(edTipobf.OldEditValue);
                else
                {
                    lbTipobf.Text = cDescri;
                }
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        /// <summary>
        /// Asks the entity for the next number for the current type, series and year and writes it
        /// into edNumero. It returns true on success and false when an exception was reported.
        /// </summary>
        public virtual bool ProponiNumdoc()
        {
            bool ProponiNumdocRet = default;
            int nNumDoc = 0;
            try
            {
                // A selected type of V is sent to LegNuma as VV, and every other type code is sent
                // unchanged. With no selected type the call is skipped and nNumDoc stays 0.
                if (!string.IsNullOrEmpty(Conversions.ToString(cbTipo.SelectedValue)))
                    nNumDoc = oCleGnor.LegNuma(Conversions.ToString(Interaction.IIf(string.Equals(cbTipo.SelectedValue.ToString(), "V", StringComparison.Ordinal), "VV", cbTipo.SelectedValue.ToString())), edSerie.Text, CLN__STD.NTSCInt(edAnno.Text));

                // This overwrites any number the user typed. With no type the field shows 0, which
                // cmdOk_Click then refuses.
                edNumero.Text = nNumDoc.ToString();
                ProponiNumdocRet = true;
            }
            catch (Exception ex)
            {
                object oForm = this;
                var cError = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }

            // Still false here if LegNuma or the assignment threw, because the flag is set only
            // after both succeed.
            return ProponiNumdocRet;
        }
    }
}
