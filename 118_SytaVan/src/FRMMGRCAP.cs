/*
 * Dialog that collects a checkbox flag and a date and hands them to an entity object loaded at
 * runtime, which does the actual processing through Elabora. Init must run before the form is
 * shown: it builds the controls and creates and initialises oCleRcap, which every later handler
 * dereferences. On Load the entity's Apri fills dsRcap, whose "tabanaz" table is bound to the
 * controls. Processing then starts in one of two ways: from the toolbar, or, in batch mode,
 * unattended on first activation from a key=value parameter file of the kind
 * tlbGeneraBub_ItemClick writes. FormClosing refuses to close while the entity reports
 * bElabInCorso.
 */
#pragma warning disable 0436

namespace SytaVan {
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.IO;
	using System.Runtime.CompilerServices;
	using System.Windows.Forms;
	
	using DevExpress.Utils;
	using DevExpress.XtraBars;
	using DevExpress.XtraEditors;
	using DevExpress.XtraEditors.Controls;
	using DevExpress.XtraEditors.Repository;
	using Microsoft.VisualBasic.CompilerServices;
	
	
	/// <summary>
	/// Classe di interfaccia per la gestione degli eventi della form principale utente.
	/// </summary>
	public class FRMMGRCAP : SytaVan.FRM__CHIL {
		[System.Diagnostics.DebuggerNonUserCode()]
		public FRMMGRCAP() {
			// Only the form lifecycle events are wired here. The toolbar click handlers are
			// attached by the item property setters when InitializeComponent assigns the items.
			this.Load += new System.EventHandler(this.FRMMGRCAP_Load);
			this.ActivatedFirst += new System.EventHandler(this.FRMMGRCAP_ActivatedFirst);
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.FRMMGRCAP_KeyDown);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FRMMGRCAP_FormClosing);

			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FRMMGRCAP_FormClosed);
			
			// These six values are assigned only here and are exposed read-only by the properties
			// below.
			this.Moduli_P = 38;
			this.ModuliExt_P = 6144;
			this.ModuliSup_P = 0;
			this.ModuliSupExt_P = 0;
			this.ModuliPtn_P = 0;
			this.ModuliPtnExt_P = 0;

			// Created here so it already exists when Load binds it to the data table. FormClosed
			// disposes it.
			dcRcap = new System.Windows.Forms.BindingSource();
			}
		
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		private System.ComponentModel.IContainer components;
		
		private int Moduli_P;
		public int Moduli { 
			get { return Moduli_P; } 
		}
		private int ModuliExt_P;
		public int ModuliExt { 
			get { return ModuliExt_P; } 
		}
		private int ModuliSup_P;
		public int ModuliSup { 
			get { return ModuliSup_P; } 
		}
		private int ModuliSupExt_P;
		public int ModuliSupExt { 
			get { return ModuliSupExt_P; } 
		}
		private int ModuliPtn_P;
		public int ModuliPtn { 
			get { return ModuliPtn_P; } 
		}
		private int ModuliPtnExt_P;
		public int ModuliPtnExt { 
			get { return ModuliPtnExt_P; } 
		}
		
		
		
		/// <summary>
		/// Filled by reference in oCleRcap.Apri during Load and null until then, which is why
		/// FormClosed checks it before disposing.
		/// </summary>
		public System.Data.DataSet dsRcap; // DataSet Gestione dati
		public System.Windows.Forms.BindingSource dcRcap; // DataConnector


		/// <summary>
		/// Assigned in Init from the instance created out of the DLL. Load, ActivatedFirst,
		/// FormClosing and the Elabora button all use it without a null check.
		/// </summary>
		public CLEMGRCAP oCleRcap;

		public CLE__CLDP oCallParams;
		
		#region " DICHIARAZIONE OGGETTI GRAFICI "
		/// <summary>
		/// Controls without events use a plain synchronized get/set. Items with click handlers also
		/// re-wire their handler in the setter.
		/// </summary>
		public virtual DevExpress.XtraBars.BarDockControl barDockControlRight {
			get {
				return _barDockControlRight;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_barDockControlRight = value;
			}
		}
		[AccessedThroughProperty("barDockControlRight")]
		private DevExpress.XtraBars.BarDockControl _barDockControlRight;
		
		public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft {
			get {
				return _barDockControlLeft;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_barDockControlLeft = value;
			}
		}
		[AccessedThroughProperty("barDockControlLeft")]
		private DevExpress.XtraBars.BarDockControl _barDockControlLeft;
		
		public virtual NTSBar tlbMain {
			get {
				return _tlbMain;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_tlbMain = value;
			}
		}
		[AccessedThroughProperty("tlbMain")]
		private NTSBar _tlbMain;
		
		public virtual NTSBarButtonItem tlbElabora {
			get {
				return _tlbElabora;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// The old item is unhooked before the new one is hooked, so reassigning the
				// property never leaves the handler attached twice or on a discarded item.
				// tlbGuida, tlbEsci and tlbGeneraBub follow the same pattern.
				if (_tlbElabora != null) {
					_tlbElabora.ItemClick -= tlb_Elabora_ItemClick;
				}
				_tlbElabora = value;
				if (_tlbElabora != null) {
					_tlbElabora.ItemClick += tlb_Elabora_ItemClick;
				}
			}
		}
		[AccessedThroughProperty("tlbElabora")]
		private NTSBarButtonItem _tlbElabora;
		
		public virtual NTSBarButtonItem tlbGuida {
			get {
				return _tlbGuida;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_tlbGuida != null) {
					_tlbGuida.ItemClick -= tlbGuida_ItemClick;
				}
				_tlbGuida = value;
				if (_tlbGuida != null) {
					_tlbGuida.ItemClick += tlbGuida_ItemClick;
				}
			}
		}
		[AccessedThroughProperty("tlbGuida")]
		private NTSBarButtonItem _tlbGuida;
		
		public virtual NTSBarButtonItem tlbEsci {
			get {
				return _tlbEsci;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_tlbEsci != null) {
					_tlbEsci.ItemClick -= tlbEsci_ItemClick;
				}
				_tlbEsci = value;
				if (_tlbEsci != null) {
					_tlbEsci.ItemClick += tlbEsci_ItemClick;
				}
			}
		}
		[AccessedThroughProperty("tlbEsci")]
		private NTSBarButtonItem _tlbEsci;
		
		public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom {
			get {
				return _barDockControlBottom;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_barDockControlBottom = value;
			}
		}
		[AccessedThroughProperty("barDockControlBottom")]
		private DevExpress.XtraBars.BarDockControl _barDockControlBottom;
		
		public virtual DevExpress.XtraBars.BarDockControl barDockControlTop {
			get {
				return _barDockControlTop;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_barDockControlTop = value;
			}
		}
		[AccessedThroughProperty("barDockControlTop")]
		private DevExpress.XtraBars.BarDockControl _barDockControlTop;
		
		public virtual NTSBarManager NtsBarManager1 {
			get {
				return _NtsBarManager1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_NtsBarManager1 = value;
			}
		}
		[AccessedThroughProperty("NtsBarManager1")]
		private NTSBarManager _NtsBarManager1;
		
		public virtual NTSPanel pnRcap {
			get {
				return _pnRcap;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_pnRcap = value;
			}
		}
		[AccessedThroughProperty("pnRcap")]
		private NTSPanel _pnRcap;
		
		public virtual NTSCheckBox ckRicreakeymag {
			get {
				return _ckRicreakeymag;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ckRicreakeymag = value;
			}
		}
		[AccessedThroughProperty("ckRicreakeymag")]
		private NTSCheckBox _ckRicreakeymag;
		
		public virtual NTSGroupBox fmInformazioni {
			get {
				return _fmInformazioni;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_fmInformazioni = value;
			}
		}
		[AccessedThroughProperty("fmInformazioni")]
		private NTSGroupBox _fmInformazioni;
		
		public virtual NTSLabel lbDesescomp {
			get {
				return _lbDesescomp;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lbDesescomp = value;
			}
		}
		[AccessedThroughProperty("lbDesescomp")]
		private NTSLabel _lbDesescomp;
		
		public virtual NTSLabel lbDtulap {
			get {
				return _lbDtulap;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lbDtulap = value;
			}
		}
		[AccessedThroughProperty("lbDtulap")]
		private NTSLabel _lbDtulap;
		
		public virtual NTSLabel lbEscomp {
			get {
				return _lbEscomp;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lbEscomp = value;
			}
		}
		[AccessedThroughProperty("lbEscomp")]
		private NTSLabel _lbEscomp;
		
		public virtual NTSTextBoxData edDtulap {
			get {
				return _edDtulap;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_edDtulap = value;
			}
		}
		
		[AccessedThroughProperty("edDtulap")]
		private NTSTextBoxData _edDtulap;
		
		public virtual NTSBarSubItem tlbStrumenti {
			get {
				return _tlbStrumenti;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_tlbStrumenti = value;
			}
		}
		[AccessedThroughProperty("tlbStrumenti")]
		private NTSBarSubItem _tlbStrumenti;
		
		internal virtual NTSBarButtonItem tlbGeneraBub {
			get {
				return _tlbGeneraBub;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_tlbGeneraBub != null) {
					_tlbGeneraBub.ItemClick -= tlbGeneraBub_ItemClick;
				}
				_tlbGeneraBub = value;
				if (_tlbGeneraBub != null) {
					_tlbGeneraBub.ItemClick += tlbGeneraBub_ItemClick;
				}
			}
		}
		[AccessedThroughProperty("tlbGeneraBub")]
		private NTSBarButtonItem _tlbGeneraBub;
		public virtual NTSTextBoxNum edEscomp {
			get {
				return _edEscomp;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_edEscomp = value;
			}
		}
		[AccessedThroughProperty("edEscomp")]
		private NTSTextBoxNum _edEscomp;
		#endregion
		
		#region " Init "
		/// <summary>
		/// Prepares the form and returns true only when the entity is created and its own Init
		/// succeeds; otherwise it returns false, showing a message in the creation case. An empty
		/// Ditta falls back to oApp.Ditta. InitializeComponent runs here rather than in the
		/// constructor, so no control exists until Init has been called.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string Ditta, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			bool Init = false;
			this.oMenu = Menu;
			this.oApp = Menu.App;
			this.oCallParams = Param;
			if (Operators.CompareString(Ditta, "", false) != 0) {
				this.DittaCorrente = Ditta;
			} else {
				this.DittaCorrente = this.oApp.Ditta;
			}
			this.GctlTipoDoc = "";
			
			InitializeComponent(); // NTS: Metodo autogenerato dal designer di VS.
			// Locks the designer size as the minimum, so the fixed layout cannot be shrunk.
			this.MinimumSize = this.Size;
			
			string ErrInfo = "";
			object oCLE = null;
			// Creates the entity object by name from the server and net directories. On failure
			// ErrInfo is shown between pipe characters and Init returns false before oCleRcap is
			// ever set.
			if (!CLN__STD.NTSIstanziaDll(this.oApp.ServerDir, this.oApp.NetDir, "BNMGRCAP", "BEMGRCAP", ref oCLE, ref ErrInfo, false, "", "")) {
				object oThis = this;
				this.oApp.MsgBoxErr(this.oApp.Tr(ref oThis, 128050437330625000L, "ERRORE in fase di creazione Entity:\r\n|" + ErrInfo + "|"));
				return Init;
			}
			
			this.oCleRcap = (CLEMGRCAP) (oCLE); // Reference fortemente tipizzato.
			
			
			// The remoting flag, server and port are resolved first because they are passed
			// straight into the entity's Init.
			this.bRemoting = Menu.Remoting("BNMGRCAP", ref this.strRemoteServer, ref this.strRemotePort);
			
			// Subscribed before the entity's Init, so any event the entity raises during
			// initialisation already reaches the form.
			this.oCleRcap.RemoteEvent += this.GestisciEventiEntity;

			// The script property cannot be passed by ref, so it goes through a local and is
			// copied back to keep whatever the entity assigned.
			INT__SCRIPT oScript = this.NTSScript;
			Init = this.oCleRcap.Init(ref this.oApp, ref oScript, ref this.oMenu.oCleComm, "tabanaz", bRemoting, this.strRemoteServer, this.strRemotePort);
			this.NTSScript = oScript;
			if (!Init){
				return Init;
			}
			
			return Init;
			}
		#endregion
		
		#region " CODICE AUTOGENERATO DAL DESIGNER "
		
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		public virtual void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRMMGRCAP));
			this.NtsBarManager1 = new SytaVan.NTSBarManager();
			this.tlbMain = new SytaVan.NTSBar();
			this.tlbElabora = new SytaVan.NTSBarButtonItem();
			this.tlbStrumenti = new SytaVan.NTSBarSubItem();
			this.tlbGuida = new SytaVan.NTSBarButtonItem();
			this.tlbEsci = new SytaVan.NTSBarButtonItem();
			this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
			this.pnRcap = new SytaVan.NTSPanel();
			this.ckRicreakeymag = new SytaVan.NTSCheckBox();
			this.fmInformazioni = new SytaVan.NTSGroupBox();
			this.edEscomp = new SytaVan.NTSTextBoxNum();
			this.edDtulap = new SytaVan.NTSTextBoxData();
			this.lbDtulap = new SytaVan.NTSLabel();
			this.lbEscomp = new SytaVan.NTSLabel();
			this.lbDesescomp = new SytaVan.NTSLabel();
			this.tlbGeneraBub = new SytaVan.NTSBarButtonItem();
			
			((System.ComponentModel.ISupportInitialize) (this.dttSmartArt)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.NtsBarManager1)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.pnRcap)).BeginInit();
			this.pnRcap.SuspendLayout();
			((System.ComponentModel.ISupportInitialize) (this.ckRicreakeymag.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.fmInformazioni)).BeginInit();
			this.fmInformazioni.SuspendLayout();
			((System.ComponentModel.ISupportInitialize) (this.edEscomp.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edDtulap.Properties)).BeginInit();
			this.SuspendLayout();
			this.frmPopup.Appearance.BackColor = System.Drawing.Color.Red;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
			this.frmPopup.ClientSize = new System.Drawing.Size(30, 56);
			frmAuto.Appearance.BackColor = System.Drawing.Color.Black;
			frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			frmAuto.Appearance.Options.UseBackColor = true;
			frmAuto.Appearance.Options.UseImage = true;
			this.NtsBarManager1.AllowCustomization = false;
			this.NtsBarManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {this.tlbMain});
			this.NtsBarManager1.DockControls.Add(this.barDockControlTop);
			this.NtsBarManager1.DockControls.Add(this.barDockControlBottom);
			this.NtsBarManager1.DockControls.Add(this.barDockControlLeft);
			this.NtsBarManager1.DockControls.Add(this.barDockControlRight);
			this.NtsBarManager1.Form = (System.Windows.Forms.Control) (this);
			this.NtsBarManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {this.tlbElabora, this.tlbGuida, this.tlbEsci, this.tlbStrumenti, this.tlbGeneraBub});
			this.NtsBarManager1.MaxItemId = 7;
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {new DevExpress.XtraBars.LinkPersistInfo(this.tlbElabora), new DevExpress.XtraBars.LinkPersistInfo(this.tlbStrumenti, true), new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true), new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)});
			this.tlbMain.OptionsBar.AllowQuickCustomization = false;
			this.tlbMain.OptionsBar.DisableClose = true;
			this.tlbMain.OptionsBar.DrawDragBorder = false;
			this.tlbMain.OptionsBar.UseWholeRow = true;
			this.tlbMain.Text = "tlbMain";
			this.tlbElabora.Caption = "Elabora";
			this.tlbElabora.Glyph = ((System.Drawing.Image) (resources.GetObject("tlbElabora.Glyph")));
			this.tlbElabora.GlyphPath = "";
			this.tlbElabora.Id = 0;
			this.tlbElabora.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.F7));
			this.tlbElabora.Name = "tlbElabora";
			this.tlbElabora.Visible = true;
			this.tlbStrumenti.Caption = "Strumenti";
			this.tlbStrumenti.Glyph = ((System.Drawing.Image) (resources.GetObject("tlbStrumenti.Glyph")));
			this.tlbStrumenti.GlyphPath = "";
			this.tlbStrumenti.Id = 5;
			this.tlbStrumenti.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {new DevExpress.XtraBars.LinkPersistInfo(this.tlbGeneraBub)});
			this.tlbStrumenti.Name = "tlbStrumenti";
			this.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu;
			this.tlbStrumenti.Visible = true;
			this.tlbGuida.Caption = "Guida";
			this.tlbGuida.Glyph = ((System.Drawing.Image) (resources.GetObject("tlbGuida.Glyph")));
			this.tlbGuida.GlyphPath = "";
			this.tlbGuida.Id = 3;
			this.tlbGuida.Name = "tlbGuida";
			this.tlbGuida.Visible = true;
			this.tlbEsci.Caption = "Esci";
			this.tlbEsci.Glyph = ((System.Drawing.Image) (resources.GetObject("tlbEsci.Glyph")));
			this.tlbEsci.GlyphPath = "";
			this.tlbEsci.Id = 4;
			this.tlbEsci.Name = "tlbEsci";
			this.tlbEsci.Visible = true;
			this.pnRcap.AllowDrop = true;
			this.pnRcap.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pnRcap.Appearance.Options.UseBackColor = true;
			this.pnRcap.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pnRcap.Controls.Add(this.ckRicreakeymag);
			this.pnRcap.Controls.Add(this.fmInformazioni);
			this.pnRcap.Cursor = System.Windows.Forms.Cursors.Default;
			this.pnRcap.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnRcap.Location = new System.Drawing.Point(0, 30);
			this.pnRcap.Name = "pnRcap";
			this.pnRcap.NTSActiveTrasparency = true;
			this.pnRcap.Size = new System.Drawing.Size(444, 138);
			this.pnRcap.TabIndex = 0;
			this.pnRcap.Text = "NtsPanel1";
			this.ckRicreakeymag.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckRicreakeymag.Location = new System.Drawing.Point(15, 108);
			this.ckRicreakeymag.Name = "ckRicreakeymag";
			this.ckRicreakeymag.NTSCheckValue = "S";
			this.ckRicreakeymag.NTSUnCheckValue = "N";
			this.ckRicreakeymag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckRicreakeymag.Properties.Appearance.Options.UseBackColor = true;
			this.ckRicreakeymag.Properties.AutoHeight = false;
			this.ckRicreakeymag.Properties.Caption = "&Ricrea tabelle Keymag, Keyord, Keyprb";
			this.ckRicreakeymag.Size = new System.Drawing.Size(220, 18);
			this.ckRicreakeymag.TabIndex = 122;
			this.fmInformazioni.AllowDrop = true;
			this.fmInformazioni.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
			this.fmInformazioni.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.fmInformazioni.Appearance.Options.UseBackColor = true;
			this.fmInformazioni.Controls.Add(this.edEscomp);
			this.fmInformazioni.Controls.Add(this.edDtulap);
			this.fmInformazioni.Controls.Add(this.lbDtulap);
			this.fmInformazioni.Controls.Add(this.lbEscomp);
			this.fmInformazioni.Controls.Add(this.lbDesescomp);
			this.fmInformazioni.Cursor = System.Windows.Forms.Cursors.Default;
			this.fmInformazioni.Location = new System.Drawing.Point(7, 6);
			this.fmInformazioni.Name = "fmInformazioni";
			this.fmInformazioni.Size = new System.Drawing.Size(429, 94);
			this.fmInformazioni.TabIndex = 121;
			this.fmInformazioni.Text = "Informazioni:";
			this.edEscomp.Cursor = System.Windows.Forms.Cursors.Default;
			this.edEscomp.Enabled = false;
			this.edEscomp.Location = new System.Drawing.Point(103, 32);
			this.edEscomp.Name = "edEscomp";
			this.edEscomp.NTSDbField = "";
			this.edEscomp.NTSFormat = "0";
			this.edEscomp.NTSForzaVisZoom = false;
			this.edEscomp.NTSOldValue = "";
			this.edEscomp.Properties.Appearance.Options.UseTextOptions = true;
			this.edEscomp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edEscomp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edEscomp.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edEscomp.Properties.AutoHeight = false;
			this.edEscomp.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edEscomp.Properties.MaxLength = 65536;
			this.edEscomp.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edEscomp.Size = new System.Drawing.Size(73, 20);
			this.edEscomp.TabIndex = 125;
			this.edDtulap.Cursor = System.Windows.Forms.Cursors.Default;
			this.edDtulap.Enabled = false;
			this.edDtulap.Location = new System.Drawing.Point(245, 64);
			this.edDtulap.Name = "edDtulap";
			this.edDtulap.NTSDbField = "";
			this.edDtulap.NTSForzaVisZoom = false;
			this.edDtulap.NTSOldValue = "";
			this.edDtulap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edDtulap.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDtulap.Properties.AutoHeight = false;
			this.edDtulap.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edDtulap.Properties.MaxLength = 65536;
			this.edDtulap.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edDtulap.Size = new System.Drawing.Size(172, 20);
			this.edDtulap.TabIndex = 124;
			this.lbDtulap.AutoSize = true;
			this.lbDtulap.BackColor = System.Drawing.Color.Transparent;
			this.lbDtulap.Location = new System.Drawing.Point(5, 67);
			this.lbDtulap.Name = "lbDtulap";
			this.lbDtulap.NTSDbField = "";
			this.lbDtulap.Size = new System.Drawing.Size(234, 13);
			this.lbDtulap.TabIndex = 123;
			this.lbDtulap.Text = "Data ultimo aggiornamento progressivi definitivi";
			this.lbDtulap.Tooltip = "";
			this.lbDtulap.UseMnemonic = false;
			this.lbEscomp.AutoSize = true;
			this.lbEscomp.BackColor = System.Drawing.Color.Transparent;
			this.lbEscomp.Location = new System.Drawing.Point(5, 35);
			this.lbEscomp.Name = "lbEscomp";
			this.lbEscomp.NTSDbField = "";
			this.lbEscomp.Size = new System.Drawing.Size(92, 13);
			this.lbEscomp.TabIndex = 122;
			this.lbEscomp.Text = "Esercizio corrente";
			this.lbEscomp.Tooltip = "";
			this.lbEscomp.UseMnemonic = false;
			this.lbDesescomp.BackColor = System.Drawing.Color.Transparent;
			this.lbDesescomp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbDesescomp.Location = new System.Drawing.Point(182, 32);
			this.lbDesescomp.Name = "lbDesescomp";
			this.lbDesescomp.NTSDbField = "";
			this.lbDesescomp.Size = new System.Drawing.Size(235, 20);
			this.lbDesescomp.TabIndex = 117;
			this.lbDesescomp.Tooltip = "";
			this.lbDesescomp.UseMnemonic = false;
			this.tlbGeneraBub.Caption = "Crea file per la schedulazione";
			this.tlbGeneraBub.GlyphPath = "";
			this.tlbGeneraBub.Id = 6;
			this.tlbGeneraBub.Name = "tlbGeneraBub";
			this.tlbGeneraBub.Visible = true;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.ClientSize = new System.Drawing.Size(444, 168);
			this.Controls.Add(this.pnRcap);
			this.Controls.Add(this.barDockControlLeft);
			this.Controls.Add(this.barDockControlRight);
			this.Controls.Add(this.barDockControlBottom);
			this.Controls.Add(this.barDockControlTop);
			this.Cursor = System.Windows.Forms.Cursors.Default;
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.KeyPreview = false;
			this.MaximizeBox = false;
			this.Name = "FRMMGRCAP";
			this.Text = "RICOSTRUZIONE PROGRESSIVI DI MAGAZZINO";
			
			((System.ComponentModel.ISupportInitialize) (this.dttSmartArt)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.NtsBarManager1)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.pnRcap)).EndInit();
			this.pnRcap.ResumeLayout(false);
			this.pnRcap.PerformLayout();
			((System.ComponentModel.ISupportInitialize) (this.ckRicreakeymag.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.fmInformazioni)).EndInit();
			this.fmInformazioni.ResumeLayout(false);
			this.fmInformazioni.PerformLayout();
			((System.ComponentModel.ISupportInitialize) (this.edEscomp.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edDtulap.Properties)).EndInit();
			this.ResumeLayout(false);
		}
		#endregion
		
		#region " LoadImage() "
		/// <summary>
		/// Each glyph path is set in its own try block, so a failure on one image still lets the
		/// others load. Errors are silently dropped.
		/// </summary>
		public virtual void LoadImage()
		{
			try {
				tlbStrumenti.GlyphPath = this.oApp.ChildImageDir + "\\options.gif";
			} catch (Exception) {
			}
			
			
			try {
				tlbElabora.GlyphPath = this.oApp.ChildImageDir + "\\elabora.gif";
			} catch (Exception) {
			}
			
			try {
				tlbGuida.GlyphPath = this.oApp.ChildImageDir + "\\help.gif";
			} catch (Exception) {
			}
			
			try {
				tlbEsci.GlyphPath = this.oApp.ChildImageDir + "\\exit.gif";
			} catch (Exception) {
			}
		}
		#endregion
		
		#region " InitControls() "
		public virtual void InitControls()
		{
			// The false/true pair of InitControlsBeginEndInit calls brackets the setup. Because
			// the catch handles any exception, the closing call still runs after a failure.
			this.InitControlsBeginEndInit(this, false);
			
			string strErrore = "";
			object oThis = this;
			try {
				this.LoadImage();
				this.tlbMain.NTSSetToolTip();
				// The year field is limited to values from 1 to 9999 and shown with format "0".
				this.edEscomp.NTSSetParam(this.oMenu, this.oApp.Tr(ref oThis, 128551604191718750L, "Esercizio di competenza"), "0", 4, decimal.One, new decimal(9999.0));
				// Maps checked to "S" and unchecked to "N", the same values the designer set on
				// the control.
				this.ckRicreakeymag.NTSSetParam(this.oMenu, this.oApp.Tr(ref oThis, 128499874849753867L, "Ricrea tabelle Keymag, Keyord, Keyprb"), "S", "N");
				this.edDtulap.NTSSetParam(this.oMenu, this.oApp.Tr(ref oThis, 128499874850221447L, "Data ultimo aggiornamento progressivi definitivi"), false);
				
				this.edEscomp.NTSSetParamZoom("");
				this.edDtulap.NTSSetParamZoom("");
				
				// The script hook runs last, so script code can adjust controls after the standard
				// setup.
				this.NTSScriptExec("InitControls", oThis, null);
			} catch (Exception exc) {
				oThis = this;
				strErrore = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
            this.InitControlsBeginEndInit(this, true);
        }
		#endregion
		
		#region " Bindcontrols "
		//Controlli che dipendono da ds
		public virtual new void Bindcontrols()
		{
			try {
				// Existing bindings are cleared first, so calling this again does not stack
				// duplicate bindings.
				base.NTSFormClearDataBinding(this);
				
				// Fields are named table.column against the "tabanaz" table. edDtulap is
				// deliberately left unbound; Load fills its text by hand.
				this.edEscomp.NTSDbField = "tabanaz.tb_escomp";
				this.lbDesescomp.NTSDbField = "tabanaz.tb_desesco";
				
				//Setta i DataField del DataConnector
				NTSFormAddDataBinding(this.dcRcap, this);
			} catch (Exception exc) {
				object oThis = this;
				string strErrore = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }
        #endregion

        #region " Events "

        #region " FRMMGRCAP_Load "
        public virtual void FRMMGRCAP_Load(System.Object sender, System.EventArgs e)
        {
            try { // CATCH_ALL
                // Controls are configured before any data arrives, so the later binding applies to
                // already-parameterised editors.
                InitControls(); // inizializza Controlli.
                
                // Open Database...
                if (oCleRcap.Apri(DittaCorrente, ref dsRcap)) { // Carica dati
                    // ...connect to field control's...
                    dcRcap.DataSource = dsRcap.Tables["tabanaz"];
                    // Marks the freshly loaded rows as unchanged, making them the baseline for
                    // later change tracking.
                    dsRcap.AcceptChanges();
                    Bindcontrols();

                    // Reads only the first row. An empty tb_dtulap shows 01/01/1900; otherwise the
                    // stored value is converted to a date and then to text. If the table has no
                    // rows, Rows[0] throws and the catch-all logs the error.
                    if (CLN__STD.NTSCStr(dsRcap.Tables["tabanaz"].Rows[0]["tb_dtulap"]) == "")
                        ((DevExpress.XtraEditors.TextEdit)this.edDtulap).Text = CLN__STD.NTSCStr(CLN__STD.NTSCDate("01/01/1900"));
                    else
                        ((DevExpress.XtraEditors.TextEdit)this.edDtulap).Text = CLN__STD.NTSCStr(CLN__STD.NTSCDate(dsRcap.Tables["tabanaz"].Rows[0]["tb_dtulap"]));
                    
                    // Called only after binding and the date text are in place.
                    GctlSetRoules();
                    
                } else { // In caso di Errore... esce.
                    // If Apri fails, the form closes at once instead of showing without data.
                    Close();
                    return;
                } 
            } catch (Exception _e1) { // CATCH_ALL
                object oThis = this;
                string strErrore = CLN__STD.GestError(_e1, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            } 
        }
        #endregion

        #region " FRMMGRCAP_ActivatedFirst "
        public virtual void FRMMGRCAP_ActivatedFirst(object sender, System.EventArgs e)
        {
			string[] vett = null;
			try
			{            
				// Runs only in batch mode with a non-empty parameter path; for an interactive
				// start this handler does nothing.
				if (oApp.Batch && oApp.AvvioProgrammaParametri.Trim() != "")
				{					
					// Moves the window far off-screen so the unattended run shows nothing to the
					// user.
					this.Top = -10000;
					this.Left = -10000;
					
					String myvar;
					System.IO.StreamReader fil = new System.IO.StreamReader(oApp.AvvioProgrammaParametri);
					while(!fil.EndOfStream)
					{
						string strLine = fil.ReadLine();
						// Each line is split on '=' and its key lower-cased, so "ckKeymag=-1"
						// gives ["ckKeymag","-1"] and checks the box. Any other value, such as
						// "0", unchecks it, and lines without '=' are ignored. When the key
						// repeats, the last line wins.
						vett = strLine.Split("=".ToCharArray());
						myvar = vett[0].ToLower();
						
						if(myvar.CompareTo("ckkeymag") == 0 && vett.Length > 1)
							if(vett[1] == "-1")
								this.ckRicreakeymag.Checked = true;
							else
								this.ckRicreakeymag.Checked = false;
					}
					fil.Close();
					
					// Esegue
					oCleRcap.Elabora(ckRicreakeymag.Checked, edDtulap.Text);
					// The boolean result of Elabora is not inspected here; the form closes either
					// way once the call returns.
					this.Close();
				}
			}
			catch (Exception exc)
			{
				object oThis = this;
				string strErrore = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
        }
        #endregion
        #region " FrmShowKeyDown "

        /// <summary>
        /// Attached in the constructor but has no body, and KeyPreview is false.
        /// </summary>
        public virtual void FRMMGRCAP_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            
        }
        #endregion

        #region " FRMMGRCAP_FormClosing "

        public virtual void FRMMGRCAP_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            try { // CATCH_ALL
                // Setting Cancel blocks every close request while the entity reports processing in
                // progress, including Esci and the batch Close.
                if (oCleRcap.bElabInCorso)
                    e.Cancel = true;
            } catch (Exception exc) {
                object oThis = this;
                string strErrore = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            } 
        }
        #endregion

        #region " FRMMGRCAP_FormClosed "

        public virtual void FRMMGRCAP_FormClosed(System.Object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try { // CATCH_ALL
                // The binding source always exists, but the DataSet may still be null if Apri
                // never filled it. Errors during cleanup are ignored.
                dcRcap.Dispose();
                
                if (dsRcap != null)
                    dsRcap.Dispose();
                
            } catch (Exception) { // CATCH_ALL
                //Ignora errore
            } 
        }
        #endregion

		#region " tlbGeneraBub_ItemClick "

		public virtual void tlbGeneraBub_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			object oThis = this;
			try { // CATCH_ALL
				string strErrore = "";
				System.IO.StreamWriter sw;

				// Only members of an administrator group can create the schedule file; others get
				// a message and nothing is written.
				if(!CLN__STD.UserIsAdmin(this.oApp.User.Gruppo))
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis,130917308022872889L, 
						"Funzionalità abilitata solo per utenti amministratori"));
					return;
				}
				
				// Obbliga a confermare o aggiornare campo a video
				this.ValidaLastControl();
				
				//Esiste già:
				if(System.IO.File.Exists(this.oApp.AscDir + @"\BNMGRCAP.BUB"))
				{
					// The prompt defaults to No, so an accidental Enter keeps the existing file.
					if(oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(ref oThis,129681712893159239L, 
						"Esiste già un file con nome |" + this.oApp.AscDir + @"\BNMGRCAP.BUB" +"|: sovrascriverlo?")) == DialogResult.No)
					{
						return;
					}
				}
                // The false argument opens the file for overwrite, not append, so it always ends
                // up holding a single line.
                sw = new StreamWriter(this.oApp.AscDir + @"\BNMGRCAP.BUB", false);
                try {
                // Writes "ckKeymag=-1" when checked and "ckKeymag=0" otherwise, which is exactly
                // the key and values ActivatedFirst parses in batch mode.
                sw.WriteLine("ckKeymag=" + Microsoft.VisualBasic.Interaction.IIf(ckRicreakeymag.Checked, "-1", "0").ToString());
				
				// Flushed and then closed in finally, so the handle is released even if writing
				// throws.
				sw.Flush();
				} finally {
				sw.Close();
				}
				
				oApp.MsgBoxInfo(oApp.Tr(ref oThis,128744371685129000L,
					"Creato file |" + this.oApp.AscDir + @"\BNMGRCAP.BUB| correttamente"));
				
			} catch (Exception exc) {
				oThis = this;
				string strErrore = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			} 
		}
		#endregion

		#region " tlb_Elabora_ItemClick "

		public virtual void tlb_Elabora_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			object oThis = this;
			try {
				bool b_rc;

				// edDtulap is disabled, so the date passed is the text Load set, with 01/01/1900
				// standing in for an empty column.
				b_rc = oCleRcap.Elabora(this.ckRicreakeymag.Checked, this.edDtulap.Text);

				// The two outcomes are reported to the user only here; the batch path shows
				// neither message.
				if (b_rc) {
					oApp.MsgBoxInfo(oApp.Tr(ref oThis, 128551610678125000L, "Elaborazione completata regolarmente."));
				} 
				else
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128551610937343750L, "Elaborazione non riuscita."));
			} catch (Exception exc) {
				oThis = this;
				string strErrore = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}
		#endregion

		#region " tlbGuida_ItemClick "
		public virtual void tlbGuida_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// Simulates an F1 keystroke, so help comes from the F1 handling already in place
			// rather than from code in this handler.
			SendKeys.SendWait("{F1}");
		}
		#endregion

		#region " tlbEsci_ItemClick "
		public virtual void tlbEsci_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// Goes through FormClosing, which can cancel the close while processing is in
			// progress.
			this.Close();
		}
		#endregion
		#endregion
	}
}
