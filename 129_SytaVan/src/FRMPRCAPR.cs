/*
 * A form that takes a cutoff date, a from/to agent code range and a check box, then passes them to
 * the entity's CancellaProvvigioni and reports how many records it removed. Init must be called
 * first: it picks the company, builds the controls, creates the CLEPRCAPR entity through
 * CLN__STD.NTSIstanziaDll and initializes it, and the Load handler then sets control parameters.
 * The two code editors check themselves on Validated against each other and through the entity's
 * ValidaCodice. When a check fails, they restore the last accepted code and description kept in
 * the *Old fields. Esegui asks for confirmation, runs the deletion and shows the count the entity
 * returns by ref.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using System.Drawing;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.CompilerServices;
using DevExpress.XtraEditors;
using DevExpress.XtraBars;
namespace SytaVan
{
	/// <summary>
	/// oMenu, oApp, DittaCorrente, NTSScript, frmPopup and helpers such as ValidaLastControl,
	/// GctlSetRoules and NTSScriptExec come from the FRM__CHIL base class.
	/// </summary>
	public class FRMPRCAPR : FRM__CHIL
    {
		[DebuggerNonUserCode()]
		public FRMPRCAPR()
		{
			// The Load handler runs InitControls, which reads oApp and oMenu, so Init has to set
			// them before the form is shown.
			this.Load += new EventHandler(FRMPRCAPR_Load);
			__ENCList.Add(new WeakReference(this));
			// These values match the editors' designer defaults ("0" and "9999"), so a failed
			// first validation restores the default range ends.
			strCodagedaOld = "0";
			strDescrdaOld = "";
			strCodageaOld = "9999";
			strDescraOld = "";
			// These read-only values are exposed only through the Moduli properties; Moduli is 8
			// and the rest are 0.
			Moduli_P = 8;
			ModuliExt_P = 0;
			ModuliSup_P = 0;
			ModuliSupExt_P = 0;
			ModuliPtn_P = 0;
			ModuliPtnExt_P = 0;
		}
		

		/// <summary>
		/// A static list shared by every instance; weak references let it hold forms without
		/// keeping them alive.
		/// </summary>
		private static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();

		//Dichiarazione richiamo delle ent
		public CLEPRCAPR oCleCapr;

		/// <summary>
		/// Holds the Param passed to Init.
		/// </summary>
		public CLE__CLDP oCallParams;

		/// <summary>
		/// Last accepted "from" code and its label text; edCodageda_Validated restores them after a
		/// failed check and rewrites them at the end of each run that does not throw.
		/// </summary>
		public string strCodagedaOld;
		public string strDescrdaOld;
		/// <summary>
		/// The same pair for the "to" editor, maintained by edCodagea_Validated.
		/// </summary>
		public string strCodageaOld;
		public string strDescraOld;
		
		Int32 Moduli_P;
		Int32 ModuliExt_P;
		Int32 ModuliSup_P;
		Int32 ModuliSupExt_P;
		Int32 ModuliPtn_P;
		Int32 ModuliPtnExt_P;
		
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		private IComponent components;
		
		[AccessedThroughProperty("barDockControlRight")]
		private BarDockControl _barDockControlRight;
		
		public virtual BarDockControl barDockControlRight
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlRight;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlRight = value;
			}
		}
		
		[AccessedThroughProperty("barDockControlLeft")]
		private BarDockControl _barDockControlLeft;
		
		public virtual BarDockControl barDockControlLeft
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlLeft;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlLeft = value;
			}
		}
		
		[AccessedThroughProperty("tlbMain")]
		private NTSBar _tlbMain;
		
		public virtual NTSBar tlbMain
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbMain;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_tlbMain = value;
			}
		}
		
		[AccessedThroughProperty("tlbZoom")]
		private NTSBarButtonItem _tlbZoom;
		
		public virtual NTSBarButtonItem tlbZoom
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbZoom;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The old button is unhooked before the new one is hooked, so reassigning the
				// property never leaves the handler on a stale item or attached twice; the same
				// pattern recurs in the other event-bearing properties.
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
		
		[AccessedThroughProperty("tlbGuida")]
		private NTSBarButtonItem _tlbGuida;
		
		public virtual NTSBarButtonItem tlbGuida
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbGuida;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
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
		
		[AccessedThroughProperty("tlbEsci")]
		private NTSBarButtonItem _tlbEsci;
		
		public virtual NTSBarButtonItem tlbEsci
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbEsci;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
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
		
		[AccessedThroughProperty("barDockControlBottom")]
		private BarDockControl _barDockControlBottom;
		
		public virtual BarDockControl barDockControlBottom
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlBottom;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlBottom = value;
			}
		}
		
		[AccessedThroughProperty("barDockControlTop")]
		private BarDockControl _barDockControlTop;
		
		public virtual BarDockControl barDockControlTop
		{
			[DebuggerNonUserCode()]
			get
			{
				return _barDockControlTop;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_barDockControlTop = value;
			}
		}
		
		[AccessedThroughProperty("lbDaagente")]
		private NTSLabel _lbDaagente;
		
		public virtual NTSLabel lbDaagente
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbDaagente;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbDaagente = value;
			}
		}
		
		[AccessedThroughProperty("edCodageda")]
		private NTSTextBoxNum _edCodageda;
		
		public virtual NTSTextBoxNum edCodageda
		{
			[DebuggerNonUserCode()]
			get
			{
				return _edCodageda;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The Validated handler follows the control through every assignment, including
				// the one made in InitializeComponent.
				if (_edCodageda != null)
				{
					_edCodageda.Validated -= edCodageda_Validated;
				}

				_edCodageda = value;
				if (_edCodageda != null)
				{
					_edCodageda.Validated += edCodageda_Validated;
				}
			}
		}
		
		[AccessedThroughProperty("NtsBarManager1")]
		private NTSBarManager _NtsBarManager1;
		
		public virtual NTSBarManager NtsBarManager1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NtsBarManager1;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_NtsBarManager1 = value;
			}
		}
		
		[AccessedThroughProperty("tlbEsegui")]
		private NTSBarButtonItem _tlbEsegui;
		
		public virtual NTSBarButtonItem tlbEsegui
		{
			[DebuggerNonUserCode()]
			get
			{
				return _tlbEsegui;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_tlbEsegui != null)
				{
					_tlbEsegui.ItemClick -= tlbEsegui_ItemClick;
				}

				_tlbEsegui = value;
				if (_tlbEsegui != null)
				{
					_tlbEsegui.ItemClick += tlbEsegui_ItemClick;
				}
			}
		}
		
		[AccessedThroughProperty("lbAagente")]
		private NTSLabel _lbAagente;
		
		public virtual NTSLabel lbAagente
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbAagente;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbAagente = value;
			}
		}
		
		[AccessedThroughProperty("edCodagea")]
		private NTSTextBoxNum _edCodagea;
		
		public virtual NTSTextBoxNum edCodagea
		{
			[DebuggerNonUserCode()]
			get
			{
				return _edCodagea;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_edCodagea != null)
				{
					_edCodagea.Validated -= edCodagea_Validated;
				}

				_edCodagea = value;
				if (_edCodagea != null)
				{
					_edCodagea.Validated += edCodagea_Validated;
				}
			}
		}
		
		[AccessedThroughProperty("edDtelaborazione")]
		private NTSTextBoxData _edDtelaborazione;
		
		public virtual NTSTextBoxData edDtelaborazione
		{
			[DebuggerNonUserCode()]
			get
			{
				return _edDtelaborazione;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_edDtelaborazione = value;
			}
		}
		
		[AccessedThroughProperty("lbAdata")]
		private NTSLabel _lbAdata;
		
		public virtual NTSLabel lbAdata
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbAdata;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbAdata = value;
			}
		}
		
		[AccessedThroughProperty("ckSaldate")]
		private NTSCheckBox _ckSaldate;
		
		public virtual NTSCheckBox ckSaldate
		{
			[DebuggerNonUserCode()]
			get
			{
				return _ckSaldate;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_ckSaldate = value;
			}
		}
		
		[AccessedThroughProperty("lbAgenteda")]
		private NTSLabel _lbAgenteda;
		
		public virtual NTSLabel lbAgenteda
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbAgenteda;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbAgenteda = value;
			}
		}
		
		[AccessedThroughProperty("lbAgentea")]
		private NTSLabel _lbAgentea;
		
		public virtual NTSLabel lbAgentea
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbAgentea;
			}
			[DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbAgentea = value;
			}
		}
		
		
		// ----------------------------------------------------
		// ROUTINES
		// ----------------------------------------------------	
		public Int32 Moduli
		{
			get
			{
				return Moduli_P;
			}
		}
		public Int32 ModuliExt
		{
			get
			{
				return ModuliExt_P;
			}
		}
		public Int32 ModuliSup
		{
			get
			{
				return ModuliSup_P;
			}
		}
		public Int32 ModuliSupExt
		{
			get
			{
				return ModuliSupExt_P;
			}
		}
		public Int32 ModuliPtn
		{
			get
			{
				return ModuliPtn_P;
			}
		}
		public Int32 ModuliPtnExt
		{
			get
			{
				return ModuliPtnExt_P;
			}
		}
		
		/// <summary>
		/// Returns false if the entity cannot be created or its Init fails, after showing an error
		/// in the first case; the caller should then not show the form.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string Ditta, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;
			
			INT__SCRIPT s;
			
			// Case-sensitive comparison with the empty string: an empty Ditta means the
			// application's current company is used.
			if (Operators.CompareString(Ditta, "", false) == 0)
			{
				DittaCorrente = oApp.Ditta;
			}
			else
			{
				DittaCorrente = Ditta;
			}
			
			GctlTipoDoc = "";
			
			// The controls are built here and not in the constructor, so they exist only after
			// Init; MinimumSize then freezes the designer size as the smallest allowed.
			InitializeComponent();
			MinimumSize = Size;
			
			
			// Istanzio la Entity ENT
			string strInstErr;
			object objInst;
			
			strInstErr = "";
			objInst = null;
			// On success objInst receives the instance loaded from the server or network
			// directory; on failure strInstErr carries the text shown between the pipes.
			if (!CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNPRCAPR", "BEPRCAPR", ref objInst, ref strInstErr, false, "", ""))
			{
				object objThis = this;
				
				oApp.MsgBoxErr(oApp.Tr(ref objThis, 128589409211093750L, "ERRORE in fase di creazione Entity:\r\n|" + strInstErr + "|"));
				return false;
			}
			
			// The instance must be a CLEPRCAPR, otherwise this cast throws.
			oCleCapr = (CLEPRCAPR) objInst;
			
			// Fills strRemoteServer and strRemotePort by ref and reports whether BNPRCAPR runs
			// remotely, which is passed on to the entity's Init.
			bRemoting = Menu.Remoting("BNPRCAPR", ref strRemoteServer, ref strRemotePort);
			
			// Subscribing before oCleCapr.Init means any event the entity raises during its Init
			// already reaches GestisciEventiEntity.
			oCleCapr.RemoteEvent += GestisciEventiEntity;
			
			// NTSScript is copied into a local because a property cannot be passed by ref; it is
			// written back on both paths so the entity's changes to the script are kept even when
			// Init fails.
			s = NTSScript;
			if (!oCleCapr.Init(ref oApp, ref s, ref oMenu.oCleComm, "TABCAPR", bRemoting, strRemoteServer, strRemotePort))
			{
				NTSScript = s;
				return false;
			}
			
			NTSScript = s;
			
			return true;
		}
		
		/// <summary>
		/// Designer-style layout: Esegui has the Ctrl+F7 shortcut and Zoom has F5. Assigning the
		/// toolbar items and editors goes through the property setters above, which attach the
		/// click and Validated handlers.
		/// </summary>
		public virtual void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRMPRCAPR));
			this.NtsBarManager1 = new SytaVan.NTSBarManager();
			this.tlbMain = new SytaVan.NTSBar();
			this.tlbEsegui = new SytaVan.NTSBarButtonItem();
			this.tlbZoom = new SytaVan.NTSBarButtonItem();
			this.tlbGuida = new SytaVan.NTSBarButtonItem();
			this.tlbEsci = new SytaVan.NTSBarButtonItem();
			this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
			this.edCodageda = new SytaVan.NTSTextBoxNum();
			this.lbDaagente = new SytaVan.NTSLabel();
			this.lbAagente = new SytaVan.NTSLabel();
			this.edCodagea = new SytaVan.NTSTextBoxNum();
			this.lbAdata = new SytaVan.NTSLabel();
			this.edDtelaborazione = new SytaVan.NTSTextBoxData();
			this.lbAgentea = new SytaVan.NTSLabel();
			this.lbAgenteda = new SytaVan.NTSLabel();
			this.ckSaldate = new SytaVan.NTSCheckBox();
			((System.ComponentModel.ISupportInitialize) (this.NtsBarManager1)).BeginInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.ButtonEdit) (this.edCodageda)).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.ButtonEdit) (this.edCodagea)).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.ButtonEdit) (this.edDtelaborazione)).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.CheckEdit) (this.ckSaldate)).Properties).BeginInit();
			this.SuspendLayout();
			// 
			// frmPopup
			// 
			this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.@Info;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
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
            this.tlbZoom,
            this.tlbGuida,
            this.tlbEsci,
            this.tlbEsegui});
			this.NtsBarManager1.MaxItemId = 14;
			// 
			// tlbMain
			// 
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsegui),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbZoom),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)});
			this.tlbMain.OptionsBar.AllowQuickCustomization = false;
			this.tlbMain.OptionsBar.DisableClose = true;
			this.tlbMain.OptionsBar.DrawDragBorder = false;
			this.tlbMain.OptionsBar.UseWholeRow = true;
			this.tlbMain.Text = "tlbMain";
			// 
			// tlbEsegui
			// 
			this.tlbEsegui.Caption = "Esegui";
			this.tlbEsegui.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbEsegui.Glyph")));
			this.tlbEsegui.Id = 13;
			this.tlbEsegui.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F7));
			this.tlbEsegui.Name = "tlbEsegui";
			this.tlbEsegui.Visible = true;
			// 
			// tlbZoom
			// 
			this.tlbZoom.Caption = "Zoom";
			this.tlbZoom.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbZoom.Glyph")));
			this.tlbZoom.Id = 4;
			this.tlbZoom.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5);
			this.tlbZoom.Name = "tlbZoom";
			this.tlbZoom.Visible = true;
			// 
			// tlbGuida
			// 
			this.tlbGuida.Caption = "Guida";
			this.tlbGuida.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbGuida.Glyph")));
			this.tlbGuida.Id = 11;
			this.tlbGuida.Name = "tlbGuida";
			this.tlbGuida.Visible = true;
			// 
			// tlbEsci
			// 
			this.tlbEsci.Caption = "Esci";
			this.tlbEsci.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Glyph")));
			this.tlbEsci.Id = 12;
			this.tlbEsci.Name = "tlbEsci";
			this.tlbEsci.Visible = true;
			// 
			// edCodageda
			// 
			this.edCodageda.Cursor = System.Windows.Forms.Cursors.Default;
			this.edCodageda.EditValue = "0";
			this.edCodageda.Location = new System.Drawing.Point(79, 97);
			this.edCodageda.Name = "edCodageda";
			this.edCodageda.NTSDbField = "";
			this.edCodageda.NTSFormat = "0";
			this.edCodageda.NTSForzaVisZoom = false;
			this.edCodageda.NTSOldValue = "";
			this.edCodageda.Properties.Appearance.Options.UseTextOptions = true;
			this.edCodageda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edCodageda.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edCodageda.Properties.MaxLength = 65536;
			this.edCodageda.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edCodageda.Size = new System.Drawing.Size(63, 20);
			this.edCodageda.TabIndex = 5;
			// 
			// lbDaagente
			// 
			this.lbDaagente.AutoSize = true;
			this.lbDaagente.BackColor = System.Drawing.Color.Transparent;
			this.lbDaagente.Location = new System.Drawing.Point(12, 100);
			this.lbDaagente.Name = "lbDaagente";
			this.lbDaagente.NTSDbField = "";
			this.lbDaagente.Size = new System.Drawing.Size(61, 13);
			this.lbDaagente.TabIndex = 7;
			this.lbDaagente.Text = "Da agente:";
			// 
			// lbAagente
			// 
			this.lbAagente.AutoSize = true;
			this.lbAagente.BackColor = System.Drawing.Color.Transparent;
			this.lbAagente.Location = new System.Drawing.Point(12, 133);
			this.lbAagente.Name = "lbAagente";
			this.lbAagente.NTSDbField = "";
			this.lbAagente.Size = new System.Drawing.Size(55, 13);
			this.lbAagente.TabIndex = 9;
			this.lbAagente.Text = "A agente:";
			// 
			// edCodagea
			// 
			this.edCodagea.Cursor = System.Windows.Forms.Cursors.Default;
			this.edCodagea.EditValue = "9999";
			this.edCodagea.Location = new System.Drawing.Point(79, 130);
			this.edCodagea.Name = "edCodagea";
			this.edCodagea.NTSDbField = "";
			this.edCodagea.NTSFormat = "0";
			this.edCodagea.NTSForzaVisZoom = false;
			this.edCodagea.NTSOldValue = "9999";
			this.edCodagea.Properties.Appearance.Options.UseTextOptions = true;
			this.edCodagea.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edCodagea.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edCodagea.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edCodagea.Size = new System.Drawing.Size(63, 20);
			this.edCodagea.TabIndex = 8;
			// 
			// lbAdata
			// 
			this.lbAdata.AutoSize = true;
			this.lbAdata.BackColor = System.Drawing.Color.Transparent;
			this.lbAdata.Location = new System.Drawing.Point(12, 53);
			this.lbAdata.Name = "lbAdata";
			this.lbAdata.NTSDbField = "";
			this.lbAdata.Size = new System.Drawing.Size(43, 13);
			this.lbAdata.TabIndex = 10;
			this.lbAdata.Text = "A data:";
			// 
			// edDtelaborazione
			// 
			this.edDtelaborazione.Cursor = System.Windows.Forms.Cursors.Default;
			this.edDtelaborazione.EditValue = "01/01/1900";
			this.edDtelaborazione.Location = new System.Drawing.Point(79, 50);
			this.edDtelaborazione.Name = "edDtelaborazione";
			this.edDtelaborazione.NTSDbField = "";
			this.edDtelaborazione.NTSForzaVisZoom = false;
			this.edDtelaborazione.NTSOldValue = "";
			this.edDtelaborazione.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edDtelaborazione.Properties.MaxLength = 65536;
			this.edDtelaborazione.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edDtelaborazione.Size = new System.Drawing.Size(95, 20);
			this.edDtelaborazione.TabIndex = 11;
			// 
			// lbAgentea
			// 
			this.lbAgentea.BackColor = System.Drawing.Color.Transparent;
			this.lbAgentea.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbAgentea.Location = new System.Drawing.Point(148, 130);
			this.lbAgentea.Name = "lbAgentea";
			this.lbAgentea.NTSDbField = "";
			this.lbAgentea.Size = new System.Drawing.Size(163, 20);
			this.lbAgentea.TabIndex = 12;
			// 
			// lbAgenteda
			// 
			this.lbAgenteda.BackColor = System.Drawing.Color.Transparent;
			this.lbAgenteda.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbAgenteda.Location = new System.Drawing.Point(148, 97);
			this.lbAgenteda.Name = "lbAgenteda";
			this.lbAgenteda.NTSDbField = "";
			this.lbAgenteda.Size = new System.Drawing.Size(163, 20);
			this.lbAgenteda.TabIndex = 13;
			// 
			// ckSaldate
			// 
			this.ckSaldate.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckSaldate.EditValue = true;
			this.ckSaldate.Location = new System.Drawing.Point(15, 165);
			this.ckSaldate.Name = "ckSaldate";
			this.ckSaldate.NTSCheckValue = "S";
			this.ckSaldate.NTSUnCheckValue = "N";
			this.ckSaldate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckSaldate.Properties.Appearance.Options.UseBackColor = true;
			this.ckSaldate.Properties.Caption = "Solo provvigioni saldate";
			this.ckSaldate.Size = new System.Drawing.Size(159, 19);
			this.ckSaldate.TabIndex = 14;
			// 
			// FRMPRCAPR
			// 
			this.ClientSize = new System.Drawing.Size(323, 193);
			this.Controls.Add(this.ckSaldate);
			this.Controls.Add(this.lbAgenteda);
			this.Controls.Add(this.lbAgentea);
			this.Controls.Add(this.edDtelaborazione);
			this.Controls.Add(this.lbAdata);
			this.Controls.Add(this.lbAagente);
			this.Controls.Add(this.edCodagea);
			this.Controls.Add(this.lbDaagente);
			this.Controls.Add(this.edCodageda);
			this.Controls.Add(this.barDockControlLeft);
			this.Controls.Add(this.barDockControlRight);
			this.Controls.Add(this.barDockControlBottom);
			this.Controls.Add(this.barDockControlTop);
			this.Name = "FRMPRCAPR";
			this.Text = "Cancellazione Provvigioni";
			((System.ComponentModel.ISupportInitialize) (this.NtsBarManager1)).EndInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.ButtonEdit) (this.edCodageda)).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.ButtonEdit) (this.edCodagea)).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.ButtonEdit) (this.edDtelaborazione)).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize) ((DevExpress.XtraEditors.CheckEdit) (this.ckSaldate)).Properties).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		
		// Sezione Init componenti dopo le variabili dll
		public virtual void InitControls()
		{
			// Brackets the whole setup between a false and a true call; the closing call is
			// reached even after errors because both catch blocks swallow the exception.
			InitControlsBeginEndInit(this, false);
			
			try
			{
				// Errors while setting toolbar image paths are discarded silently, so a missing
				// image folder does not stop the field setup below.
				try
				{
					//Tool bar
					tlbEsegui.GlyphPath = oApp.ChildImageDir + "\\elabora.gif";
					tlbZoom.GlyphPath = oApp.ChildImageDir + "\\zoom.gif";
					tlbGuida.GlyphPath = oApp.ChildImageDir + "\\help.gif";
					tlbEsci.GlyphPath = oApp.ChildImageDir + "\\exit.gif";
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
				
				//campi
				object objThis = this;
				// Both code editors get the same table parameter, so they share the same lookup.
				edCodageda.NTSSetParamTabe(oMenu, oApp.Tr(ref objThis, 128612710472968750L, "Codice Da agente"), 69);
				objThis = this;
				edCodagea.NTSSetParamTabe(oMenu, oApp.Tr(ref objThis, 128612710506718750L, "Codice A agente"), 69);
				objThis = this;
				// The check box maps to "S" when checked and "N" when unchecked.
				ckSaldate.NTSSetParam(oMenu, oApp.Tr(ref objThis, 128612698605156250L, "Solo provvigioni saldate"), "S", "N");
				objThis = this;
				edDtelaborazione.NTSSetParam(oMenu, oApp.Tr(ref objThis, 128612698605625000L, "Data"), false);
				//in fondo a initcontrols
				NTSScriptExec("InitControls", this, null);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objForm = this;
				// The error is reported through GestError with the application's info and log-file
				// settings, and the form stays open.
				string Msg = CLN__STD.GestError(ex, ref objForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
			
			InitControlsBeginEndInit(this, true);
		}
		
		public virtual void FRMPRCAPR_Load(object sender, EventArgs e)
		{
			try
			{
				//inizializzazione controlli
				InitControls();
				
				//Chiama le regole che sono da associare ai ricalcoli
				GctlSetRoules();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				
				string Msg = CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Order matters: pending edits are validated, the user confirms, and only then is the
		/// entity called with the editors' current text.
		/// </summary>
		public virtual void tlbEsegui_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			DialogResult dr;
			
			int I = 0;
			object objThis;
			
			//evio form validated sull'ultimo controllo con focus
			//libera ultimo controllo modificato
			
			try
			{
				// Forces the focused editor's Validated handler to run, so a value typed but not
				// yet left still goes through the range and code checks before it is read.
				ValidaLastControl();
				objThis = this;
				// The dialog defaults to No, so pressing Enter does not start the deletion.
				dr = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(ref objThis, 128612821648437500L, "ATTENZIONE! Saranno cancellate tutte le provvigioni in base ai dati impostati, procedere?"));
				if (dr == DialogResult.No)
				{
					return;
				}
				
				this.Cursor = Cursors.WaitCursor;
				oCleCapr.CancellaProvvigioni(edDtelaborazione.Text, edCodageda.Text, edCodagea.Text, ckSaldate.Checked, ref I);
				this.Cursor = Cursors.Default;
				
				//messaggio finale
				objThis = this;
				oApp.MsgBoxInfo(oApp.Tr(ref objThis, 128612822032343750L, "Elaborazione Completata. Cancellate |" + CLN__STD.NTSCStr(I) + "| provvigioni"));
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				// The wait cursor is reset here too, because an exception from the entity skips
				// the reset above.
				this.Cursor = Cursors.Default;
				objThis = this;
				string Msg = CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		public virtual void tlbZoom_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//Lancia la CallStd normale.
			
			try
			{
				NTSCallStandardZoom();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				
				string Msg = CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		public virtual void tlbGuida_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// SendWait posts an F1 keystroke and waits until it is processed, so help opens
			// through the form's normal F1 handling.
			System.Windows.Forms.SendKeys.SendWait("{F1}");
		}
		
		public virtual void tlbEsci_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//uscita dalla form
			
			try
			{
				//chiusura maschera
				Close();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				
				string Msg = CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// An exact "0" means no lower bound and just clears the label. Otherwise the code must not
		/// exceed the "to" code: with from 15 and to 9999, ValidaCodice("15") fills the label and a
		/// false result restores the previous code and label. With from 20 and to 10, only the code
		/// is restored and an error is shown.
		/// </summary>
		public virtual void edCodageda_Validated(object sender, EventArgs e)
		{
			try
			{
				// This is an exact text comparison, so "00" is not treated as the empty bound and
				// goes through validation.
				if (Operators.CompareString(edCodageda.Text, "0", false) != 0)
				{
					if (CLN__STD.NTSCInt(edCodageda.Text) <= CLN__STD.NTSCInt(edCodagea.Text))
					{
						//lancio validazione
						string strDescr = lbAgenteda.Text;
						bool bOk = oCleCapr.ValidaCodice(edCodageda.Text, ref strDescr);
						lbAgenteda.Text = strDescr;
						if (!bOk)
						{
							edCodageda.Text = strCodagedaOld;
							lbAgenteda.Text = strDescrdaOld;
						}
					}
					else
					{
						edCodageda.Text = strCodagedaOld;
						oApp.MsgBoxErr("Il codice agente iniziale non può essere superiore a quello finale");
					}
				}
				else
				{
					lbAgenteda.Text = "";
				}
				
				// Runs on every non-throwing path, so after a rejection it simply stores the
				// values just restored.
				strCodagedaOld = edCodageda.Text;
				strDescrdaOld = lbAgenteda.Text;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				string Msg;
				object objThis = this;
				
				Msg = CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Mirror of the "from" handler: an exact "9999" means no upper bound and clears the label;
		/// any other value must be at least the "from" code and pass ValidaCodice.
		/// </summary>
		public virtual void edCodagea_Validated(object sender, EventArgs e)
		{
			try
			{
				// As with "0" above, only the exact text "9999" skips validation.
				if (Operators.CompareString(edCodagea.Text, "9999", false) != 0)
				{
					//controllo che codag2 sia maggiore di codag1
					if (CLN__STD.NTSCInt(edCodageda.Text) <= CLN__STD.NTSCInt(edCodagea.Text))
					{
						//lancio validazione
						string strDescr = lbAgentea.Text;
						bool bOk = oCleCapr.ValidaCodice(edCodagea.Text, ref strDescr);
						lbAgentea.Text = strDescr;
						if (!bOk)
						{
							edCodagea.Text = strCodageaOld;
							lbAgentea.Text = strDescraOld;
						}
					}
					else
					{
						edCodagea.Text = strCodageaOld;
						oApp.MsgBoxErr("Il codice agente iniziale non può essere superiore a quello finale");
					}
				}
				else
				{
					lbAgentea.Text = "";
				}
				
				// Records the accepted or restored "to" code and label for the next failed check.
				strCodageaOld = edCodagea.Text;
				strDescraOld = lbAgentea.Text;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				string Msg;
				object objThis = this;
				
				Msg = CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
	}
}
