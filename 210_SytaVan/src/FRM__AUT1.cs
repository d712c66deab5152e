/*
 * Shows a grid of items with their current value for one chosen field, and lets the user type a
 * new value on each row before a bulk processing step runs. The entity passed to InitEntity opens
 * the data into dsAutm, and the ARTICO table reaches the grid through the dcAutm binding source;
 * saving, restoring and deleting rows, and the final processing, are all delegated to that entity.
 * The field name held by the entity decides how the new-value column is edited and which lookup it
 * offers. Init must run first to build the controls and InitEntity before the form loads, and
 * leaving a row, processing or closing always goes through Salva first.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic.CompilerServices;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid;
using DevExpress.XtraBars;
namespace SytaVan
{
	/// <summary>
	/// Inherits from FRM__CHIL, the base through which this form reaches oMenu, oApp,
	/// DittaCorrente, the ActivatedFirst event and the NTS helper methods called below.
	/// </summary>
	public class FRM__AUT1 : FRM__CHIL
	{
		
		//Form Overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// Only a managed dispose (disposing true) releases the designer container; in either
			// case the base class still runs its own cleanup.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		//Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Entity set by InitEntity; it opens, saves, restores and processes the grid data, and its
        /// strCampo selects how the new-value column is configured.
        /// </summary>
        public CLEMGVAAR oCleVaar;
        public CLE__CLDP oCallParams;
        /// <summary>
        /// Filled by oCleVaar.AutmApri, which receives it by reference; its ARTICO table is what
        /// the grid shows.
        /// </summary>
        public System.Data.DataSet dsAutm;
        /// <summary>
        /// Sits between the ARTICO table and the grid; its Position and Filter are handed to
        /// AutmRipristina whenever a row is restored.
        /// </summary>
        public System.Windows.Forms.BindingSource dcAutm;
        public System.Data.DataTable dttAutm;
        public System.Data.DataRow[] dtrAutm;
        /// <summary>
        /// Lookup key chosen by SettaTabellaZoom from the edited field and upper-cased by
        /// tlbZoom_ItemClick to pick a custom zoom; empty when the field has no lookup.
        /// </summary>
        public string strTabella;

        /// <summary>
        /// Backing fields for the designer-created controls, each reached through the virtual
        /// property of the same name.
        /// </summary>
        private NTSBarManager _NtsBarManager1;
        private DevExpress.XtraBars.BarDockControl _barDockControlTop;
        private DevExpress.XtraBars.BarDockControl _barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl _barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl _barDockControlRight;
        private NTSBar _tlbMain;
        private NTSBarButtonItem _tlbRecordSalva;
        private NTSBarButtonItem _tlbRecordRipristina;
        private NTSBarButtonItem _tlbZoom;
        private NTSBarButtonItem _tlbGuida;
        private NTSBarButtonItem _tlbEsci;
        private NTSBarButtonItem _tlbElabora;
        private NTSBarButtonItem _tlbRipristina;
        private NTSGrid _grAutm;
        private NTSGridView _grvAutm;
        private NTSGridColumn _xx_cod;
        private NTSGridColumn _xx_descr;
        private NTSGridColumn _xx_campoold;
        private NTSGridColumn _xx_valorenew;
        private NTSPanel _pnTop;
        private NTSLabel _lbInfo;
        private NTSBarButtonItem _tlbRecordCancella;
        private NTSBarSubItem _tlbStrumenti;

        [DebuggerNonUserCode()]
        public FRM__AUT1()
        {
            // Event wiring happens here, while the controls themselves are built only when Init
            // calls InitializeComponent.
            this.Load += FRM__AUT1_Load;
            this.FormClosed += FRM__AUT1_FormClosed;
            this.FormClosing += FRM__AUT1_FormClosing;
            // ActivatedFirst is raised by the base form; the data is loaded in that handler, not
            // in Load.
            base.ActivatedFirst += FRM__AUT1_ActivatedFirst;
            // An empty dataset and binding source exist from construction, so FormClosed can
            // dispose them even if AutmApri never ran.
            dsAutm = new System.Data.DataSet();
            dcAutm = new System.Windows.Forms.BindingSource();
            dttAutm = null;
            dtrAutm = null;
            strTabella = "";
        }
		
		/// <summary>
		/// Each designer control property takes the instance lock in its setter through
		/// MethodImplOptions.Synchronized; the plain ones only store the control.
		/// </summary>
		public virtual NTSBarManager NtsBarManager1
		{
			get
			{
				return _NtsBarManager1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_NtsBarManager1 = value;
			}
		}
		public virtual DevExpress.XtraBars.BarDockControl barDockControlTop
		{
			get
			{
				return _barDockControlTop;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlTop = value;
			}
		}
		public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom
		{
			get
			{
				return _barDockControlBottom;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlBottom = value;
			}
		}
		public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft
		{
			get
			{
				return _barDockControlLeft;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlLeft = value;
			}
		}
		public virtual DevExpress.XtraBars.BarDockControl barDockControlRight
		{
			get
			{
				return _barDockControlRight;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlRight = value;
			}
		}
		public virtual NTSBar tlbMain
		{
			get
			{
				return _tlbMain;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_tlbMain = value;
			}
		}
		/// <summary>
		/// Button setters detach the click handler from the old button before storing the new one
		/// and attach it afterwards, so assigning a button, as InitializeComponent does, also wires
		/// its handler and never leaves it attached twice.
		/// </summary>
		public virtual NTSBarButtonItem tlbRecordSalva
		{
			get
			{
				return _tlbRecordSalva;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbRecordSalva != null)
				{
					_tlbRecordSalva.ItemClick -= tlbRecordSalva_ItemClick;
				}
				_tlbRecordSalva = value;
				if (_tlbRecordSalva != null)
				{
					_tlbRecordSalva.ItemClick += tlbRecordSalva_ItemClick;
				}
			}
		}
		public virtual NTSBarButtonItem tlbRecordRipristina
		{
			get
			{
				return _tlbRecordRipristina;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbRecordRipristina != null)
				{
					_tlbRecordRipristina.ItemClick -= tlbRecordRipristina_ItemClick;
				}
				_tlbRecordRipristina = value;
				if (_tlbRecordRipristina != null)
				{
					_tlbRecordRipristina.ItemClick += tlbRecordRipristina_ItemClick;
				}
			}
		}
		public virtual NTSBarButtonItem tlbZoom
		{
			get
			{
				return _tlbZoom;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbZoom != null)
				{
					_tlbZoom.ItemClick -= tlbZoom_ItemClick;
				}
				_tlbZoom = value;
				if (_tlbZoom != null)
				{
					_tlbZoom.ItemClick += tlbZoom_ItemClick;
				}
			}
		}
		public virtual NTSBarButtonItem tlbGuida
		{
			get
			{
				return _tlbGuida;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbGuida != null)
				{
					_tlbGuida.ItemClick -= tlbGuida_ItemClick;
				}
				_tlbGuida = value;
				if (_tlbGuida != null)
				{
					_tlbGuida.ItemClick += tlbGuida_ItemClick;
				}
			}
		}
		public virtual NTSBarButtonItem tlbEsci
		{
			get
			{
				return _tlbEsci;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbEsci != null)
				{
					_tlbEsci.ItemClick -= tlbEsci_ItemClick;
				}
				_tlbEsci = value;
				if (_tlbEsci != null)
				{
					_tlbEsci.ItemClick += tlbEsci_ItemClick;
				}
			}
		}
		public virtual NTSBarButtonItem tlbElabora
		{
			get
			{
				return _tlbElabora;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbElabora != null)
				{
					_tlbElabora.ItemClick -= tlbElabora_ItemClick;
				}
				_tlbElabora = value;
				if (_tlbElabora != null)
				{
					_tlbElabora.ItemClick += tlbElabora_ItemClick;
				}
			}
		}
		public virtual NTSBarButtonItem tlbRipristina
		{
			get
			{
				return _tlbRipristina;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbRipristina != null)
				{
					_tlbRipristina.ItemClick -= tlbRipristina_ItemClick;
				}
				_tlbRipristina = value;
				if (_tlbRipristina != null)
				{
					_tlbRipristina.ItemClick += tlbRipristina_ItemClick;
				}
			}
		}
		/// <summary>
		/// The grid view's NTSBeforeRowUpdate handler is wired directly in InitializeComponent, not
		/// through these setters.
		/// </summary>
		public virtual NTSGrid grAutm
		{
			get
			{
				return _grAutm;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_grAutm = value;
			}
		}
		public virtual NTSGridView grvAutm
		{
			get
			{
				return _grvAutm;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_grvAutm = value;
			}
		}
		public virtual NTSGridColumn xx_cod
		{
			get
			{
				return _xx_cod;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_xx_cod = value;
			}
		}
		public virtual NTSGridColumn xx_descr
		{
			get
			{
				return _xx_descr;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_xx_descr = value;
			}
		}
		public virtual NTSGridColumn xx_campoold
		{
			get
			{
				return _xx_campoold;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_xx_campoold = value;
			}
		}
		public virtual NTSGridColumn xx_valorenew
		{
			get
			{
				return _xx_valorenew;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_xx_valorenew = value;
			}
		}
		public virtual NTSPanel pnTop
		{
			get
			{
				return _pnTop;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_pnTop = value;
			}
		}
		public virtual NTSLabel lbInfo
		{
			get
			{
				return _lbInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbInfo = value;
			}
		}
		/// <summary>
		/// Same detach-and-attach pattern as the other buttons, wiring tlbRecordCancella_ItemClick.
		/// </summary>
		public virtual NTSBarButtonItem tlbRecordCancella
		{
			get
			{
				return _tlbRecordCancella;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbRecordCancella != null)
				{
					_tlbRecordCancella.ItemClick -= tlbRecordCancella_ItemClick;
				}
				_tlbRecordCancella = value;
				if (_tlbRecordCancella != null)
				{
					_tlbRecordCancella.ItemClick += tlbRecordCancella_ItemClick;
				}
			}
		}
		/// <summary>
		/// tlbStrumenti is a sub-menu without a click handler of its own, so its setter only stores
		/// the value.
		/// </summary>
		public virtual NTSBarSubItem tlbStrumenti
		{
			get
			{
				return _tlbStrumenti;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_tlbStrumenti = value;
			}
		}

        /// <summary>
        /// Must be called before the form is shown: it stores the menu and application objects
        /// every other method uses, picks the Ditta, and only then builds the controls.
        /// </summary>
        public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
        {
            oMenu = Menu;
            oApp = oMenu.App;
            oCallParams = Param;
            // A null or empty Ditta falls back to oApp.Ditta; for example Init(ref m, ref p, "")
            // works on oApp.Ditta.
            if (!string.IsNullOrEmpty(Ditta))
            {
                DittaCorrente = Ditta;
            }
            else
            {
                DittaCorrente = oApp.Ditta;
            }
            GctlTipoDoc = "";
            // Controls are created here rather than in the constructor, so the toolbar, grid and
            // columns exist only after Init returns; InitControls and all handlers depend on them.
            InitializeComponent();
            // The designed outer size becomes the minimum, so the window can grow but never shrink
            // below its layout.
            MinimumSize = Size;
            // Always returns true; an exception raised while building the controls is not caught
            // here and reaches the caller.
            return true;
        }

        /// <summary>
        /// Builds the toolbar, the info panel and the grid. Toolbar links created with true start a
        /// new group. Shortcuts are F8 for Ripristina (which closes the form), Shift+F9 save row,
        /// Shift+F4 delete row, Shift+F8 restore row and F5 zoom. The four grid columns bind to the
        /// xx_cod, xx_descr, xx_campoold and xx_valorenew columns of the bound table, and the
        /// row-update event is hooked here. The grid is added to Controls before the panel and dock
        /// bars; since controls added later dock first, the Fill grid takes whatever space the top
        /// panel and bars leave.
        /// </summary>
        public virtual void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM__AUT1));
            this.NtsBarManager1 = new NTSBarManager();
            this.tlbMain = new NTSBar();
            this.tlbElabora = new NTSBarButtonItem();
            this.tlbRipristina = new NTSBarButtonItem();
            this.tlbRecordSalva = new NTSBarButtonItem();
            this.tlbRecordRipristina = new NTSBarButtonItem();
            this.tlbZoom = new NTSBarButtonItem();
            this.tlbStrumenti = new NTSBarSubItem();
            this.tlbGuida = new NTSBarButtonItem();
            this.tlbEsci = new NTSBarButtonItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.pnTop = new NTSPanel();
            this.lbInfo = new NTSLabel();
            this.grAutm = new NTSGrid();
            this.grvAutm = new NTSGridView();
            this.grvAutm.NTSBeforeRowUpdate += this.grvAutm_NTSBeforeRowUpdate;
            this.xx_cod = new NTSGridColumn();
            this.xx_descr = new NTSGridColumn();
            this.xx_campoold = new NTSGridColumn();
            this.xx_valorenew = new NTSGridColumn();
            this.tlbRecordCancella = new NTSBarButtonItem();
            ((System.ComponentModel.ISupportInitialize)this.NtsBarManager1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.pnTop).BeginInit();
            this.pnTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.grAutm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.grvAutm).BeginInit();
            this.SuspendLayout();
            // 
            // frmPopup
            // 
            this.frmPopup.Appearance.BackColor = System.Drawing.Color.Red;
            this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
            this.frmPopup.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("frmPopup.Appearance.Image")));
            this.frmPopup.Appearance.Options.UseBackColor = true;
            this.frmPopup.Appearance.Options.UseImage = true;
            this.frmPopup.ClientSize = new System.Drawing.Size(77, 21);
            // 
            // frmAuto
            // 
            this.frmAuto.Appearance.BackColor = System.Drawing.Color.Black;
            this.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
            this.frmAuto.Appearance.Options.UseBackColor = true;
            this.frmAuto.Appearance.Options.UseImage = true;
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
            this.tlbRecordSalva,
            this.tlbRecordRipristina,
            this.tlbZoom,
            this.tlbGuida,
            this.tlbEsci,
            this.tlbStrumenti,
            this.tlbElabora,
            this.tlbRipristina,
            this.tlbRecordCancella});
            this.NtsBarManager1.MaxItemId = 19;
            // 
            // tlbMain
            // 
            this.tlbMain.BarName = "tlbMain";
            this.tlbMain.DockCol = 0;
            this.tlbMain.DockRow = 0;
            this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbElabora),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbRipristina),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbRecordSalva, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbRecordCancella),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbRecordRipristina),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbZoom),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbStrumenti, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)});
            this.tlbMain.OptionsBar.AllowQuickCustomization = false;
            this.tlbMain.OptionsBar.DisableClose = true;
            this.tlbMain.OptionsBar.DrawDragBorder = false;
            this.tlbMain.OptionsBar.UseWholeRow = true;
            this.tlbMain.Text = "tlbMain";
            // 
            // tlbElabora
            // 
            this.tlbElabora.Caption = "Elabora";
            this.tlbElabora.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbElabora.Glyph")));
            this.tlbElabora.Id = 16;
            this.tlbElabora.Name = "tlbElabora";
            this.tlbElabora.Visible = true;
            // 
            // tlbRipristina
            // 
            this.tlbRipristina.Caption = "Ripristina";
            this.tlbRipristina.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbRipristina.Glyph")));
            this.tlbRipristina.Id = 17;
            this.tlbRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut((Keys)(Keys.F8));
            this.tlbRipristina.Name = "tlbRipristina";
            this.tlbRipristina.Visible = true;
            // 
            // tlbRecordSalva
            // 
            this.tlbRecordSalva.Caption = "Salva";
            this.tlbRecordSalva.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbRecordSalva.Glyph")));
            this.tlbRecordSalva.Id = 1;
            this.tlbRecordSalva.ItemShortcut = new DevExpress.XtraBars.BarShortcut((Keys)(Keys.F9 | Keys.Shift));
            this.tlbRecordSalva.Name = "tlbRecordSalva";
            this.tlbRecordSalva.Visible = true;
            // 
            // tlbRecordRipristina
            // 
            this.tlbRecordRipristina.Caption = "Ripristina";
            this.tlbRecordRipristina.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbRecordRipristina.Glyph")));
            this.tlbRecordRipristina.Id = 3;
            this.tlbRecordRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut((Keys)(Keys.F8 | Keys.Shift));
            this.tlbRecordRipristina.Name = "tlbRecordRipristina";
            this.tlbRecordRipristina.Visible = true;
            // 
            // tlbZoom
            // 
            this.tlbZoom.Caption = "Zoom";
            this.tlbZoom.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbZoom.Glyph")));
            this.tlbZoom.Id = 4;
            this.tlbZoom.ItemShortcut = new DevExpress.XtraBars.BarShortcut((Keys)(Keys.F5));
            this.tlbZoom.Name = "tlbZoom";
            this.tlbZoom.Visible = true;
            // 
            // tlbStrumenti
            // 
            this.tlbStrumenti.Caption = "Strumenti";
            this.tlbStrumenti.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbStrumenti.Glyph")));
            this.tlbStrumenti.Id = 14;
            this.tlbStrumenti.Name = "tlbStrumenti";
            this.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu;
            this.tlbStrumenti.Visible = true;
            // 
            // tlbGuida
            // 
            this.tlbGuida.Caption = "Guida";
            this.tlbGuida.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbGuida.Glyph")));
            this.tlbGuida.Id = 9;
            this.tlbGuida.Name = "tlbGuida";
            this.tlbGuida.Visible = true;
            // 
            // tlbEsci
            // 
            this.tlbEsci.Caption = "Esci";
            this.tlbEsci.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Glyph")));
            this.tlbEsci.Id = 10;
            this.tlbEsci.Name = "tlbEsci";
            this.tlbEsci.Visible = true;
            // 
            // pnTop
            // 
            this.pnTop.AllowDrop = true;
            this.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnTop.Appearance.Options.UseBackColor = true;
            this.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnTop.Controls.Add(this.lbInfo);
            this.pnTop.Cursor = System.Windows.Forms.Cursors.Default;
            this.pnTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnTop.Location = new System.Drawing.Point(0, 30);
            this.pnTop.Name = "pnTop";
            this.pnTop.Size = new System.Drawing.Size(667, 32);
            this.pnTop.TabIndex = 5;
            this.pnTop.Text = "NtsPanel1";
            // 
            // lbInfo
            // 
            this.lbInfo.AutoSize = true;
            this.lbInfo.BackColor = System.Drawing.Color.Transparent;
            this.lbInfo.Location = new System.Drawing.Point(16, 11);
            this.lbInfo.Name = "lbInfo";
            this.lbInfo.NTSDbField = "";
            this.lbInfo.Size = new System.Drawing.Size(385, 13);
            this.lbInfo.TabIndex = 0;
            this.lbInfo.Text = "Verranno elaborati solo gli articoli con il nuovo valore diverso dal vecchio valo" +
    "re";
            this.lbInfo.Tooltip = "";
            this.lbInfo.UseMnemonic = false;
            // 
            // grAutm
            // 
            this.grAutm.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grAutm.EmbeddedNavigator.Name = "";
            this.grAutm.Location = new System.Drawing.Point(0, 62);
            this.grAutm.MainView = this.grvAutm;
            this.grAutm.Name = "grAutm";
            this.grAutm.Size = new System.Drawing.Size(667, 304);
            this.grAutm.TabIndex = 6;
            this.grAutm.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.grvAutm});
            // 
            // grvAutm
            // 
            this.grvAutm.ActiveFilterEnabled = false;
            this.grvAutm.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.xx_cod,
            this.xx_descr,
            this.xx_campoold,
            this.xx_valorenew});
            this.grvAutm.CustomizationFormBounds = new System.Drawing.Rectangle(680, 326, 208, 170);
            this.grvAutm.Enabled = true;
            this.grvAutm.GridControl = this.grAutm;
            this.grvAutm.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden;
            this.grvAutm.Name = "grvAutm";
            this.grvAutm.NTSAllowDelete = true;
            this.grvAutm.NTSAllowInsert = true;
            this.grvAutm.NTSAllowUpdate = true;
            this.grvAutm.NTSMenuContext = null;
            this.grvAutm.OptionsCustomization.AllowRowSizing = true;
            this.grvAutm.OptionsFilter.AllowFilterEditor = false;
            this.grvAutm.OptionsNavigation.EnterMoveNextColumn = true;
            this.grvAutm.OptionsNavigation.UseTabKey = false;
            this.grvAutm.OptionsSelection.EnableAppearanceFocusedRow = false;
            this.grvAutm.OptionsView.ColumnAutoWidth = false;
            this.grvAutm.OptionsView.EnableAppearanceEvenRow = true;
            this.grvAutm.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom;
            this.grvAutm.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.grvAutm.OptionsView.ShowGroupPanel = false;
            this.grvAutm.RowHeight = 16;
            // 
            // xx_cod
            // 
            this.xx_cod.AppearanceCell.Options.UseBackColor = true;
            this.xx_cod.AppearanceCell.Options.UseTextOptions = true;
            this.xx_cod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.xx_cod.Caption = "Articolo";
            this.xx_cod.Enabled = true;
            this.xx_cod.FieldName = "xx_cod";
            this.xx_cod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
            this.xx_cod.Name = "xx_cod";
            this.xx_cod.NTSRepositoryComboBox = null;
            this.xx_cod.NTSRepositoryItemCheck = null;
            this.xx_cod.NTSRepositoryItemMemo = null;
            this.xx_cod.NTSRepositoryItemText = null;
            this.xx_cod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
            this.xx_cod.OptionsFilter.AllowFilter = false;
            this.xx_cod.Visible = true;
            this.xx_cod.VisibleIndex = 0;
            // 
            // xx_descr
            // 
            this.xx_descr.AppearanceCell.Options.UseBackColor = true;
            this.xx_descr.AppearanceCell.Options.UseTextOptions = true;
            this.xx_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.xx_descr.Caption = "Descr";
            this.xx_descr.Enabled = true;
            this.xx_descr.FieldName = "xx_descr";
            this.xx_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
            this.xx_descr.Name = "xx_descr";
            this.xx_descr.NTSRepositoryComboBox = null;
            this.xx_descr.NTSRepositoryItemCheck = null;
            this.xx_descr.NTSRepositoryItemMemo = null;
            this.xx_descr.NTSRepositoryItemText = null;
            this.xx_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
            this.xx_descr.OptionsFilter.AllowFilter = false;
            this.xx_descr.Visible = true;
            this.xx_descr.VisibleIndex = 1;
            // 
            // xx_campoold
            // 
            this.xx_campoold.AppearanceCell.Options.UseBackColor = true;
            this.xx_campoold.AppearanceCell.Options.UseTextOptions = true;
            this.xx_campoold.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.xx_campoold.Caption = "Valore campo";
            this.xx_campoold.Enabled = true;
            this.xx_campoold.FieldName = "xx_campoold";
            this.xx_campoold.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
            this.xx_campoold.Name = "xx_campoold";
            this.xx_campoold.NTSRepositoryComboBox = null;
            this.xx_campoold.NTSRepositoryItemCheck = null;
            this.xx_campoold.NTSRepositoryItemMemo = null;
            this.xx_campoold.NTSRepositoryItemText = null;
            this.xx_campoold.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
            this.xx_campoold.OptionsFilter.AllowFilter = false;
            this.xx_campoold.Visible = true;
            this.xx_campoold.VisibleIndex = 2;
            // 
            // xx_valorenew
            // 
            this.xx_valorenew.AppearanceCell.Options.UseBackColor = true;
            this.xx_valorenew.AppearanceCell.Options.UseTextOptions = true;
            this.xx_valorenew.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.xx_valorenew.Caption = "Nuovo valore";
            this.xx_valorenew.Enabled = true;
            this.xx_valorenew.FieldName = "xx_valorenew";
            this.xx_valorenew.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
            this.xx_valorenew.Name = "xx_valorenew";
            this.xx_valorenew.NTSRepositoryComboBox = null;
            this.xx_valorenew.NTSRepositoryItemCheck = null;
            this.xx_valorenew.NTSRepositoryItemMemo = null;
            this.xx_valorenew.NTSRepositoryItemText = null;
            this.xx_valorenew.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
            this.xx_valorenew.OptionsFilter.AllowFilter = false;
            this.xx_valorenew.Visible = true;
            this.xx_valorenew.VisibleIndex = 3;
            // 
            // tlbRecordCancella
            // 
            this.tlbRecordCancella.Caption = "Cancella";
            this.tlbRecordCancella.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbRecordCancella.Glyph")));
            this.tlbRecordCancella.Id = 18;
            this.tlbRecordCancella.ItemShortcut = new DevExpress.XtraBars.BarShortcut((Keys)(Keys.F4 | Keys.Shift));
            this.tlbRecordCancella.Name = "tlbRecordCancella";
            this.tlbRecordCancella.Visible = true;
            // 
            // FRM__AUT1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.ClientSize = new System.Drawing.Size(667, 366);
            this.Controls.Add(this.grAutm);
            this.Controls.Add(this.pnTop);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "FRM__AUT1";
            this.Text = "ELABORAZIONE IN GRIGLIA";
            ((System.ComponentModel.ISupportInitialize)this.NtsBarManager1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.pnTop).EndInit();
            this.pnTop.ResumeLayout(false);
            this.pnTop.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.grAutm).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.grvAutm).EndInit();
            this.ResumeLayout(false);

        }

        /// <summary>
        /// Runs after InitializeComponent to set icons, tooltips, the grid caption and which
        /// columns can be edited. The InitControlsBeginEndInit pair brackets the work, and the
        /// closing call sits outside the try so it runs even when a step fails.
        /// </summary>
        public virtual void InitControls()
        {
            InitControlsBeginEndInit(this, false);
            try
            {
                // Icon paths are set in their own try, so a failure there is discarded and the
                // rest of the setup still runs.
                try
                {

                    tlbElabora.GlyphPath = oApp.ChildImageDir + @"\elabora.gif";
                    tlbRipristina.GlyphPath = oApp.ChildImageDir + @"\restore.gif";

                    tlbRecordSalva.GlyphPath = oApp.ChildImageDir + @"\recagg.gif";
                    tlbRecordCancella.GlyphPath = oApp.ChildImageDir + @"\recdelete.gif";
                    tlbRecordRipristina.GlyphPath = oApp.ChildImageDir + @"\recrestore.gif";
                    tlbZoom.GlyphPath = oApp.ChildImageDir + @"\zoom.gif";
                    tlbStrumenti.GlyphPath = oApp.ChildImageDir + @"\options.gif";
                    tlbGuida.GlyphPath = oApp.ChildImageDir + @"\help.gif";
                    tlbEsci.GlyphPath = oApp.ChildImageDir + @"\exit.gif";
                }
                catch (Exception exc)
                {
                    ProjectData.SetProjectError(exc);
                    ProjectData.ClearProjectError();
                }

                this.tlbMain.NTSSetToolTip();

                object oThis = this;
                // The grid caption goes through oApp.Tr with a numeric key and a default text, and
                // is passed to the grid together with oMenu.
                this.grvAutm.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128788387058196329L, "Griglia elaborazione"));

                // Only xx_valorenew stays editable; the code, description and current value are
                // for display.
                xx_cod.Enabled = false;
                xx_descr.Enabled = false;
                xx_campoold.Enabled = false;

                // Overrides the designer setting of true, so from here on the grid is not set to
                // allow new rows.
                grvAutm.NTSAllowInsert = false;


                // NTSScriptExec is given the name InitControls and this form, after all the
                // built-in setup is done.
                this.NTSScriptExec("InitControls", this, null);
            }
            catch (Exception ex)
            {
                // Errors are passed to CLN__STD.GestError with the application's error settings;
                // the other handlers in this form report errors the same way.
                ProjectData.SetProjectError(ex);
                object oErr = this;
                string ErrorMsg = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }

            InitControlsBeginEndInit(this, true);

        }

        /// <summary>
        /// Must be called before the form loads, because InizializzaControlli reads
        /// oCleVaar.strCampo and ActivatedFirst calls AutmApri. It also subscribes
        /// GestisciEventiEntity to the entity's RemoteEvent, and a second call adds a second
        /// subscription.
        /// </summary>
        public virtual void InitEntity(ref CLEMGVAAR cleVaar)
        {
            oCleVaar = cleVaar;
            oCleVaar.RemoteEvent += GestisciEventiEntity;
        }
		
		
		/// <summary>
		/// Commits the grid's current row and tells the caller whether it may go on, whether that
		/// means leaving the row, processing or closing. Returns true when the row was saved or
		/// restored, or when the grid helper returns any result other than Yes, No or Cancel;
		/// returns false on Cancel, on a failed check or save, and on any exception.
		/// </summary>
		public virtual bool Salva()
		{
			bool Salva = default;
			
			try
			{
				// Runs before the row check, so the last edited control is validated first.
				ValidaLastControl();
				// The grid helper receives the binding source and the entity's AutmRecordIsChanged
				// flag, and its result is read as a DialogResult: Yes saves, No restores, Cancel
				// stops.
				DialogResult recordIsChanged = (DialogResult)this.grvAutm.NTSSalvaRigaCorrente(this.dcAutm, oCleVaar.AutmRecordIsChanged, false);
                switch (recordIsChanged)
                {
                    case DialogResult.Yes:
                        {
                            // The form-level check runs before the entity save; if it fails, Salva
                            // returns false without calling AutmSalva.
                            if (!this.GctlControllaOutNotEqual())
                            {
                                return false;
                            }
                            if (!oCleVaar.AutmSalva(false))
                            {
                                return false;
                            }

                            break;
                        }
                    case DialogResult.No:
                        {
                            // On No the entity's AutmRipristina receives the binding source's
                            // current position and filter, and Salva still returns true, so the
                            // caller goes on with the row restored.
                            oCleVaar.AutmRipristina(this.dcAutm.Position, this.dcAutm.Filter);
                            break;
                        }
                    case DialogResult.Cancel:
                        {
                            return false;
                        }
                }
				// Reached for Yes after a successful save, for No, and for any result the switch
				// does not list.
				Salva = true;
			}
			catch (Exception ex)
			{
				// An exception is reported and leaves Salva false, which keeps the form open when
				// the call comes from FormClosing.
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
			return Salva;
		}

        /// <summary>
        /// Opens the data on first activation. AutmApri fills dsAutm for DittaCorrente; a false
        /// result closes the form at once, and that Close still raises FormClosing, which runs
        /// Salva.
        /// </summary>
        public virtual void FRM__AUT1_ActivatedFirst(object sender, EventArgs e)
        {

            try
            {
                if (!oCleVaar.AutmApri(DittaCorrente, ref dsAutm))
                {
                    Close();
                    return;
                }

                // The grid binds to the binding source rather than the table, so the Position and
                // Filter used by Salva and by restore come from dcAutm. If the dataset has no
                // table named ARTICO, the indexer yields null and the grid is left with no rows.
                dcAutm.DataSource = dsAutm.Tables["ARTICO"];
                grAutm.DataSource = dcAutm;

                // GctlSetRoules runs only after the grid has its data source.
                GctlSetRoules();


            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }

        }

		
		/// <summary>
		/// InitControls runs before InizializzaControlli, so the field-specific column setup is
		/// applied on top of the general defaults such as the read-only columns.
		/// </summary>
		public virtual void FRM__AUT1_Load(Object sender, EventArgs e)
		{
			try
			{
				InitControls();

                InizializzaControlli();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Releases the binding source and dataset once the form has closed; any error here is
		/// ignored.
		/// </summary>
		public virtual void FRM__AUT1_FormClosed(object sender, FormClosedEventArgs e)
		{
			
			try
			{
				dcAutm.Dispose();
				dsAutm.Dispose();
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Every close passes through here, including the Close calls made by the toolbar handlers;
		/// when Salva returns false the close is cancelled and the form stays open.
		/// </summary>
		public virtual void FRM__AUT1_FormClosing(object sender, FormClosingEventArgs e)
		{
			if (!this.Salva())
			{
				e.Cancel = true;
			}
		}
		
		/// <summary>
		/// Processing requires the current row to be saved first. Then oCleVaar.ElaboraGriglia
		/// runs, and only on success does the form close; a false from either step leaves the form
		/// open.
		/// </summary>
		public virtual void tlbElabora_ItemClick(object sender, ItemClickEventArgs e)
		{
			try
			{
                if (!Salva())
                {
                    return;
                }
                if (!oCleVaar.ElaboraGriglia())
                {
                    return;
                }

                // Close raises FormClosing, so Salva runs once more before the form goes.
                this.Close();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Ripristina only closes the form; FormClosing still calls Salva, so a pending row change
		/// is still handled and can cancel the close.
		/// </summary>
		public virtual void tlbRipristina_ItemClick(object sender, ItemClickEventArgs e)
		{
			try
			{
				this.Close();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Saves the current row; the boolean result is not acted on here.
		/// </summary>
		public virtual void tlbRecordSalva_ItemClick(object sender, ItemClickEventArgs e)
		{
			try
			{
				Salva();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

        /// <summary>
        /// Deletes the focused row through the grid helper, passing true, and then calls the
        /// entity's AutmSalva with true; if the helper returns false, nothing is saved.
        /// </summary>
        public virtual void tlbRecordCancella_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                System.Data.DataRow dtrDeleted = null;
                if (!this.grvAutm.NTSDeleteRigaCorrente(this.dcAutm, true, ref dtrDeleted))
                    return;

                oCleVaar.AutmSalva(true);

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }
		
		/// <summary>
		/// Restoring is bracketed: the Before helper can refuse, then the entity restores the row
		/// at the current position and filter, then the After helper runs. If Before returns false,
		/// neither of the later steps runs.
		/// </summary>
		public virtual void tlbRecordRipristina_ItemClick(object sender, ItemClickEventArgs e)
		{
			try
			{
                if (!this.grvAutm.NTSRipristinaRigaCorrenteBefore(this.dcAutm, true))
                {
                    return;
                }

                oCleVaar.AutmRipristina(this.dcAutm.Position, this.dcAutm.Filter);

                this.grvAutm.NTSRipristinaRigaCorrenteAfter();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

        public virtual void tlbZoom_ItemClick(object sender, ItemClickEventArgs e)
        {
            Control ctlFocus = null;
            // oPatb refers to clePatb and is the object passed by reference to SetFastZoom and
            // ZoomStrIn.
            CLE__PATB clePatb = new CLE__PATB();
            object oPatb = clePatb;

            try
            {

                ctlFocus = NTSFindControlForZoom();
                if (ctlFocus == null)
                {
                    return;
                }
                // The type test matches any focused control whose type name contains NTSGrid; a
                // focus anywhere else gets the standard zoom.
                if (ctlFocus.GetType().ToString().IndexOf("NTSGrid") > -1)
                {
                    // Only the new-value column can get a custom lookup; the other columns always
                    // use the standard zoom.
                    if (this.grvAutm.FocusedColumn.Name == "xx_valorenew")
                    {
                        // strTabella is mixed case, so it is upper-cased before the switch. For
                        // example, ar_codtcdc sets Tcdc, which becomes TCDC and reaches that case,
                        // while ar_codiva sets Civa, which becomes CIVA and takes the default
                        // standard zoom.
                        switch (strTabella.ToUpper())
                        {
                            case "ANAGRA":
                                {
                                    // ANAGRA is the key for ar_forn and ar_forn2, which get no
                                    // zoom name in SettaTabellaZoom. Here the lookup is opened
                                    // directly with the typed value as starting text, with
                                    // bVisGriglia and bTipoProposto on and strTipo set to F.
                                    string strValore = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
                                    this.SetFastZoom(strValore, ref oPatb);
                                    NTSZOOM.strIn = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
                                    clePatb.bVisGriglia = true;
                                    clePatb.strTipo = "F";
                                    clePatb.bTipoProposto = true;
                                    NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ref oPatb);
                                    // The chosen value is written back only when it differs from
                                    // the value being edited, so a lookup that returns the same
                                    // text leaves the cell untouched.
                                    if (NTSZOOM.strIn != CLN__STD.NTSCStr(this.grvAutm.EditingValue))
                                        this.grvAutm.SetFocusedValue(NTSZOOM.strIn);
                                    break;
                                }

                            case "TCDC":
                                {
                                    // Same flow as ANAGRA but with its own zoom name and strTipo A
                                    // and without the grid options; the DICA case below does the
                                    // same with ZOOMTABDICA.
                                    string strValore = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
                                    this.SetFastZoom(strValore, ref oPatb);
                                    NTSZOOM.strIn = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
                                    clePatb.strTipo = "A";
                                    NTSZOOM.ZoomStrIn("ZOOMTABTCDC", DittaCorrente, ref oPatb);
                                    if (NTSZOOM.strIn != CLN__STD.NTSCStr(this.grvAutm.EditingValue))
                                        this.grvAutm.SetFocusedValue(NTSZOOM.strIn);
                                    break;
                                }

                            case "DICA":
                                {
                                    string strValore = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
                                    this.SetFastZoom(strValore, ref oPatb);
                                    NTSZOOM.strIn = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
                                    clePatb.strTipo = "A";
                                    NTSZOOM.ZoomStrIn("ZOOMTABDICA", DittaCorrente, ref oPatb);
                                    if (NTSZOOM.strIn != CLN__STD.NTSCStr(this.grvAutm.EditingValue))
                                        this.grvAutm.SetFocusedValue(NTSZOOM.strIn);
                                    break;
                                }

                            default:
                                {
                                    // Keys with no case here, such as CIVA or MAGA, rely on the
                                    // standard zoom.
                                    this.NTSCallStandardZoom();
                                    break;
                                }
                        }
                    }
                    else
                    {
                        this.NTSCallStandardZoom();
                    }
                }
                else
                {
                    this.NTSCallStandardZoom();
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }
		
		public virtual void tlbGuida_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Sends F1 to the active window, so help is shown by whatever handles that key.
			System.Windows.Forms.SendKeys.Send("{F1}");
		}
		
		public virtual void tlbEsci_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Exit saves first and stays open if Salva fails; Close then raises FormClosing, which
			// calls Salva a second time.
			if (!this.Salva())
			{
				return;
			}
            this.Close();
		}
		
		/// <summary>
		/// Runs before the grid commits a row change; a false Salva sets Allow to false and blocks
		/// the update, so leaving a row follows the same save path as the toolbar buttons.
		/// </summary>
		public virtual void grvAutm_NTSBeforeRowUpdate(object sender, RowAllowEventArgs e)
		{
			try
			{
				if (!this.Salva())
				{
					e.Allow = false;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

        /// <summary>
        /// Configures the xx_valorenew editor for the field named by oCleVaar.strCampo and records
        /// its kind in oCleVaar.strTipo: S for text fields and N for numeric ones. Choice fields
        /// get a code and description combo on both the old and new value columns, and strTipo
        /// keeps whatever value it had. SettaTabellaZoom then picks the lookup.
        /// </summary>
        public virtual void InizializzaControlli()
        {
            // One table serves whichever combo branch runs; only one branch runs per call, so its
            // cod and val columns are added once.
            System.Data.DataTable cmbData = new System.Data.DataTable();
            try
            {
                // A null strCampo is treated as empty and goes to the default branch, so the
                // Equals calls below never see null.
                switch ((oCleVaar.strCampo ?? ""))
                {
                    case "ar_tipo":
                    case "ar_famprod":
                    case "ar_codnomc":
                    case "ar_ubicaz":
                    case "ar_coddica":
                    case "ar_coddicv":
                    case "ar_codcla1":
                    case "ar_codcla2":
                    case "ar_codcla3":
                    case "ar_codcla4":
                    case "ar_codcla5":
                        {
                            // Within this shared case each field sets its own integer argument:
                            // ar_tipo 1, ar_famprod 4, ar_codnomc 10, ar_coddica and ar_coddicv
                            // 12, ar_ubicaz 18, and the five class codes 5 with an extra false
                            // argument.
                            if (oCleVaar.strCampo.Equals("ar_tipo"))
                                xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 1);
                            if (oCleVaar.strCampo.Equals("ar_famprod"))
                                xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 4);
                            if (oCleVaar.strCampo.Equals("ar_codcla1") | oCleVaar.strCampo.Equals("ar_codcla2") | oCleVaar.strCampo.Equals("ar_codcla3") | oCleVaar.strCampo.Equals("ar_codcla4") | oCleVaar.strCampo.Equals("ar_codcla5"))
                                xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 5, false);
                            if (oCleVaar.strCampo.Equals("ar_codnomc"))
                                xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 10);
                            if (oCleVaar.strCampo.Equals("ar_coddicv") | oCleVaar.strCampo.Equals("ar_coddica"))
                                xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 12);
                            if (oCleVaar.strCampo.Equals("ar_ubicaz"))
                                xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 18);

                            oCleVaar.strTipo = "S";
                            break;
                        }

                    case "ar_codiva":
                    case "ar_gruppo":
                    case "ar_sotgru":
                    case "ar_controp":
                    case "ar_claprov":
                    case "ar_clascon":
                    case "ar_controa":
                    case "ar_reparto":
                    case "ar_codpdon":
                    case "ar_fpfence":
                    case "ar_rrfence":
                    case "ar_contros":
                    case "ar_magstock":
                    case "ar_magprod":
                    case "ar_codappr":
                    case "ar_codmarc":
                    case "ar_ggrior":
                    case "ar_ggant":
                    case "ar_ggpost":
                    case "ar_ggragg":
                    case "ar_codtcdc":
                    case "ar_numecr":
                    case "ar_codvuo":
                    case "ar_garacq":
                    case "ar_garven":
                    case "ar_livmindb":
                    case "ar_codimba":
                    case "ar_catlifo":
                    case "ar_verdb":
                    case "ar_ultfase":
                    case "ar_codtagl":
                    case "ar_codstag":
                        {
                            // The tests run as an else-if chain, so a field in more than one list
                            // takes the first match: ar_ggant hits the "0", 3, 0, 999 list before
                            // the 4 and 999 one. A field in no list, such as ar_codiva, gets "0",
                            // 4, 0 and 9999.
                            if (oCleVaar.strCampo.Equals("ar_gruppo"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 4, 0, Decimal.Parse("99"));
                            else if (oCleVaar.strCampo.Equals("ar_ggant") | oCleVaar.strCampo.Equals("ar_ggpost") | oCleVaar.strCampo.Equals("ar_ggragg") | oCleVaar.strCampo.Equals("ar_fpfence") | oCleVaar.strCampo.Equals("ar_numecr") | oCleVaar.strCampo.Equals("ar_codvuo") | oCleVaar.strCampo.Equals("ar_garacq") | oCleVaar.strCampo.Equals("ar_garven") | oCleVaar.strCampo.Equals("ar_livmindb") | oCleVaar.strCampo.Equals("ar_codimba"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 3, 0, Decimal.Parse("999"));
                            else if (oCleVaar.strCampo.Equals("ar_claprov") | oCleVaar.strCampo.Equals("ar_clascon") | oCleVaar.strCampo.Equals("ar_reparto") | oCleVaar.strCampo.Equals("ar_codpdon") | oCleVaar.strCampo.Equals("ar_fpfence") | oCleVaar.strCampo.Equals("ar_rrfence") | oCleVaar.strCampo.Equals("ar_codappr") | oCleVaar.strCampo.Equals("ar_codmarc") | oCleVaar.strCampo.Equals("ar_ggrior") | oCleVaar.strCampo.Equals("ar_ggant") | oCleVaar.strCampo.Equals("ar_ggpost") | oCleVaar.strCampo.Equals("ar_ggragg"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 4, 0, Decimal.Parse("999"));
                            else
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 4, 0, Decimal.Parse("9999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_forn":
                    case "ar_forn2":
                        {
                            // Both case labels pass this test, so ar_forn and ar_forn2 each get
                            // "0", 9, 0 and 999999999.
                            if (oCleVaar.strCampo.Equals("ar_forn") | oCleVaar.strCampo.Equals("ar_forn2"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 9, 0, Decimal.Parse("999999999"));
                            else
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 8, 0, Decimal.Parse("99999999"));

                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_ricar1":
                    case "ar_ricar2":
                    case "ar_percvst":
                    case "ar_fcorrlt":
                    case "ar_misura1":
                    case "ar_misura2":
                    case "ar_misura3":
                    case "ar_volume":
                        {
                            // Each field matches exactly one test here: ar_ricar1 and ar_ricar2
                            // take the application's FormatImporti format, and the rest use fixed
                            // formats with more decimal places.
                            if (oCleVaar.strCampo.Equals("ar_ricar1") | oCleVaar.strCampo.Equals("ar_ricar2"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, oApp.FormatImporti, 8, 0, Decimal.Parse("999999999"));
                            if (oCleVaar.strCampo.Equals("ar_percvst"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 9, 0, Decimal.Parse("999999999"));
                            if (oCleVaar.strCampo.Equals("ar_fcorrlt"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.00000", 10, 0, CLN__STD.NTSCDec((object)9999.99999));
                            if (oCleVaar.strCampo.Equals("ar_misura1") | oCleVaar.strCampo.Equals("ar_misura2") | oCleVaar.strCampo.Equals("ar_misura3"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.000000000", 12, 0, Decimal.Parse("999999999999"));
                            if (oCleVaar.strCampo.Equals("ar_volume"))
                                xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.0000", 12, 0, Decimal.Parse("999999999999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_scomin":
                    case "ar_scomax":
                    case "ar_sublotto":
                    case "ar_maxlotto":
                        {
                            xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.000", 13, 0, Decimal.Parse("999999999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_minord":
                        {
                            xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.000", 13, 0, Decimal.Parse("9999999999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_pesolor":
                    case "ar_pesonet":
                        {
                            xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.000", 12, 0, Decimal.Parse("999999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_perqta":
                        {
                            // ar_perqta passes 1 as the first decimal argument, where most numeric
                            // fields pass 0.
                            xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "0", 12, 1, Decimal.Parse("999999999999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_conver":
                    case "ar_qtacon2":
                        {
                            // ar_conver and ar_qtacon2 pass 0.001 as the first decimal argument,
                            // where most numeric fields pass 0.
                            xx_valorenew.NTSSetParamNUM(oMenu, oCleVaar.strDescr, "#,##0.000", 8, CLN__STD.NTSCDec((object)0.001), Decimal.Parse("99999999"));
                            oCleVaar.strTipo = "N";
                            break;
                        }

                    case "ar_stainv":
                    case "ar_blocco":
                    case "ar_consmrp":
                        {
                            // Each combo row pairs a stored code (cod) with the text shown (val),
                            // and the same table is given to xx_campoold so both columns use one
                            // code list.
                            cmbData.Columns.Add("cod", typeof(string));
                            cmbData.Columns.Add("val", typeof(string));

                            cmbData.Rows.Add("S", "Sì");
                            cmbData.Rows.Add("N", "No");
                            cmbData.AcceptChanges();

                            xx_valorenew.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            xx_campoold.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            break;
                        }

                    case "ar_pesoca":
                        {
                            cmbData.Columns.Add("cod", typeof(string));
                            cmbData.Columns.Add("val", typeof(string));

                            cmbData.Rows.Add("1", "Sì");
                            cmbData.Rows.Add("0", "No");
                            cmbData.AcceptChanges();

                            xx_valorenew.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            xx_campoold.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            break;
                        }

                    case "ar_tipoopz":
                        {
                            cmbData.Columns.Add("cod", typeof(string));
                            cmbData.Columns.Add("val", typeof(string));

                            // The first code is a single space, so a stored blank matches the
                            // first entry.
                            cmbData.Rows.Add(" ", "MP/SL Norm.(Reale)");
                            cmbData.Rows.Add("B", "Fittizio (B)");
                            cmbData.Rows.Add("C", "SL/PF Indef.(Fitt.)");
                            cmbData.Rows.Add("G", "Gruppo PF (Fittizio)");
                            cmbData.Rows.Add("O", "Prod.Finito (Reale)");
                            cmbData.Rows.Add("Q", "Fittizio (Q)");
                            cmbData.AcceptChanges();

                            xx_valorenew.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            xx_campoold.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            break;
                        }

                    case "ar_polriord":
                        {
                            cmbData.Columns.Add("cod", typeof(string));
                            cmbData.Columns.Add("val", typeof(string));

                            cmbData.Rows.Add("F", "Su fabbisogno con lotto");
                            cmbData.Rows.Add("G", "Su fabbisogno puro");
                            cmbData.Rows.Add("M", "A punto di riordino con lotto");
                            cmbData.Rows.Add("N", "A punto di riord.a ric.scorta");
                            cmbData.Rows.Add("O", "Su fabbisogno con lotto min.");
                            cmbData.AcceptChanges();

                            xx_valorenew.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            xx_campoold.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            break;
                        }

                    case "ar_umdapr":
                    case "ar_umdapra":
                    case "ar_umpdapr":
                    case "ar_umpdapra":
                        {
                            cmbData.Columns.Add("cod", typeof(string));
                            cmbData.Columns.Add("val", typeof(string));

                            cmbData.Rows.Add("P", "Principale");
                            cmbData.Rows.Add("C", "Confezione");
                            cmbData.Rows.Add("S", "Secondaria");
                            cmbData.Rows.Add("Q", "Formula");
                            cmbData.AcceptChanges();

                            xx_valorenew.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            xx_campoold.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            break;
                        }

                    case "ar_perragg":
                        {
                            cmbData.Columns.Add("cod", typeof(string));
                            cmbData.Columns.Add("val", typeof(string));

                            cmbData.Rows.Add("G", "Giorno");
                            cmbData.Rows.Add("S", "Settimana");
                            cmbData.Rows.Add("D", "Decade");
                            cmbData.Rows.Add("Q", "Quindicina");
                            cmbData.Rows.Add("M", "Mese");
                            cmbData.Rows.Add("B", "Bimestre");
                            cmbData.Rows.Add("T", "Trimestre");
                            cmbData.Rows.Add("R", "Quadrimestre");
                            cmbData.Rows.Add("U", "Semestre");
                            cmbData.Rows.Add("A", "Anno");
                            cmbData.AcceptChanges();

                            xx_valorenew.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            xx_campoold.NTSSetParamCMB(oMenu, oCleVaar.strDescr, cmbData, "val", "cod");
                            break;
                        }

                    default:
                        {
                            // Any other field, including an empty name, gets a text editor with 0
                            // as its integer argument, and strTipo is left unchanged.
                            xx_valorenew.NTSSetParamSTR(oMenu, oCleVaar.strDescr, 0);
                            break;
                        }
                }
                SettaTabellaZoom();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Maps strCampo to a zoom name for xx_valorenew and to the strTabella key read by
        /// tlbZoom_ItemClick. Returns true for a mapped field; for any other field it clears both
        /// and returns false, and an exception also leaves the result false.
        /// </summary>
        public virtual bool SettaTabellaZoom()
        {
            bool SettaTabellaZoom = default;

            try
            {
                // Cleared first, so only ar_forn and ar_forn2 end up with the forced zoom on.
                xx_valorenew.NTSForzaVisZoom = false;
                switch ((oCleVaar.strCampo ?? ""))
                {
                    case "ar_codiva":
                        {
                            strTabella = "Civa";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABCIVA");
                            break;
                        }

                    case "ar_gruppo":
                        {
                            strTabella = "Gmer";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABGMER");
                            break;
                        }

                    case "ar_sotgru":
                        {
                            strTabella = "Sgme";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABSGME");
                            break;
                        }

                    // Three fields share one key and zoom name; ar_magstock and ar_magprod below
                    // likewise both use Maga.
                    case "ar_controp":
                    case "ar_controa":
                    case "ar_contros":
                        {
                            strTabella = "Cove";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABCOVE");
                            break;
                        }

                    case "ar_claprov":
                        {
                            strTabella = "Cpar";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABCPAR");
                            break;
                        }

                    case "ar_clascon":
                        {
                            strTabella = "Csar";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABCSAR");
                            break;
                        }

                    case "ar_codpdon":
                        {
                            strTabella = "Pdon";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABPDON");
                            break;
                        }

                    case "ar_magstock":
                        {
                            strTabella = "Maga";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABMAGA");
                            break;
                        }

                    case "ar_magprod":
                        {
                            strTabella = "Maga";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABMAGA");
                            break;
                        }

                    case "ar_codappr":
                        {
                            strTabella = "Appr";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABAPPR");
                            break;
                        }

                    case "ar_codmarc":
                        {
                            strTabella = "Marc";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABMARC");
                            break;
                        }

                    // ar_forn gets no zoom name; with the zoom forced visible and strTabella set
                    // to ANAGRA, tlbZoom_ItemClick opens ZOOMANAGRA itself, and ar_forn2 below is
                    // handled the same way.
                    case "ar_forn":
                        {
                            strTabella = "ANAGRA";
                            xx_valorenew.NTSForzaVisZoom = true;
                            break;
                        }

                    case "ar_forn2":
                        {
                            strTabella = "ANAGRA";
                            xx_valorenew.NTSForzaVisZoom = true;
                            break;
                        }

                    case "ar_codnomc":
                        {
                            strTabella = "TARIC";
                            xx_valorenew.NTSSetParamZoom("ZOOMTARIC");
                            break;
                        }

                    case "ar_famprod":
                        {
                            strTabella = "Cfam";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABCFAM");
                            break;
                        }

                    case "ar_codtcdc":
                        {
                            strTabella = "Tcdc";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABTCDC");
                            break;
                        }

                    case "ar_coddica":
                        {
                            strTabella = "Dica";
                            xx_valorenew.NTSSetParamZoom("ZOOMTABDICA");
                            break;
                        }

                    // Unmapped fields clear the key and the zoom name and return false straight
                    // away, skipping the assignment to true.
                    default:
                        {
                            strTabella = "";
                            xx_valorenew.NTSSetParamZoom("");
                            return false;
                        }
                }

                SettaTabellaZoom = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string ErrorMsg = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
            return SettaTabellaZoom;
        }

    }

}
