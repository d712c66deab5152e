/*
 * Lets the user pick a numbering type from a list and edit that type's numerators in a grid,
 * loading and saving them through a CLE__NUMG entity. Init must run first: it builds the controls,
 * creates the entity and initializes it. On Load, selecting the first list entry fires
 * liTipo_SelectedIndexChanged, which fills dsNumg via Apri and binds its TABNUMG table to the grid
 * through dcNumg. Salva is the single gate run before switching type, leaving a row, exiting or
 * closing. For types SS and SX it works row by row through the grid; for any other type it saves
 * the whole record when it has changed.
 */
namespace SytaVan
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.ComponentModel;
	using System.Diagnostics;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;
	using DevExpress.XtraBars;
	using DevExpress.XtraGrid.Columns;
	using DevExpress.XtraGrid.Repository;
	using DevExpress.XtraGrid.Views.Base;
	using DevExpress.XtraGrid.Views.Grid;
	using System.Data;
	using DevExpress.XtraEditors;
	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;

	public class FRM__NUMG : FRM__CHIL
	{
		
		/// <summary>
		/// Created in Init by NTSIstanziaDll and cast to CLE__NUMG. Every load, save, restore and
		/// delete in this form goes through it.
		/// </summary>
		public CLE__NUMG oCleNumg;
		public CLE__CLDP oCallParams;

		/// <summary>
		/// Replaced by oCleNumg.Apri on each type change. Its TABNUMG table is what the grid shows,
		/// always through dcNumg.
		/// </summary>
		public DataSet dsNumg;
		/// <summary>
		/// The grid binds to this source, not to the table directly. Its Position and Filter
		/// identify the row that Ripristina restores.
		/// </summary>
		public BindingSource dcNumg = new BindingSource();

		// Variabili Globali
		public string strTipoSelected = "";

		#region  Moduli Caricati 
		/// <summary>
		/// Fixed values returned unchanged by the read-only Moduli properties below.
		/// </summary>
		const int Moduli_P = 1073741823;
		const int ModuliExt_P = 1073741823;
		const int ModuliSup_P = 0;
		const int ModuliSupExt_P = 0;
		const int ModuliPtn_P = 0;
		const int ModuliPtnExt_P = 0;
		public int Moduli
		{
			get
			{
				return Moduli_P;
			}
		}
   public int ModuliExt
		{
			get
			{
				return ModuliExt_P;
			}
		}
		public int ModuliSup
		{
			get
			{
				return ModuliSup_P;
			}
		}
		public int ModuliSupExt
		{
			get
			{
				return ModuliSupExt_P;
			}
		}
		public int ModuliPtn
		{
			get
			{
				return ModuliPtn_P;
			}
		}
		public int ModuliPtnExt
		{
			get
			{
				return ModuliPtnExt_P;
			}
		}
		#endregion
		
		/// <summary>
		/// Static and shared by all instances. The constructor adds a weak reference to each new
		/// form under a lock, so the list does not keep closed forms alive.
		/// </summary>
		private static ArrayList __ENCList = new ArrayList();

		/// <summary>
		/// Only hooks the Load, FormClosed and FormClosing handlers. InitializeComponent is not
		/// called here but in Init, so no child control exists until Init has run.
		/// </summary>
		[DebuggerNonUserCode()]
		public FRM__NUMG() : base()
		{
			this.Load += new System.EventHandler(FRM__NUMG_Load);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(FRM__NUMG_FormClosed);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(FRM__NUMG_FormClosing);
			lock(__ENCList)
			{
				__ENCList.Add(new WeakReference(this));
			}
		}




		//Form reference-type variables,
		//are initialized to null by the runtime before the first call to
		//any constructor.
		#region "Declarations"
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.
		//Do not modify it using the code editor.

		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// components is only set in InitializeComponent, so it is null if Init never ran.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}


		/// <summary>
		/// Every control property below follows one pattern: a synchronized setter that stores the
		/// field. For toolbar buttons and the grid view, the setter also moves the event handlers
		/// from the old instance to the new one.
		/// </summary>
		public virtual NTSBarManager NtsBarManager1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NtsBarManager1;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_NtsBarManager1 = value;
			}
		}
		private NTSBarManager _NtsBarManager1;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlTop
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlTop;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_barDockControlTop = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlTop;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlBottom;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_barDockControlBottom = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlBottom;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlLeft;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_barDockControlLeft = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlLeft;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlRight
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlRight;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_barDockControlRight = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlRight;
		public virtual NTSBar tlbMain
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbMain;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_tlbMain = value;
			}
		}
		private NTSBar _tlbMain;
		/// <summary>
		/// Assigning a new button detaches tlbNuovo_ItemClick from the old one first, so the
		/// handler never fires twice. InitializeComponent's assignment is what wires the click.
		/// </summary>
		public virtual NTSBarButtonItem tlbNuovo
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbNuovo;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				if (_tlbNuovo != null)
				{
					_tlbNuovo.ItemClick -= tlbNuovo_ItemClick;
				}
				_tlbNuovo = value;
				if (_tlbNuovo != null)
				{
					_tlbNuovo.ItemClick += tlbNuovo_ItemClick;
				}
			}
		}
		private NTSBarButtonItem _tlbNuovo;
		public virtual NTSBarButtonItem tlbSalva
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbSalva;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				if (_tlbSalva != null)
				{
					_tlbSalva.ItemClick -= tlbSalva_ItemClick;
				}
				_tlbSalva = value;
				if (_tlbSalva != null)
				{
					_tlbSalva.ItemClick += tlbSalva_ItemClick;
				}
			}
		}
		private NTSBarButtonItem _tlbSalva;
		public virtual NTSBarButtonItem tlbCancella
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbCancella;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				if (_tlbCancella != null)
				{
					_tlbCancella.ItemClick -= tlbCancella_ItemClick;
				}
				_tlbCancella = value;
				if (_tlbCancella != null)
				{
					_tlbCancella.ItemClick += tlbCancella_ItemClick;
				}
			}
		}
		private NTSBarButtonItem _tlbCancella;
		public virtual NTSBarButtonItem tlbRipristina
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbRipristina;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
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
		private NTSBarButtonItem _tlbRipristina;
		public virtual NTSBarButtonItem tlbZoom
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbZoom;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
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
		private NTSBarButtonItem _tlbZoom;
		public virtual NTSBarButtonItem tlbGuida
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbGuida;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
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
		private NTSBarButtonItem _tlbGuida;
		public virtual NTSGrid grDati
		{
			[DebuggerNonUserCode()]
			get
			{
				return _grDati;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_grDati = value;
			}
		}
		private NTSGrid _grDati;
		/// <summary>
		/// Both grid events are hooked here. NTSBeforeRowUpdate lets Salva veto leaving an edited
		/// row, and NTSFocusedRowChanged locks the key columns.
		/// </summary>
		public virtual NTSGridView grvDati
		{
			[DebuggerNonUserCode()]
			get
			{
				return _grvDati;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				if (_grvDati != null)
				{
					_grvDati.NTSFocusedRowChanged -= grvDati_NTSFocusedRowChanged;
					_grvDati.NTSBeforeRowUpdate -= grvDati_NTSBeforeRowUpdate;
				}
				_grvDati = value;
				if (_grvDati != null)
				{
					_grvDati.NTSFocusedRowChanged += grvDati_NTSFocusedRowChanged;
					_grvDati.NTSBeforeRowUpdate += grvDati_NTSBeforeRowUpdate;
				}
			}
		}
		private NTSGridView _grvDati;
		public virtual NTSGridColumn tb_numserieg
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tb_numserieg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_tb_numserieg = value;
			}
		}
		private NTSGridColumn _tb_numserieg;
		public virtual NTSGridColumn xx_numserieg
		{
			[DebuggerNonUserCode()]
			get
			{
				return _xx_numserieg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_xx_numserieg = value;
			}
		}
		private NTSGridColumn _xx_numserieg;
		public virtual NTSGridColumn tb_numcodlg
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tb_numcodlg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_tb_numcodlg = value;
			}
		}
		private NTSGridColumn _tb_numcodlg;
		public virtual NTSGridColumn xx_numcodlg
		{
			[DebuggerNonUserCode()]
			get
			{
				return _xx_numcodlg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_xx_numcodlg = value;
			}
		}
		private NTSGridColumn _xx_numcodlg;
		public virtual NTSGridColumn tb_numprogg
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tb_numprogg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_tb_numprogg = value;
			}
		}
		private NTSGridColumn _tb_numprogg;
		public virtual NTSListBox liTipo
		{
			[DebuggerNonUserCode()]
			get
			{
				return _liTipo;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_liTipo = value;
			}
		}
		private NTSListBox _liTipo;
		public virtual NTSGroupBox fmTipo
		{
			[DebuggerNonUserCode()]
			get
			{
				return _fmTipo;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_fmTipo = value;
			}
		}
		private NTSGroupBox _fmTipo;
		public virtual NTSGroupBox fmNumerazioni
		{
			[DebuggerNonUserCode()]
			get
			{
				return _fmNumerazioni;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_fmNumerazioni = value;
			}
		}
		private NTSGroupBox _fmNumerazioni;
		public virtual NTSGridColumn tb_note
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tb_note;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set
			{
				_tb_note = value;
			}
		}
		private NTSGridColumn _tb_note;
		public virtual NTSBarButtonItem tlbEsci
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbEsci;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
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
		private NTSBarButtonItem _tlbEsci;


		/// <summary>
		/// Called from Init, not from the constructor. It also styles dttSmartArt, frmPopup and
		/// frmAuto, which come from FRM__CHIL. Assigning the toolbar buttons and grvDati through
		/// their properties attaches their click and grid handlers.
		/// </summary>
		[DebuggerNonUserCode()]
		public virtual void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM__NUMG));
			this.NtsBarManager1 = new SytaVan.NTSBarManager();
			this.tlbMain = new SytaVan.NTSBar();
			this.tlbNuovo = new SytaVan.NTSBarButtonItem();
			this.tlbSalva = new SytaVan.NTSBarButtonItem();
			this.tlbRipristina = new SytaVan.NTSBarButtonItem();
			this.tlbCancella = new SytaVan.NTSBarButtonItem();
			this.tlbZoom = new SytaVan.NTSBarButtonItem();
			this.tlbGuida = new SytaVan.NTSBarButtonItem();
			this.tlbEsci = new SytaVan.NTSBarButtonItem();
			this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
			this.grDati = new SytaVan.NTSGrid();
			this.grvDati = new SytaVan.NTSGridView();
			this.tb_numserieg = new SytaVan.NTSGridColumn();
			this.xx_numserieg = new SytaVan.NTSGridColumn();
			this.tb_numcodlg = new SytaVan.NTSGridColumn();
			this.xx_numcodlg = new SytaVan.NTSGridColumn();
			this.tb_numprogg = new SytaVan.NTSGridColumn();
			this.tb_note = new SytaVan.NTSGridColumn();
			this.liTipo = new SytaVan.NTSListBox();
			this.fmTipo = new SytaVan.NTSGroupBox();
			this.fmNumerazioni = new SytaVan.NTSGroupBox();
			((System.ComponentModel.ISupportInitialize)(this.dttSmartArt)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.NtsBarManager1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grDati)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grvDati)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.liTipo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.fmTipo)).BeginInit();
			this.fmTipo.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.fmNumerazioni)).BeginInit();
			this.fmNumerazioni.SuspendLayout();
			this.SuspendLayout();
			//
			//frmPopup
			//
			this.frmPopup.Appearance.BackColor = System.Drawing.Color.Red;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
			this.frmPopup.ClientSize = new System.Drawing.Size(77, 21);
			//
			//frmAuto
			//
			this.frmAuto.Appearance.BackColor = System.Drawing.Color.Black;
			this.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmAuto.Appearance.Options.UseBackColor = true;
			this.frmAuto.Appearance.Options.UseImage = true;
			//
			//NtsBarManager1
			//
			this.NtsBarManager1.AllowCustomization = false;
			this.NtsBarManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
				this.tlbMain
			});
			this.NtsBarManager1.DockControls.Add(this.barDockControlTop);
			this.NtsBarManager1.DockControls.Add(this.barDockControlBottom);
			this.NtsBarManager1.DockControls.Add(this.barDockControlLeft);
			this.NtsBarManager1.DockControls.Add(this.barDockControlRight);
			this.NtsBarManager1.Form = this;
			this.NtsBarManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
				this.tlbNuovo,
				this.tlbSalva,
				this.tlbCancella,
				this.tlbRipristina,
				this.tlbZoom,
				this.tlbGuida,
				this.tlbEsci
			});
			this.NtsBarManager1.MaxItemId = 11;
			//
			//tlbMain
			//
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbNuovo),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbSalva),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbRipristina),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbCancella),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbZoom),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)
			});
			this.tlbMain.OptionsBar.AllowQuickCustomization = false;
			this.tlbMain.OptionsBar.DisableClose = true;
			this.tlbMain.OptionsBar.DrawDragBorder = false;
			this.tlbMain.OptionsBar.UseWholeRow = true;
			this.tlbMain.Text = "tlbMain";
			//
			//tlbNuovo
			//
			this.tlbNuovo.Caption = "Nuovo";
			this.tlbNuovo.Glyph = (System.Drawing.Image)resources.GetObject("tlbNuovo.Glyph");
			this.tlbNuovo.Id = 0;
			this.tlbNuovo.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2);
			this.tlbNuovo.Name = "tlbNuovo";
			this.tlbNuovo.Visible = true;
			//
			//tlbSalva
			//
			this.tlbSalva.Caption = "Salva";
			this.tlbSalva.Glyph = (System.Drawing.Image)resources.GetObject("tlbSalva.Glyph");
			this.tlbSalva.Id = 1;
			this.tlbSalva.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9);
			this.tlbSalva.Name = "tlbSalva";
			this.tlbSalva.Visible = true;
			//
			//tlbRipristina
			//
			this.tlbRipristina.Caption = "Ripristina";
			this.tlbRipristina.Glyph = (System.Drawing.Image)resources.GetObject("tlbRipristina.Glyph");
			this.tlbRipristina.Id = 3;
			this.tlbRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8);
			this.tlbRipristina.Name = "tlbRipristina";
			this.tlbRipristina.Visible = true;
			//
			//tlbCancella
			//
			this.tlbCancella.Caption = "Cancella";
			this.tlbCancella.Glyph = (System.Drawing.Image)resources.GetObject("tlbCancella.Glyph");
			this.tlbCancella.Id = 2;
			this.tlbCancella.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4);
			this.tlbCancella.Name = "tlbCancella";
			this.tlbCancella.Visible = true;
			//
			//tlbZoom
			//
			this.tlbZoom.Caption = "Zoom";
			this.tlbZoom.Glyph = (System.Drawing.Image)resources.GetObject("tlbZoom.Glyph");
			this.tlbZoom.Id = 4;
			this.tlbZoom.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5);
			this.tlbZoom.Name = "tlbZoom";
			this.tlbZoom.Visible = true;
			//
			//tlbGuida
			//
			this.tlbGuida.Caption = "Guida";
			this.tlbGuida.Glyph = (System.Drawing.Image)resources.GetObject("tlbGuida.Glyph");
			this.tlbGuida.Id = 9;
			this.tlbGuida.Name = "tlbGuida";
			this.tlbGuida.Visible = true;
			//
			//tlbEsci
			//
			this.tlbEsci.Caption = "Esci";
			this.tlbEsci.Glyph = (System.Drawing.Image)resources.GetObject("tlbEsci.Glyph");
			this.tlbEsci.Id = 10;
			this.tlbEsci.Name = "tlbEsci";
			this.tlbEsci.Visible = true;
			//
			//grDati
			//
			this.grDati.Dock = System.Windows.Forms.DockStyle.Fill;
			//
			//grDati.EmbeddedNavigator
			//
			this.grDati.EmbeddedNavigator.Name = "";
			this.grDati.Location = new System.Drawing.Point(2, 20);
			this.grDati.MainView = this.grvDati;
			this.grDati.Name = "grDati";
			this.grDati.Size = new System.Drawing.Size(496, 318);
			this.grDati.TabIndex = 4;
			this.grDati.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.grvDati });
			//
			//grvDati
			//
			this.grvDati.ActiveFilterEnabled = false;
			this.grvDati.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
				this.tb_numserieg,
				this.xx_numserieg,
				this.tb_numcodlg,
				this.xx_numcodlg,
				this.tb_numprogg,
				this.tb_note
			});
			this.grvDati.CustomizationFormBounds = new System.Drawing.Rectangle(680, 326, 208, 170);
			this.grvDati.Enabled = true;
			this.grvDati.GridControl = this.grDati;
			this.grvDati.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden;
			this.grvDati.MinRowHeight = 14;
			this.grvDati.Name = "grvDati";
			this.grvDati.NTSAllowDelete = true;
			this.grvDati.NTSAllowInsert = true;
			this.grvDati.NTSAllowUpdate = true;
			this.grvDati.NTSMenuContext = null;
			this.grvDati.OptionsCustomization.AllowRowSizing = true;
			this.grvDati.OptionsFilter.AllowFilterEditor = false;
			this.grvDati.OptionsNavigation.EnterMoveNextColumn = true;
			this.grvDati.OptionsNavigation.UseTabKey = false;
			this.grvDati.OptionsSelection.EnableAppearanceFocusedRow = false;
			this.grvDati.OptionsView.ColumnAutoWidth = false;
			this.grvDati.OptionsView.EnableAppearanceEvenRow = true;
			this.grvDati.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom;
			this.grvDati.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
			this.grvDati.OptionsView.ShowGroupPanel = false;
			this.grvDati.RowHeight = 16;
			//
			//tb_numserieg
			//
			this.tb_numserieg.AppearanceCell.Options.UseBackColor = true;
			this.tb_numserieg.AppearanceCell.Options.UseTextOptions = true;
			this.tb_numserieg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.tb_numserieg.Caption = "Codice Piano dei Conti";
			this.tb_numserieg.Enabled = true;
			this.tb_numserieg.FieldName = "tb_numserieg";
			this.tb_numserieg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.tb_numserieg.Name = "tb_numserieg";
			this.tb_numserieg.NTSRepositoryComboBox = null;
			this.tb_numserieg.NTSRepositoryItemCheck = null;
			this.tb_numserieg.NTSRepositoryItemMemo = null;
			this.tb_numserieg.NTSRepositoryItemText = null;
			this.tb_numserieg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.tb_numserieg.OptionsFilter.AllowFilter = false;
			this.tb_numserieg.Visible = true;
			this.tb_numserieg.VisibleIndex = 0;
			this.tb_numserieg.Width = 61;
			//
			//xx_numserieg
			//
			this.xx_numserieg.AppearanceCell.Options.UseBackColor = true;
			this.xx_numserieg.AppearanceCell.Options.UseTextOptions = true;
			this.xx_numserieg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_numserieg.Caption = "Descrizione Piano dei Conti";
			this.xx_numserieg.Enabled = true;
			this.xx_numserieg.FieldName = "xx_numserieg";
			this.xx_numserieg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_numserieg.Name = "xx_numserieg";
			this.xx_numserieg.NTSRepositoryComboBox = null;
			this.xx_numserieg.NTSRepositoryItemCheck = null;
			this.xx_numserieg.NTSRepositoryItemMemo = null;
			this.xx_numserieg.NTSRepositoryItemText = null;
			this.xx_numserieg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_numserieg.OptionsFilter.AllowFilter = false;
			this.xx_numserieg.Visible = true;
			this.xx_numserieg.VisibleIndex = 1;
			this.xx_numserieg.Width = 180;
			//
			//tb_numcodlg
			//
			this.tb_numcodlg.AppearanceCell.Options.UseBackColor = true;
			this.tb_numcodlg.AppearanceCell.Options.UseTextOptions = true;
			this.tb_numcodlg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.tb_numcodlg.Caption = "Mastro";
			this.tb_numcodlg.Enabled = true;
			this.tb_numcodlg.FieldName = "tb_numcodlg";
			this.tb_numcodlg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.tb_numcodlg.Name = "tb_numcodlg";
			this.tb_numcodlg.NTSRepositoryComboBox = null;
			this.tb_numcodlg.NTSRepositoryItemCheck = null;
			this.tb_numcodlg.NTSRepositoryItemMemo = null;
			this.tb_numcodlg.NTSRepositoryItemText = null;
			this.tb_numcodlg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.tb_numcodlg.OptionsFilter.AllowFilter = false;
			this.tb_numcodlg.Visible = true;
			this.tb_numcodlg.VisibleIndex = 2;
			this.tb_numcodlg.Width = 52;
			//
			//xx_numcodlg
			//
			this.xx_numcodlg.AppearanceCell.Options.UseBackColor = true;
			this.xx_numcodlg.AppearanceCell.Options.UseTextOptions = true;
			this.xx_numcodlg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_numcodlg.Caption = "Descrizione Mastro";
			this.xx_numcodlg.Enabled = true;
			this.xx_numcodlg.FieldName = "xx_numcodlg";
			this.xx_numcodlg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_numcodlg.Name = "xx_numcodlg";
			this.xx_numcodlg.NTSRepositoryComboBox = null;
			this.xx_numcodlg.NTSRepositoryItemCheck = null;
			this.xx_numcodlg.NTSRepositoryItemMemo = null;
			this.xx_numcodlg.NTSRepositoryItemText = null;
			this.xx_numcodlg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_numcodlg.OptionsFilter.AllowFilter = false;
			this.xx_numcodlg.Visible = true;
			this.xx_numcodlg.VisibleIndex = 3;
			this.xx_numcodlg.Width = 151;
			//
			//tb_numprogg
			//
			this.tb_numprogg.AppearanceCell.Options.UseBackColor = true;
			this.tb_numprogg.AppearanceCell.Options.UseTextOptions = true;
			this.tb_numprogg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.tb_numprogg.Caption = "N° Progressivo";
			this.tb_numprogg.Enabled = true;
			this.tb_numprogg.FieldName = "tb_numprogg";
			this.tb_numprogg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.tb_numprogg.Name = "tb_numprogg";
			this.tb_numprogg.NTSRepositoryComboBox = null;
			this.tb_numprogg.NTSRepositoryItemCheck = null;
			this.tb_numprogg.NTSRepositoryItemMemo = null;
			this.tb_numprogg.NTSRepositoryItemText = null;
			this.tb_numprogg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.tb_numprogg.OptionsFilter.AllowFilter = false;
			this.tb_numprogg.Visible = true;
			this.tb_numprogg.VisibleIndex = 4;
			this.tb_numprogg.Width = 82;
			//
			//tb_note
			//
			this.tb_note.AppearanceCell.Options.UseBackColor = true;
			this.tb_note.AppearanceCell.Options.UseTextOptions = true;
			this.tb_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.tb_note.Caption = "Note";
			this.tb_note.Enabled = true;
			this.tb_note.FieldName = "tb_note";
			this.tb_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.tb_note.Name = "tb_note";
			this.tb_note.NTSRepositoryComboBox = null;
			this.tb_note.NTSRepositoryItemCheck = null;
			this.tb_note.NTSRepositoryItemMemo = null;
			this.tb_note.NTSRepositoryItemText = null;
			this.tb_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.tb_note.OptionsFilter.AllowFilter = false;
			//
			//liTipo
			//
			this.liTipo.Cursor = System.Windows.Forms.Cursors.Default;
			this.liTipo.Dock = System.Windows.Forms.DockStyle.Fill;
			this.liTipo.ItemHeight = 14;
			this.liTipo.Location = new System.Drawing.Point(2, 20);
			this.liTipo.Name = "liTipo";
			this.liTipo.NTSDbField = "";
			this.liTipo.Size = new System.Drawing.Size(163, 318);
			this.liTipo.TabIndex = 6;
			//
			//fmTipo
			//
			this.fmTipo.AllowDrop = true;
			this.fmTipo.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.fmTipo.Appearance.Options.UseBackColor = true;
			this.fmTipo.Controls.Add(this.liTipo);
			this.fmTipo.Cursor = System.Windows.Forms.Cursors.Default;
			this.fmTipo.Dock = System.Windows.Forms.DockStyle.Left;
			this.fmTipo.Location = new System.Drawing.Point(0, 26);
			this.fmTipo.Name = "fmTipo";
			this.fmTipo.Size = new System.Drawing.Size(167, 340);
			this.fmTipo.TabIndex = 6;
			this.fmTipo.Text = "Tipo numerazione";
			//
			//fmNumerazioni
			//
			this.fmNumerazioni.AllowDrop = true;
			this.fmNumerazioni.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.fmNumerazioni.Appearance.Options.UseBackColor = true;
			this.fmNumerazioni.Controls.Add(this.grDati);
			this.fmNumerazioni.Cursor = System.Windows.Forms.Cursors.Default;
			this.fmNumerazioni.Dock = System.Windows.Forms.DockStyle.Fill;
			this.fmNumerazioni.Location = new System.Drawing.Point(167, 26);
			this.fmNumerazioni.Name = "fmNumerazioni";
			this.fmNumerazioni.Size = new System.Drawing.Size(500, 340);
			this.fmNumerazioni.TabIndex = 7;
			this.fmNumerazioni.Text = "Numeratori";
			//
			//FRM__NUMG
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6.0F, 13.0F);
			this.ClientSize = new System.Drawing.Size(667, 366);
			this.Controls.Add(this.fmNumerazioni);
			this.Controls.Add(this.fmTipo);
			this.Controls.Add(this.barDockControlLeft);
			this.Controls.Add(this.barDockControlRight);
			this.Controls.Add(this.barDockControlBottom);
			this.Controls.Add(this.barDockControlTop);
			this.HelpButton = true;
			this.Name = "FRM__NUMG";
			this.NTSLastControlFocussed = this.grDati;
			this.Text = "NUMERAZIONI COMUNI GLOBALI";
			((System.ComponentModel.ISupportInitialize)(this.dttSmartArt)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.NtsBarManager1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grDati)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grvDati)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.liTipo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.fmTipo)).EndInit();
			this.fmTipo.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.fmNumerazioni)).EndInit();
			this.fmNumerazioni.ResumeLayout(false);
			this.ResumeLayout(false);

		}



		#endregion


		#region "Initialization"

	
		/// <summary>
		/// Must succeed before the form is shown, because Load and all handlers use oApp and
		/// oCleNumg. It returns false if the entity DLL cannot be created or the entity's own Init
		/// fails. The caller should then not show the form.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;

			// An empty Ditta means "use the application's current company". Any other value
			// selects that company for Apri and for the zoom lookups.
			if (Ditta != "") {
				DittaCorrente = Ditta;
			} else {
				DittaCorrente = oApp.Ditta;
			}

			GctlTipoDoc = "";

			InitializeComponent();
			// InitializeComponent has just set the designer size, so the form cannot be shrunk
			// below its designed layout.
			MinimumSize = Size;
			string strErrore = "";
			object oTmp = null;
			// Creates the entity from the BN__NUMG/BE__NUMG pair into oTmp. On failure strErrore
			// holds the reason, shown between bars in the message.
			if (! CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__NUMG", "BE__NUMG", ref oTmp, ref strErrore)) {
				object oThis = this;
				oApp.MsgBoxErr(oApp.Tr(ref oThis, 128299096216093750L, "ERRORE in fase di creazione Entity:" + "\r\n" + "|" + strErrore + "|"));
				return false;
			}

			oCleNumg = (CLE__NUMG) oTmp;

			// Remoting decides whether the entity runs locally or against
			// strRemoteServer:strRemotePort. The event subscription comes before the entity's Init
			// so nothing it raises during setup is missed.
			bRemoting = Menu.Remoting("BN__NUMG", ref strRemoteServer, ref strRemotePort);
			oCleNumg.RemoteEvent += GestisciEventiEntity;
			object oCleComm = oMenu.oCleComm; INT__SCRIPT oScr = oScript; // properties: C# passes only variables ByRef
			// TABNUMG is the table name the entity works on; the same name is later read from
			// dsNumg.
			if (! oCleNumg.Init(ref oApp, ref oScr, ref oCleComm, "TABNUMG", bRemoting, strRemoteServer, strRemotePort)) {
				return false;
			}

			return true;
		}


		/// <summary>
		/// Configures toolbar glyphs, column editors, captions and the type list. The whole body
		/// sits between InitControlsBeginEndInit(false) and (true). The final call still runs when
		/// a step throws, because the catch logs and swallows the exception.
		/// </summary>
		public void InitControls()
		{
			object oThis = this;
			InitControlsBeginEndInit(this, false);
			// A missing glyph file must not stop setup, so this inner block discards its error.
			try {
				try {
					tlbNuovo.GlyphPath = oApp.ChildImageDir + @"\new.gif";
					tlbSalva.GlyphPath = oApp.ChildImageDir + @"\save.gif";
					tlbCancella.GlyphPath = oApp.ChildImageDir + @"\delete.gif";
					tlbRipristina.GlyphPath = oApp.ChildImageDir + @"\restore.gif";
					tlbZoom.GlyphPath = oApp.ChildImageDir + @"\zoom.gif";
					tlbGuida.GlyphPath = oApp.ChildImageDir + @"\help.gif";
					tlbEsci.GlyphPath = oApp.ChildImageDir + @"\exit.gif";
				} catch (Exception exbad) {
					ProjectData.SetProjectError(exbad);
					//Ignora l'errore
					ProjectData.ClearProjectError();
				}
				tlbMain.NTSSetToolTip();
				grvDati.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128299096469375000L, "Griglia Numerazioni Sottoconti"));

				// Both key columns are string fields bound to lookup tables and become mandatory
				// below. The description columns are read-only text of width 30.
				tb_numserieg.NTSSetParamSTRTabe(oMenu, oApp.Tr(ref oThis, 128299096546250000L, "Codice Piano dei Conti"), 217, false);
				xx_numserieg.NTSSetParamSTR(oMenu, oApp.Tr(ref oThis, 128299096597031250L, "Descrizione Piano dei Conti"), 30, true);
				tb_numcodlg.NTSSetParamSTRTabe(oMenu, oApp.Tr(ref oThis, 128299096627968750L, "Mastro"), 202, false);
				xx_numcodlg.NTSSetParamSTR(oMenu, oApp.Tr(ref oThis, 128299096650781250L, "Descrizione Mastro"), 30, true);
				// Numeric progressive with 9 digits, 0 decimals and range 0 to 999999999.
				tb_numprogg.NTSSetParamNUM(oMenu, oApp.Tr(ref oThis, 128299096674531250L, "N° Progressivo"), "0", 9, 0, 999999999);

				tb_note.NTSSetParamSTR(oMenu, oApp.Tr(ref oThis, 130511135036040605L, "Note"), 255, true);

				fmTipo.Text = oApp.Tr(ref oThis, 128299933851093750L, "Tipo numerazione");
				fmNumerazioni.Text = oApp.Tr(ref oThis, 129004313355990621L, "Numeratori");

				liTipo.NTSSetParam(oApp.Tr(ref oThis, 128396814064478000L, "Lista numerazioni"));

				tb_numserieg.NTSSetRichiesto();
				tb_numcodlg.NTSSetRichiesto();

				// The description columns are display only; their values come with the data rather
				// than from typing.
				xx_numserieg.Enabled = false;
				xx_numcodlg.Enabled = false;
				
				DataTable cDb = new DataTable();
				cDb.Columns.Add("cod", typeof(string));
				cDb.Columns.Add("val", typeof(string));
				
				// The list gets its AG and SX entries only when FRIENDLY is false. The cod column
				// supplies SelectedValue, and val supplies the visible text.
				if (!CLN__STD.FRIENDLY) {
					cDb.Rows.Add(new object[] { "AG", oApp.Tr(ref oThis, 128299934478437500L, "Anagrafiche Generali") });
				}
				if (!CLN__STD.FRIENDLY) {
					cDb.Rows.Add(new object[] { "SX", oApp.Tr(ref oThis, 129818028005191945L, "Sottoconti CA DC") });
				}
				cDb.AcceptChanges();

				liTipo.DisplayMember = "val";
				liTipo.ValueMember = "cod";
				liTipo.DataSource = cDb;
				// No item is selected and the handler is attached only afterwards. Binding the
				// list therefore does not trigger a load; Load makes the first selection.
				liTipo.SelectedIndex = -1;

				liTipo.SelectedIndexChanged += liTipo_SelectedIndexChanged;

				// The grid stays read-only until a type is chosen. liTipo_SelectedIndexChanged
				// then enables editing for SS and SX only.
				grvDati.NTSAllowDelete = false;
				grvDati.NTSAllowInsert = false;
				grvDati.NTSAllowUpdate = false;

				// Lets a customization script adjust the controls after the standard setup.
				NTSScriptExec("InitControls", oThis, null);

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string str = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
			InitControlsBeginEndInit(this, true);
		}


		/// <summary>
		/// Order matters: InitControls attaches the list handler, then rules are applied, then
		/// SelectedIndex = 0 raises liTipo_SelectedIndexChanged. That call loads the first type's
		/// data.
		/// </summary>
		public virtual void FRM__NUMG_Load(object sender, System.EventArgs e)
		{
			try {
				InitControls();
				GctlSetRoules();

				liTipo.SelectedIndex = 0;
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Frees the binding and the dataset. If no type was ever loaded, dsNumg is null and the
		/// resulting exception is discarded.
		/// </summary>
		public virtual void FRM__NUMG_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
			try {
				dcNumg.Dispose();
				dsNumg.Dispose();
			} catch (Exception exbad) {
				ProjectData.SetProjectError(exbad);
				//Ignora gli errori di chiusura
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Any pending change is saved before the form closes. A failed or cancelled save keeps the
		/// form open.
		/// </summary>
		public virtual void FRM__NUMG_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			try {
				if (! Salva()) {
					e.Cancel = true;
				}
			} catch (Exception ex) { 
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}
		#endregion
		#region "Events handlers"

		/// <summary>
		/// NTSNuovo adds a row to the grid. The button is enabled only while type SS or SX is
		/// shown.
		/// </summary>
		public virtual void tlbNuovo_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try {
				grDati.Focus(); // Solo per eventuali controlli Uscita
				grvDati.NTSNuovo();
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void tlbSalva_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try {
				Salva();
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string strErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// SS and SX delete the focused row through the grid, which may decline, then persist with
		/// Salva(true). Other types only act when the first row's tb_numprogg is non-zero. The user
		/// must then confirm, with No as the default, before CancellaAG runs. For example, a
		/// progressive of 0 does nothing and shows no prompt.
		/// </summary>
		public virtual void tlbCancella_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			object oThis = this;
			try {
				if ((String.Compare(liTipo.SelectedValue.ToString(), "SS", false) == 0 || String.Compare(liTipo.SelectedValue.ToString(), "SX", false) == 0)) {
					DataRow dtrDeleted = null;
					if (! grvDati.NTSDeleteRigaCorrente(dcNumg, true, ref dtrDeleted)) {
						return;
					}
					oCleNumg.Salva(true);
				} else {
					if ((CLN__STD.NTSCInt(dsNumg.Tables["tabnumg"].Rows[0]["tb_numprogg"]) != 0)) {
						if ((oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(ref oThis, 128302636615000000L, "Conferma cancellazione del record?")) == DialogResult.No)) {
							return;
						}
						oCleNumg.CancellaAG();
					}
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// The grid may refuse the restore first. Otherwise the entity reloads the row at
		/// dcNumg.Position under the current Filter, and the grid then refreshes its state.
		/// </summary>
		public virtual void tlbRipristina_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try {
				if (! grvDati.NTSRipristinaRigaCorrenteBefore(dcNumg, true)) {
					return;
				}
				oCleNumg.Ripristina(dcNumg.Position, dcNumg.Filter);
				grvDati.NTSRipristinaRigaCorrenteAfter();
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Acts only while the grid has focus. On the Mastro column it opens ZOOMTABMAST for SS or
		/// ZOOMTABMAC2 for SX, passing the row's tb_numserieg as strCodPdc. On the chart-code
		/// column it opens ZOOMTABPCON or ZOOMTABPCCA. Any other column gets the standard zoom.
		/// Other types on these two columns do nothing.
		/// </summary>
		public virtual void tlbZoom_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			CLE__PATB cPatb = new CLE__PATB();
			object oPatb = cPatb; // the zoom takes its parameters ByRef As Object

			object oMsg = null;
			string errore = "";
			string strEditing = "";
			try {

				if (grDati.ContainsFocus == true) {

					if (String.Compare(grvDati.FocusedColumn.Name.ToLower(), "tb_numcodlg", false) == 0) {

						string strTipo = CLN__STD.NTSCStr(liTipo.SelectedValue);

						if ((String.Compare(strTipo, "SS", false) == 0)) {
							cPatb.strCodPdc = grvDati.GetFocusedRowCellValue(tb_numserieg).ToString();
							strEditing = CLN__STD.NTSCStr(grvDati.EditingValue);
							// The value being typed seeds both the fast zoom and strIn. After the
							// zoom, strIn holds the user's choice, or the same text if nothing was
							// picked.
							NTSZOOM.SetFastZoom(strEditing, ref oPatb);
							NTSZOOM.strIn = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.ZoomStrIn("ZOOMTABMAST", DittaCorrente, ref oPatb);
							// The cell is written only when the choice differs, so an unchanged
							// value is not written back to the row.
							if ((String.Compare(NTSZOOM.strIn, CLN__STD.NTSCStr(grvDati.EditingValue), false) != 0)) {
								grvDati.SetFocusedValue(NTSZOOM.strIn);
							}

						} else if (String.Compare(strTipo, "SX", false) == 0) {
							cPatb.strCodPdc = grvDati.GetFocusedRowCellValue(tb_numserieg).ToString();
							strEditing = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.SetFastZoom(strEditing, ref oPatb);
							NTSZOOM.strIn = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.ZoomStrIn("ZOOMTABMAC2", DittaCorrente, ref oPatb);
							if ((String.Compare(NTSZOOM.strIn, CLN__STD.NTSCStr(grvDati.EditingValue), false) != 0)) {
								grvDati.SetFocusedValue(NTSZOOM.strIn);
							}
						}

					} else if (String.Compare(grvDati.FocusedColumn.Name.ToLower(), "tb_numserieg", false) == 0) {
						string strTipo = CLN__STD.NTSCStr(liTipo.SelectedValue);

						if ((String.Compare(strTipo, "SS", false) == 0)) {
							strEditing = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.SetFastZoom(strEditing, ref oPatb);
							NTSZOOM.strIn = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.ZoomStrIn("ZOOMTABPCON", DittaCorrente, ref oPatb);
							if ((String.Compare(NTSZOOM.strIn, CLN__STD.NTSCStr(grvDati.EditingValue), false) != 0)) {
								grvDati.SetFocusedValue(NTSZOOM.strIn);
							}

						} else if (String.Compare(strTipo, "SX", false) == 0) {
							strEditing = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.SetFastZoom(strEditing, ref oPatb);
							NTSZOOM.strIn = CLN__STD.NTSCStr(grvDati.EditingValue);
							NTSZOOM.ZoomStrIn("ZOOMTABPCCA", DittaCorrente, ref oPatb);
							if ((String.Compare(NTSZOOM.strIn, CLN__STD.NTSCStr(grvDati.EditingValue), false) != 0)) {
								grvDati.SetFocusedValue(NTSZOOM.strIn);
							}
						}

					} else {
						NTSCallStandardZoom();
					}
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				errore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Simulates the F1 key so the normal help handling of the form answers it, the same as
		/// pressing F1.
		/// </summary>
		public virtual void tlbGuida_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			SendKeys.Send("{F1}");
		}

		/// <summary>
		/// Closes only after a successful save. Close then raises FormClosing, which calls Salva
		/// once more.
		/// </summary>
		public virtual void tlbEsci_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try {
				if (! Salva()) {
					return;
				}
				Close();
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}
		#endregion


		#region "Eventi della Griglia"

		/// <summary>
		/// Blocks the row change when Salva fails or the user cancels, so the edited row stays
		/// focused.
		/// </summary>
		public virtual void grvDati_NTSBeforeRowUpdate(object sender, DevExpress.XtraGrid.Views.Base.RowAllowEventArgs e)
		{
			try {
				if (! Salva()) {
					e.Allow = false;
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// For SS and SX, a row with a blank tb_numserieg has both key columns passed to
		/// GctlSetVisEnab. A row with a code gets them disabled outright, so a stored row's key
		/// cannot be edited in the grid.
		/// </summary>
		public virtual void grvDati_NTSFocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
		{
			try {
				if ((String.Compare(strTipoSelected, "SS", false) == 0 || String.Compare(strTipoSelected, "SX", false) == 0)) {
					if (String.Compare(grvDati.GetFocusedRowCellValue(tb_numserieg).ToString().Trim(), "", false) == 0) {
						GctlSetVisEnab(tb_numserieg, false);
						GctlSetVisEnab(tb_numcodlg, false);
					} else {
						tb_numserieg.Enabled = false;
						tb_numcodlg.Enabled = false;
					}
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Saves the current type, then loads and binds the newly chosen one. If the save fails,
		/// the list goes back to the old type. If Apri fails, the form closes. For example, moving
		/// from SX to AG saves the SX row first. AG then shows read-only with the key columns
		/// hidden and Nuovo disabled.
		/// </summary>
		public virtual void liTipo_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			object oThis = this;
			
			try {
				// Stops reselection of the same type. It also ends the second event raised when
				// 1288 restores the previous value, because strTipoSelected still holds that
				// value.
				if (String.Compare(strTipoSelected, liTipo.SelectedValue.ToString(), false) == 0) {
					return;
				}
				// Empty only for the first selection made by Load, when there is nothing yet to
				// save.
				if ((String.Compare(strTipoSelected, "", false) != 0)) {
					if (!Salva()) {
						liTipo.SelectedValue = strTipoSelected;
						grDati.Focus();
						return;
					}
				}
				strTipoSelected = liTipo.SelectedValue.ToString();
				// Caption becomes the translated prefix plus the item text, for example
				// "Numeratori Sottoconti CA DC".
				fmNumerazioni.Text = oApp.Tr(ref oThis, 129004313397710439L, "Numeratori") + " " + ((DataRowView)liTipo.SelectedItem)["val"].ToString();
				if (!oCleNumg.Apri(DittaCorrente, liTipo.SelectedValue.ToString(), ref dsNumg)) {
					Close();
					return;
				}
				// The grid is detached first and dcNumg cleared, so neither holds the previous
				// table while the new one is bound.
				grDati.DataSource = null;
				dcNumg.DataSource = null;
				dcNumg.DataSource = dsNumg.Tables["TABNUMG"];
				// Marks the freshly loaded rows unchanged, so they do not count as edits.
				dsNumg.AcceptChanges();
				grDati.DataSource = dcNumg;

				// Only SS and SX allow insert, update and delete and show the four key and
				// description columns. Every other type is read-only in the grid and hides them.
				if ((String.Compare(liTipo.SelectedValue.ToString(), "SS", false) == 0 || String.Compare(liTipo.SelectedValue.ToString(), "SX", false) == 0)) {
					grvDati.NTSAllowDelete = true;
					grvDati.NTSAllowInsert = true;
					grvDati.NTSAllowUpdate = true;
					tlbNuovo.Enabled = true;
					tb_numserieg.Visible = true;
					xx_numserieg.Visible = true;
					tb_numcodlg.Visible = true;
					xx_numcodlg.Visible = true;
				} else {
					grvDati.NTSAllowDelete = false;
					grvDati.NTSAllowInsert = false;
					grvDati.NTSAllowUpdate = false;
					tlbNuovo.Enabled = false;
					xx_numcodlg.Visible = false;
					tb_numcodlg.Visible = false;
					xx_numserieg.Visible = false;
					tb_numserieg.Visible = false;
					tb_numserieg.Enabled = false;
					tb_numcodlg.Enabled = false;
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
			}
		}

		#endregion

		#region "Routines"
		/// <summary>
		/// Returns true when nothing is pending or the save succeeded, and false when the user
		/// cancels, a check fails or the entity refuses. Callers use false to block closing, row
		/// changes and type switches.
		/// </summary>
		public bool Salva()
		{

			// Stays false, so the catch path reports failure to callers.
			bool Salva = default(bool);
			try {

				// Commits the value still being typed in the focused control, so the checks below
				// see it.
				ValidaLastControl();

				if ((String.Compare(strTipoSelected, "SS", false) == 0 || String.Compare(strTipoSelected, "SX", false) == 0)) {

					switch ((DialogResult) grvDati.NTSSalvaRigaCorrente(dcNumg, oCleNumg.RecordIsChanged)) { // NTSTipoSave has the DialogResult values
						// Yes means save. GctlControllaOutNotEqual must pass before the entity
						// writes the row.
						case DialogResult.Yes:
							if (!GctlControllaOutNotEqual()) {
								return false;
							}
							if (!oCleNumg.Salva(false)) {
							    return false;
							}
							break;
						// No discards the row's edits by reloading it, and Salva still reports
						// success.
						case DialogResult.No:
							oCleNumg.Ripristina(dcNumg.Position, dcNumg.Filter);
							break;
						case DialogResult.Cancel:
							return false;
						// Abort falls through to true without saving or restoring.
						case DialogResult.Abort:
							break;

					}
				} else {
					// Non-row types save only when the entity reports a change. An untouched
					// record returns true at once.
					if ((oCleNumg.RecordIsChanged)) {
						if (!oCleNumg.Salva(false)) {
							return false;
						}
					}
				}

				return true;

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				string str = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile);
				ProjectData.ClearProjectError();
				return Salva;
			}

		}
		#endregion
	}
}
