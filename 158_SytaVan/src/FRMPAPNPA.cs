/*
 * Collects the criteria for posting documents to accounting (document types, year, date, number
 * and series ranges, booking date, fiscal year and VAT date) and either copies them into a
 * CLEVEPNFA entity and runs its Elabora, or writes them as key=value lines to a .BUB file. Init
 * must run first: it builds the controls and creates the entity, and the Validated handlers stay
 * idle until the entity exists. Load then sets the controls and their defaults, and the first
 * activation fills the fiscal year and can run unattended in batch mode. Status messages raised by
 * the entity during processing are shown in lbStatus.
 */
namespace SytaVan
{

	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Diagnostics;
	using System.Drawing;
	using System.IO;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;

	public class FRMPAPNPA : FRM__CHIL
	{
		// Il form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// components is created only inside InitializeComponent, which Init calls, so it is
			// still null when Init was never called or failed before that point; the null test
			// covers that case.
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// The six module values are set only in the constructor and exposed read-only through the
		/// Moduli properties below, so they stay fixed for the life of the form.
		/// </summary>
		private int Moduli_P;
		private int ModuliExt_P;
		private int ModuliSup_P;
		private int ModuliSupExt_P;
		private int ModuliPtn_P;
		private int ModuliPtnExt_P;
		/// <summary>
		/// The entity that does the actual posting; Init assigns it and tlbElabora_ItemClick fills
		/// its fields before each run. It stays null until Init has created it.
		/// </summary>
		public CLEVEPNFA oClePnfa;
		public CLE__CLDP oCallParams;

		// Richiesto da Progettazione Windows Form
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Shared by every instance of the form and holding weak references only, so listing a form
		/// here does not keep it alive after it is closed.
		/// </summary>
		private static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
		[System.Diagnostics.DebuggerNonUserCode()]
		public FRMPAPNPA() : base()
		{
			// The handlers are attached before InitializeComponent runs, because Init calls
			// InitializeComponent later, after the form has been constructed.
			this.Load += FRMPAPNPA_Load;
			this.ActivatedFirst += new System.EventHandler(FRMPAPNPA_ActivatedFirst);
			this.KeyDown += FRMPAPNPA_KeyDown;
			System.Collections.ArrayList obj = __ENCList;
			// The list is static and shared, so the lock keeps two forms built on different
			// threads from adding to it at the same moment.
			lock (obj) {
				__ENCList.Add(new System.WeakReference(this));
			}

			Moduli_P = 0;
			ModuliExt_P = 128;
			ModuliSup_P = 0;
			ModuliSupExt_P = 0;
			ModuliPtn_P = 0;
			ModuliPtnExt_P = 0;
		}

		// NOTA: la procedura che segue è richiesta da Progettazione Windows Form
		// Può essere modificata in Progettazione Windows Form.  
		// Non modificarla nell'editor del codice.
		public virtual NTSBar tlbMain
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbMain;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_tlbMain = value;
			}
		}
		private NTSBar _tlbMain;
		public virtual NTSBarButtonItem tlbElabora
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbElabora;
			}
			// Each setter of this shape removes the handler from the old item before storing the
			// new one and attaches it afterwards. Replacing a button this way never leaves
			// tlbElabora_ItemClick attached to a discarded item or attached twice to the same one.
			// The Synchronized attribute makes the swap lock on the form instance.
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_tlbElabora != null)
					_tlbElabora.ItemClick -= tlbElabora_ItemClick;
				_tlbElabora = value;
				if (_tlbElabora != null)
					_tlbElabora.ItemClick += tlbElabora_ItemClick;
			}
		}
		private NTSBarButtonItem _tlbElabora;
		public virtual NTSBarButtonItem tlbZoom
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbZoom;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_tlbZoom != null)
					_tlbZoom.ItemClick -= tlbZoom_ItemClick;
				_tlbZoom = value;
				if (_tlbZoom != null)
					_tlbZoom.ItemClick += tlbZoom_ItemClick;
			}
		}
		private NTSBarButtonItem _tlbZoom;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlTop
		{
			[DebuggerNonUserCode()]
			get {
				return _barDockControlTop;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_barDockControlTop = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlTop;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom
		{
			[DebuggerNonUserCode()]
			get {
				return _barDockControlBottom;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_barDockControlBottom = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlBottom;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft
		{
			[DebuggerNonUserCode()]
			get {
				return _barDockControlLeft;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_barDockControlLeft = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlLeft;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlRight
		{
			[DebuggerNonUserCode()]
			get {
				return _barDockControlRight;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_barDockControlRight = value;
			}
		}
		private DevExpress.XtraBars.BarDockControl _barDockControlRight;
		public virtual NTSBarButtonItem tlbGuida
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbGuida;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_tlbGuida != null)
					_tlbGuida.ItemClick -= tlbGuida_ItemClick;
				_tlbGuida = value;
				if (_tlbGuida != null)
					_tlbGuida.ItemClick += tlbGuida_ItemClick;
			}
		}
		private NTSBarButtonItem _tlbGuida;
		public virtual NTSBarButtonItem tlbEsci
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbEsci;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_tlbEsci != null)
					_tlbEsci.ItemClick -= tlbEsci_ItemClick;
				_tlbEsci = value;
				if (_tlbEsci != null)
					_tlbEsci.ItemClick += tlbEsci_ItemClick;
			}
		}
		private NTSBarButtonItem _tlbEsci;
		public virtual NTSBarSubItem tlbStrumenti
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbStrumenti;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_tlbStrumenti = value;
			}
		}
		private NTSBarSubItem _tlbStrumenti;
		public virtual NTSBarButtonItem tlbVislog
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbVislog;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_tlbVislog != null)
					_tlbVislog.ItemClick -= tlbVislog_ItemClick;
				_tlbVislog = value;
				if (_tlbVislog != null)
					_tlbVislog.ItemClick += tlbVislog_ItemClick;
			}
		}
		private NTSBarButtonItem _tlbVislog;
		public virtual NTSLabel lbNoteData
		{
			[DebuggerNonUserCode()]
			get {
				return _lbNoteData;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbNoteData = value;
			}
		}
		private NTSLabel _lbNoteData;
		public virtual NTSLabel lbDatreg
		{
			[DebuggerNonUserCode()]
			get {
				return _lbDatreg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbDatreg = value;
			}
		}
		private NTSLabel _lbDatreg;
		public virtual NTSLabel lbEscompLabel
		{
			[DebuggerNonUserCode()]
			get {
				return _lbEscompLabel;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbEscompLabel = value;
			}
		}
		private NTSLabel _lbEscompLabel;
		public virtual NTSTextBoxNum edEscomp
		{
			[DebuggerNonUserCode()]
			get {
				return _edEscomp;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				// edEscomp_Validated is attached as soon as InitializeComponent assigns this
				// control, which is before Init creates oClePnfa; the handler therefore checks for
				// a null entity.
				if (_edEscomp != null)
					_edEscomp.Validated -= edEscomp_Validated;
				_edEscomp = value;
				if (_edEscomp != null)
					_edEscomp.Validated += edEscomp_Validated;
			}
		}
		private NTSTextBoxNum _edEscomp;
		public virtual NTSTextBoxData edDatreg
		{
			[DebuggerNonUserCode()]
			get {
				return _edDatreg;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edDatreg = value;
			}
		}
		private NTSTextBoxData _edDatreg;
		public virtual NTSLabel lbEscomp
		{
			[DebuggerNonUserCode()]
			get {
				return _lbEscomp;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbEscomp = value;
			}
		}
		private NTSLabel _lbEscomp;
		public virtual NTSCheckBox ckDtcomiva
		{
			[DebuggerNonUserCode()]
			get {
				return _ckDtcomiva;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_ckDtcomiva != null)
					_ckDtcomiva.CheckedChanged -= ckDtcomiva_CheckedChanged;
				_ckDtcomiva = value;
				if (_ckDtcomiva != null)
					_ckDtcomiva.CheckedChanged += ckDtcomiva_CheckedChanged;
			}
		}
		private NTSCheckBox _ckDtcomiva;
		public virtual NTSTextBoxData edDtcomiva
		{
			[DebuggerNonUserCode()]
			get {
				return _edDtcomiva;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edDtcomiva = value;
			}
		}
		private NTSTextBoxData _edDtcomiva;
		public virtual NTSGroupBox fmSelezione
		{
			[DebuggerNonUserCode()]
			get {
				return _fmSelezione;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_fmSelezione = value;
			}
		}
		private NTSGroupBox _fmSelezione;
		public virtual NTSLabel lbStatus
		{
			[DebuggerNonUserCode()]
			get {
				return _lbStatus;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbStatus = value;
			}
		}
		private NTSLabel _lbStatus;
		public virtual NTSCheckBox ckTipork4
		{
			[DebuggerNonUserCode()]
			get {
				return _ckTipork4;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckTipork4 = value;
			}
		}
		private NTSCheckBox _ckTipork4;
		public virtual NTSCheckBox ckTipork5
		{
			[DebuggerNonUserCode()]
			get {
				return _ckTipork5;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckTipork5 = value;
			}
		}
		private NTSCheckBox _ckTipork5;
		public virtual NTSCheckBox ckTipork3
		{
			[DebuggerNonUserCode()]
			get {
				return _ckTipork3;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckTipork3 = value;
			}
		}
		private NTSCheckBox _ckTipork3;
		public virtual NTSCheckBox ckTipork2
		{
			[DebuggerNonUserCode()]
			get {
				return _ckTipork2;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckTipork2 = value;
			}
		}
		private NTSCheckBox _ckTipork2;
		public virtual NTSPanel pnSelexDx
		{
			[DebuggerNonUserCode()]
			get {
				return _pnSelexDx;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_pnSelexDx = value;
			}
		}
		private NTSPanel _pnSelexDx;
		public virtual NTSPanel pnSelexSx
		{
			[DebuggerNonUserCode()]
			get {
				return _pnSelexSx;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_pnSelexSx = value;
			}
		}
		private NTSPanel _pnSelexSx;
		public virtual NTSLabel lbBarra
		{
			[DebuggerNonUserCode()]
			get {
				return _lbBarra;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbBarra = value;
			}
		}
		private NTSLabel _lbBarra;
		public virtual NTSLabel lbTipobfLabel
		{
			[DebuggerNonUserCode()]
			get {
				return _lbTipobfLabel;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbTipobfLabel = value;
			}
		}
		private NTSLabel _lbTipobfLabel;
		public virtual NTSLabel lbNumdocDaa
		{
			[DebuggerNonUserCode()]
			get {
				return _lbNumdocDaa;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbNumdocDaa = value;
			}
		}
		private NTSLabel _lbNumdocDaa;
		public virtual NTSLabel lbDatadaa
		{
			[DebuggerNonUserCode()]
			get {
				return _lbDatadaa;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbDatadaa = value;
			}
		}
		private NTSLabel _lbDatadaa;
		public virtual NTSLabel lbAnnodoc
		{
			[DebuggerNonUserCode()]
			get {
				return _lbAnnodoc;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbAnnodoc = value;
			}
		}
		private NTSLabel _lbAnnodoc;
		public virtual NTSCheckBox ckRielab
		{
			[DebuggerNonUserCode()]
			get {
				return _ckRielab;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckRielab = value;
			}
		}
		private NTSCheckBox _ckRielab;
		public virtual NTSCheckBox ckContinc
		{
			[DebuggerNonUserCode()]
			get {
				return _ckContinc;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckContinc = value;
			}
		}
		private NTSCheckBox _ckContinc;
		public virtual NTSTextBoxNum edAnnodoc
		{
			[DebuggerNonUserCode()]
			get {
				return _edAnnodoc;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edAnnodoc = value;
			}
		}
		private NTSTextBoxNum _edAnnodoc;
		public virtual NTSTextBoxStr edSeriedoc
		{
			[DebuggerNonUserCode()]
			get {
				return _edSeriedoc;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_edSeriedoc != null)
					_edSeriedoc.Validated -= edSeriedoc_Validated;
				_edSeriedoc = value;
				if (_edSeriedoc != null)
					_edSeriedoc.Validated += edSeriedoc_Validated;
			}
		}
		private NTSTextBoxStr _edSeriedoc;
		public virtual NTSTextBoxData edDatdocA
		{
			[DebuggerNonUserCode()]
			get {
				return _edDatdocA;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edDatdocA = value;
			}
		}
		private NTSTextBoxData _edDatdocA;
		public virtual NTSTextBoxData edDatdocDa
		{
			[DebuggerNonUserCode()]
			get {
				return _edDatdocDa;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edDatdocDa = value;
			}
		}
		private NTSTextBoxData _edDatdocDa;
		public virtual NTSTextBoxNum edNumdocA
		{
			[DebuggerNonUserCode()]
			get {
				return _edNumdocA;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edNumdocA = value;
			}
		}
		private NTSTextBoxNum _edNumdocA;
		public virtual NTSTextBoxNum edNumdocDa
		{
			[DebuggerNonUserCode()]
			get {
				return _edNumdocDa;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_edNumdocDa = value;
			}
		}
		private NTSTextBoxNum _edNumdocDa;
		public virtual NTSLabel lbTipobf
		{
			[DebuggerNonUserCode()]
			get {
				return _lbTipobf;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_lbTipobf = value;
			}
		}
		private NTSLabel _lbTipobf;
		public virtual NTSTextBoxNum edTipobf
		{
			[DebuggerNonUserCode()]
			get {
				return _edTipobf;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_edTipobf != null)
					_edTipobf.Validated -= edTipobf_Validated;
				_edTipobf = value;
				if (_edTipobf != null)
					_edTipobf.Validated += edTipobf_Validated;
			}
		}
		private NTSTextBoxNum _edTipobf;
		public virtual NTSCheckBox ckSerie
		{
			[DebuggerNonUserCode()]
			get {
				return _ckSerie;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_ckSerie != null)
					_ckSerie.CheckedChanged -= ckSerie_CheckedChanged;
				_ckSerie = value;
				if (_ckSerie != null)
					_ckSerie.CheckedChanged += ckSerie_CheckedChanged;
			}
		}
		private NTSCheckBox _ckSerie;
		public virtual NTSCheckBox ckTipork1
		{
			[DebuggerNonUserCode()]
			get {
				return _ckTipork1;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_ckTipork1 = value;
			}
		}
		private NTSCheckBox _ckTipork1;

		/// <summary>
		/// This and the five properties below only return the values the constructor set; there is
		/// no setter, and no code in this class changes the backing fields later.
		/// </summary>
		public int Moduli
		{
			get {
				return Moduli_P;
			}
		}
		public int ModuliExt
		{
			get {
				return ModuliExt_P;
			}
		}
		public int ModuliSup
		{
			get {
				return ModuliSup_P;
			}
		}
		public int ModuliSupExt
		{
			get {
				return ModuliSupExt_P;
			}
		}
		public int ModuliPtn
		{
			get {
				return ModuliPtn_P;
			}
		}
		public int ModuliPtnExt
		{
			get {
				return ModuliPtnExt_P;
			}
		}

		public virtual NTSBarManager NtsBarManager1
		{
			[DebuggerNonUserCode()]
			get {
				return _NtsBarManager1;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_NtsBarManager1 = value;
			}
		}
		private NTSBarManager _NtsBarManager1;
		public virtual NTSBarButtonItem tlbIntegr
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbIntegr;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				_tlbIntegr = value;
			}
		}
		private NTSBarButtonItem _tlbIntegr;
		public virtual NTSBarButtonItem tlbGeneraBub
		{
			[DebuggerNonUserCode()]
			get {
				return _tlbGeneraBub;
			}
			[MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
			set {
				if (_tlbGeneraBub != null)
					_tlbGeneraBub.ItemClick -= tlbGeneraBub_ItemClick;
				_tlbGeneraBub = value;
				if (_tlbGeneraBub != null)
					_tlbGeneraBub.ItemClick += tlbGeneraBub_ItemClick;
			}
		}
		private NTSBarButtonItem _tlbGeneraBub;
		/// <summary>
		/// Builds and lays out every control, and is called from Init rather than from the
		/// constructor. tlbElabora gets F7 and tlbZoom gets F5. tlbIntegr is a check-style button
		/// whose Down state is later read as the integrative-registration flag. tlbVislog and
		/// tlbGeneraBub appear only inside the tlbStrumenti submenu. The default year and document
		/// dates set here are overwritten with today's values in FRMPAPNPA_Load.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SytaVan.FRMPAPNPA));
			this.NtsBarManager1 = new NTSBarManager();
			this.tlbMain = new NTSBar();
			this.tlbElabora = new NTSBarButtonItem();
			this.tlbZoom = new NTSBarButtonItem();
			this.tlbIntegr = new NTSBarButtonItem();
			this.tlbStrumenti = new NTSBarSubItem();
			this.tlbVislog = new NTSBarButtonItem();
			this.tlbGuida = new NTSBarButtonItem();
			this.tlbEsci = new NTSBarButtonItem();
			this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
			this.lbEscompLabel = new NTSLabel();
			this.lbDatreg = new NTSLabel();
			this.lbNoteData = new NTSLabel();
			this.edEscomp = new NTSTextBoxNum();
			this.edDatreg = new NTSTextBoxData();
			this.lbEscomp = new NTSLabel();
			this.fmSelezione = new NTSGroupBox();
			this.pnSelexDx = new NTSPanel();
			this.ckSerie = new NTSCheckBox();
			this.lbTipobf = new NTSLabel();
			this.edTipobf = new NTSTextBoxNum();
			this.edNumdocA = new NTSTextBoxNum();
			this.edNumdocDa = new NTSTextBoxNum();
			this.edSeriedoc = new NTSTextBoxStr();
			this.edDatdocA = new NTSTextBoxData();
			this.edDatdocDa = new NTSTextBoxData();
			this.edAnnodoc = new NTSTextBoxNum();
			this.lbTipobfLabel = new NTSLabel();
			this.lbNumdocDaa = new NTSLabel();
			this.lbDatadaa = new NTSLabel();
			this.lbAnnodoc = new NTSLabel();
			this.ckRielab = new NTSCheckBox();
			this.ckContinc = new NTSCheckBox();
			this.pnSelexSx = new NTSPanel();
			this.ckTipork1 = new NTSCheckBox();
			this.lbBarra = new NTSLabel();
			this.ckTipork2 = new NTSCheckBox();
			this.ckTipork3 = new NTSCheckBox();
			this.ckTipork5 = new NTSCheckBox();
			this.ckTipork4 = new NTSCheckBox();
			this.edDtcomiva = new NTSTextBoxData();
			this.ckDtcomiva = new NTSCheckBox();
			this.lbStatus = new NTSLabel();
			this.tlbGeneraBub = new NTSBarButtonItem();
			((System.ComponentModel.ISupportInitialize)(this.dttSmartArt)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.NtsBarManager1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edEscomp.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edDatreg.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.fmSelezione)).BeginInit();
			this.fmSelezione.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.pnSelexDx)).BeginInit();
			this.pnSelexDx.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.ckSerie.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edTipobf.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edNumdocA.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edNumdocDa.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edSeriedoc.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edDatdocA.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edDatdocDa.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edAnnodoc.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckRielab.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckContinc.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pnSelexSx)).BeginInit();
			this.pnSelexSx.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork1.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork2.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork3.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork5.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork4.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edDtcomiva.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ckDtcomiva.Properties)).BeginInit();
			this.SuspendLayout();
			//
			//frmPopup
			//
			this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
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
			this.NtsBarManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] { this.tlbMain });
			this.NtsBarManager1.DockControls.Add(this.barDockControlTop);
			this.NtsBarManager1.DockControls.Add(this.barDockControlBottom);
			this.NtsBarManager1.DockControls.Add(this.barDockControlLeft);
			this.NtsBarManager1.DockControls.Add(this.barDockControlRight);
			this.NtsBarManager1.Form = this;
			this.NtsBarManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
				this.tlbElabora,
				this.tlbGuida,
				this.tlbEsci,
				this.tlbZoom,
				this.tlbStrumenti,
				this.tlbVislog,
				this.tlbIntegr,
				this.tlbGeneraBub
			});
			this.NtsBarManager1.MaxItemId = 20;
			//
			//tlbMain
			//
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbElabora),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbZoom),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbIntegr, true),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbStrumenti, true),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)
			});
			this.tlbMain.OptionsBar.AllowQuickCustomization = false;
			this.tlbMain.OptionsBar.DisableClose = true;
			this.tlbMain.OptionsBar.DrawDragBorder = false;
			this.tlbMain.OptionsBar.UseWholeRow = true;
			this.tlbMain.Text = "tlbMain";
			//
			//tlbElabora
			//
			this.tlbElabora.Caption = "Elabora";
			this.tlbElabora.Glyph = (System.Drawing.Image)resources.GetObject("tlbElabora.Glyph");
			this.tlbElabora.GlyphPath = "";
			this.tlbElabora.Id = 0;
			this.tlbElabora.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7);
			this.tlbElabora.Name = "tlbElabora";
			this.tlbElabora.Visible = true;
			//
			//tlbZoom
			//
			this.tlbZoom.Caption = "Zoom";
			this.tlbZoom.Glyph = (System.Drawing.Image)resources.GetObject("tlbZoom.Glyph");
			this.tlbZoom.GlyphPath = "";
			this.tlbZoom.Id = 13;
			this.tlbZoom.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5);
			this.tlbZoom.Name = "tlbZoom";
			this.tlbZoom.Visible = true;
			//
			//tlbIntegr
			//
			this.tlbIntegr.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check;
			this.tlbIntegr.Caption = "Registrazione integrativa";
			this.tlbIntegr.Glyph = (System.Drawing.Image)resources.GetObject("tlbIntegr.Glyph");
			this.tlbIntegr.GlyphPath = "";
			this.tlbIntegr.Id = 18;
			this.tlbIntegr.Name = "tlbIntegr";
			this.tlbIntegr.Visible = true;
			//
			//tlbStrumenti
			//
			this.tlbStrumenti.Caption = "Strumenti";
			this.tlbStrumenti.Glyph = (System.Drawing.Image)resources.GetObject("tlbStrumenti.Glyph");
			this.tlbStrumenti.GlyphPath = "";
			this.tlbStrumenti.Id = 15;
			this.tlbStrumenti.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbVislog),
				new DevExpress.XtraBars.LinkPersistInfo(this.tlbGeneraBub)
			});
			this.tlbStrumenti.Name = "tlbStrumenti";
			this.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu;
			this.tlbStrumenti.Visible = true;
			//
			//tlbVislog
			//
			this.tlbVislog.Caption = "Visualizza log ultima elaborazione";
			this.tlbVislog.GlyphPath = "";
			this.tlbVislog.Id = 16;
			this.tlbVislog.Name = "tlbVislog";
			this.tlbVislog.Visible = true;
			//
			//tlbGuida
			//
			this.tlbGuida.Caption = "Guida";
			this.tlbGuida.Glyph = (System.Drawing.Image)resources.GetObject("tlbGuida.Glyph");
			this.tlbGuida.GlyphPath = "";
			this.tlbGuida.Id = 11;
			this.tlbGuida.Name = "tlbGuida";
			this.tlbGuida.Visible = true;
			//
			//tlbEsci
			//
			this.tlbEsci.Caption = "Esci";
			this.tlbEsci.Glyph = (System.Drawing.Image)resources.GetObject("tlbEsci.Glyph");
			this.tlbEsci.GlyphPath = "";
			this.tlbEsci.Id = 12;
			this.tlbEsci.Name = "tlbEsci";
			this.tlbEsci.Visible = true;
			//
			//lbEscompLabel
			//
			this.lbEscompLabel.AutoSize = true;
			this.lbEscompLabel.BackColor = System.Drawing.Color.Transparent;
			this.lbEscompLabel.Location = new System.Drawing.Point(12, 48);
			this.lbEscompLabel.Name = "lbEscompLabel";
			this.lbEscompLabel.NTSDbField = "";
			this.lbEscompLabel.Size = new System.Drawing.Size(120, 13);
			this.lbEscompLabel.TabIndex = 4;
			this.lbEscompLabel.Text = "Esercizio di competenza";
			this.lbEscompLabel.Tooltip = "";
			this.lbEscompLabel.UseMnemonic = false;
			//
			//lbDatreg
			//
			this.lbDatreg.AutoSize = true;
			this.lbDatreg.BackColor = System.Drawing.Color.Transparent;
			this.lbDatreg.Location = new System.Drawing.Point(12, 76);
			this.lbDatreg.Name = "lbDatreg";
			this.lbDatreg.NTSDbField = "";
			this.lbDatreg.Size = new System.Drawing.Size(95, 13);
			this.lbDatreg.TabIndex = 5;
			this.lbDatreg.Text = "Data registrazione";
			this.lbDatreg.Tooltip = "";
			this.lbDatreg.UseMnemonic = false;
			//
			//lbNoteData
			//
			this.lbNoteData.AutoSize = true;
			this.lbNoteData.BackColor = System.Drawing.Color.Transparent;
			this.lbNoteData.Location = new System.Drawing.Point(274, 76);
			this.lbNoteData.Name = "lbNoteData";
			this.lbNoteData.NTSDbField = "";
			this.lbNoteData.Size = new System.Drawing.Size(301, 13);
			this.lbNoteData.TabIndex = 6;
			this.lbNoteData.Text = "(se non indicata  allora data registrazione = data documento)";
			this.lbNoteData.Tooltip = "";
			this.lbNoteData.UseMnemonic = false;
			//
			//edEscomp
			//
			this.edEscomp.Cursor = System.Windows.Forms.Cursors.Default;
			this.edEscomp.EditValue = "0";
			this.edEscomp.Location = new System.Drawing.Point(199, 47);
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
			this.edEscomp.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edEscomp.Properties.MaxLength = 65536;
			this.edEscomp.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edEscomp.Size = new System.Drawing.Size(65, 20);
			this.edEscomp.TabIndex = 7;
			//
			//edDatreg
			//
			this.edDatreg.Cursor = System.Windows.Forms.Cursors.Default;
			this.edDatreg.Location = new System.Drawing.Point(164, 73);
			this.edDatreg.Name = "edDatreg";
			this.edDatreg.NTSDbField = "";
			this.edDatreg.NTSForzaVisZoom = false;
			this.edDatreg.NTSOldValue = "";
			this.edDatreg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edDatreg.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDatreg.Properties.AutoHeight = false;
			this.edDatreg.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edDatreg.Properties.MaxLength = 65536;
			this.edDatreg.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edDatreg.Size = new System.Drawing.Size(100, 20);
			this.edDatreg.TabIndex = 8;
			//
			//lbEscomp
			//
			this.lbEscomp.BackColor = System.Drawing.Color.Transparent;
			this.lbEscomp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbEscomp.Location = new System.Drawing.Point(275, 47);
			this.lbEscomp.Name = "lbEscomp";
			this.lbEscomp.NTSDbField = "";
			this.lbEscomp.Size = new System.Drawing.Size(315, 20);
			this.lbEscomp.TabIndex = 9;
			this.lbEscomp.Tooltip = "";
			this.lbEscomp.UseMnemonic = false;
			//
			//fmSelezione
			//
			this.fmSelezione.AllowDrop = true;
			this.fmSelezione.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.fmSelezione.Appearance.Options.UseBackColor = true;
			this.fmSelezione.Controls.Add(this.pnSelexDx);
			this.fmSelezione.Controls.Add(this.pnSelexSx);
			this.fmSelezione.Cursor = System.Windows.Forms.Cursors.Default;
			this.fmSelezione.Location = new System.Drawing.Point(8, 125);
			this.fmSelezione.Name = "fmSelezione";
			this.fmSelezione.Size = new System.Drawing.Size(592, 182);
			this.fmSelezione.TabIndex = 10;
			this.fmSelezione.Text = "Selezione documenti da contabilizzare";
			//
			//pnSelexDx
			//
			this.pnSelexDx.AllowDrop = true;
			this.pnSelexDx.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pnSelexDx.Appearance.Options.UseBackColor = true;
			this.pnSelexDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pnSelexDx.Controls.Add(this.ckSerie);
			this.pnSelexDx.Controls.Add(this.lbTipobf);
			this.pnSelexDx.Controls.Add(this.edTipobf);
			this.pnSelexDx.Controls.Add(this.edNumdocA);
			this.pnSelexDx.Controls.Add(this.edNumdocDa);
			this.pnSelexDx.Controls.Add(this.edSeriedoc);
			this.pnSelexDx.Controls.Add(this.edDatdocA);
			this.pnSelexDx.Controls.Add(this.edDatdocDa);
			this.pnSelexDx.Controls.Add(this.edAnnodoc);
			this.pnSelexDx.Controls.Add(this.lbTipobfLabel);
			this.pnSelexDx.Controls.Add(this.lbNumdocDaa);
			this.pnSelexDx.Controls.Add(this.lbDatadaa);
			this.pnSelexDx.Controls.Add(this.lbAnnodoc);
			this.pnSelexDx.Controls.Add(this.ckRielab);
			this.pnSelexDx.Controls.Add(this.ckContinc);
			this.pnSelexDx.Cursor = System.Windows.Forms.Cursors.Default;
			this.pnSelexDx.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnSelexDx.Location = new System.Drawing.Point(263, 20);
			this.pnSelexDx.Name = "pnSelexDx";
			this.pnSelexDx.NTSActiveTrasparency = true;
			this.pnSelexDx.Size = new System.Drawing.Size(327, 160);
			this.pnSelexDx.TabIndex = 23;
			this.pnSelexDx.Text = "NtsPanel2";
			//
			//ckSerie
			//
			this.ckSerie.Cursor = System.Windows.Forms.Cursors.SizeNWSE;
			this.ckSerie.Location = new System.Drawing.Point(199, 7);
			this.ckSerie.Name = "ckSerie";
			this.ckSerie.NTSCheckValue = "S";
			this.ckSerie.NTSUnCheckValue = "N";
			this.ckSerie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckSerie.Properties.Appearance.Options.UseBackColor = true;
			this.ckSerie.Properties.AutoHeight = false;
			this.ckSerie.Properties.Caption = "Solo serie";
			this.ckSerie.Size = new System.Drawing.Size(74, 19);
			this.ckSerie.TabIndex = 38;
			//
			//lbTipobf
			//
			this.lbTipobf.BackColor = System.Drawing.Color.Transparent;
			this.lbTipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbTipobf.Location = new System.Drawing.Point(186, 87);
			this.lbTipobf.Name = "lbTipobf";
			this.lbTipobf.NTSDbField = "";
			this.lbTipobf.Size = new System.Drawing.Size(134, 20);
			this.lbTipobf.TabIndex = 37;
			this.lbTipobf.Tooltip = "";
			this.lbTipobf.UseMnemonic = false;
			//
			//edTipobf
			//
			this.edTipobf.Cursor = System.Windows.Forms.Cursors.Default;
			this.edTipobf.EditValue = "0";
			this.edTipobf.Location = new System.Drawing.Point(114, 87);
			this.edTipobf.Name = "edTipobf";
			this.edTipobf.NTSDbField = "";
			this.edTipobf.NTSFormat = "0";
			this.edTipobf.NTSForzaVisZoom = false;
			this.edTipobf.NTSOldValue = "";
			this.edTipobf.Properties.Appearance.Options.UseTextOptions = true;
			this.edTipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edTipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edTipobf.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edTipobf.Properties.AutoHeight = false;
			this.edTipobf.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edTipobf.Properties.MaxLength = 65536;
			this.edTipobf.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edTipobf.Size = new System.Drawing.Size(66, 20);
			this.edTipobf.TabIndex = 36;
			//
			//edNumdocA
			//
			this.edNumdocA.Cursor = System.Windows.Forms.Cursors.Default;
			this.edNumdocA.EditValue = "999999999";
			this.edNumdocA.Location = new System.Drawing.Point(220, 59);
			this.edNumdocA.Name = "edNumdocA";
			this.edNumdocA.NTSDbField = "";
			this.edNumdocA.NTSFormat = "0";
			this.edNumdocA.NTSForzaVisZoom = false;
			this.edNumdocA.NTSOldValue = "999999999";
			this.edNumdocA.Properties.Appearance.Options.UseTextOptions = true;
			this.edNumdocA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edNumdocA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edNumdocA.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edNumdocA.Properties.AutoHeight = false;
			this.edNumdocA.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edNumdocA.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edNumdocA.Size = new System.Drawing.Size(100, 20);
			this.edNumdocA.TabIndex = 35;
			//
			//edNumdocDa
			//
			this.edNumdocDa.Cursor = System.Windows.Forms.Cursors.Default;
			this.edNumdocDa.EditValue = "0";
			this.edNumdocDa.Location = new System.Drawing.Point(114, 59);
			this.edNumdocDa.Name = "edNumdocDa";
			this.edNumdocDa.NTSDbField = "";
			this.edNumdocDa.NTSFormat = "0";
			this.edNumdocDa.NTSForzaVisZoom = false;
			this.edNumdocDa.NTSOldValue = "";
			this.edNumdocDa.Properties.Appearance.Options.UseTextOptions = true;
			this.edNumdocDa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edNumdocDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edNumdocDa.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edNumdocDa.Properties.AutoHeight = false;
			this.edNumdocDa.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edNumdocDa.Properties.MaxLength = 65536;
			this.edNumdocDa.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edNumdocDa.Size = new System.Drawing.Size(100, 20);
			this.edNumdocDa.TabIndex = 34;
			//
			//edSeriedoc
			//
			this.edSeriedoc.Cursor = System.Windows.Forms.Cursors.Default;
			this.edSeriedoc.EditValue = " ";
			this.edSeriedoc.Location = new System.Drawing.Point(274, 6);
			this.edSeriedoc.Name = "edSeriedoc";
			this.edSeriedoc.NTSDbField = "";
			this.edSeriedoc.NTSForzaVisZoom = false;
			this.edSeriedoc.NTSOldValue = " ";
			this.edSeriedoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edSeriedoc.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edSeriedoc.Properties.AutoHeight = false;
			this.edSeriedoc.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edSeriedoc.Properties.MaxLength = 65536;
			this.edSeriedoc.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edSeriedoc.Size = new System.Drawing.Size(45, 20);
			this.edSeriedoc.TabIndex = 32;
			//
			//edDatdocA
			//
			this.edDatdocA.Cursor = System.Windows.Forms.Cursors.Default;
			this.edDatdocA.EditValue = "31/12/2099";
			this.edDatdocA.Location = new System.Drawing.Point(220, 32);
			this.edDatdocA.Name = "edDatdocA";
			this.edDatdocA.NTSDbField = "";
			this.edDatdocA.NTSForzaVisZoom = false;
			this.edDatdocA.NTSOldValue = "";
			this.edDatdocA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edDatdocA.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDatdocA.Properties.AutoHeight = false;
			this.edDatdocA.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edDatdocA.Properties.MaxLength = 65536;
			this.edDatdocA.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edDatdocA.Size = new System.Drawing.Size(100, 20);
			this.edDatdocA.TabIndex = 31;
			//
			//edDatdocDa
			//
			this.edDatdocDa.Cursor = System.Windows.Forms.Cursors.Default;
			this.edDatdocDa.EditValue = "01/01/1900";
			this.edDatdocDa.Location = new System.Drawing.Point(114, 32);
			this.edDatdocDa.Name = "edDatdocDa";
			this.edDatdocDa.NTSDbField = "";
			this.edDatdocDa.NTSForzaVisZoom = false;
			this.edDatdocDa.NTSOldValue = "";
			this.edDatdocDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edDatdocDa.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDatdocDa.Properties.AutoHeight = false;
			this.edDatdocDa.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edDatdocDa.Properties.MaxLength = 65536;
			this.edDatdocDa.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edDatdocDa.Size = new System.Drawing.Size(100, 20);
			this.edDatdocDa.TabIndex = 30;
			//
			//edAnnodoc
			//
			this.edAnnodoc.Cursor = System.Windows.Forms.Cursors.Default;
			this.edAnnodoc.EditValue = "2009";
			this.edAnnodoc.Location = new System.Drawing.Point(114, 6);
			this.edAnnodoc.Name = "edAnnodoc";
			this.edAnnodoc.NTSDbField = "";
			this.edAnnodoc.NTSFormat = "0";
			this.edAnnodoc.NTSForzaVisZoom = false;
			this.edAnnodoc.NTSOldValue = "2009";
			this.edAnnodoc.Properties.Appearance.Options.UseTextOptions = true;
			this.edAnnodoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edAnnodoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edAnnodoc.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAnnodoc.Properties.AutoHeight = false;
			this.edAnnodoc.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edAnnodoc.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edAnnodoc.Size = new System.Drawing.Size(66, 20);
			this.edAnnodoc.TabIndex = 29;
			//
			//lbTipobfLabel
			//
			this.lbTipobfLabel.AutoSize = true;
			this.lbTipobfLabel.BackColor = System.Drawing.Color.Transparent;
			this.lbTipobfLabel.Location = new System.Drawing.Point(4, 90);
			this.lbTipobfLabel.Name = "lbTipobfLabel";
			this.lbTipobfLabel.NTSDbField = "";
			this.lbTipobfLabel.Size = new System.Drawing.Size(90, 13);
			this.lbTipobfLabel.TabIndex = 28;
			this.lbTipobfLabel.Text = "Tipo bolla/fattura";
			this.lbTipobfLabel.Tooltip = "";
			this.lbTipobfLabel.UseMnemonic = false;
			//
			//lbNumdocDaa
			//
			this.lbNumdocDaa.AutoSize = true;
			this.lbNumdocDaa.BackColor = System.Drawing.Color.Transparent;
			this.lbNumdocDaa.Location = new System.Drawing.Point(4, 62);
			this.lbNumdocDaa.Name = "lbNumdocDaa";
			this.lbNumdocDaa.NTSDbField = "";
			this.lbNumdocDaa.Size = new System.Drawing.Size(97, 13);
			this.lbNumdocDaa.TabIndex = 27;
			this.lbNumdocDaa.Text = "Numero doc Da / A";
			this.lbNumdocDaa.Tooltip = "";
			this.lbNumdocDaa.UseMnemonic = false;
			//
			//lbDatadaa
			//
			this.lbDatadaa.AutoSize = true;
			this.lbDatadaa.BackColor = System.Drawing.Color.Transparent;
			this.lbDatadaa.Location = new System.Drawing.Point(4, 37);
			this.lbDatadaa.Name = "lbDatadaa";
			this.lbDatadaa.NTSDbField = "";
			this.lbDatadaa.Size = new System.Drawing.Size(104, 13);
			this.lbDatadaa.TabIndex = 26;
			this.lbDatadaa.Text = "Data docum. Da / A ";
			this.lbDatadaa.Tooltip = "";
			this.lbDatadaa.UseMnemonic = false;
			//
			//lbAnnodoc
			//
			this.lbAnnodoc.AutoSize = true;
			this.lbAnnodoc.BackColor = System.Drawing.Color.Transparent;
			this.lbAnnodoc.Location = new System.Drawing.Point(4, 9);
			this.lbAnnodoc.Name = "lbAnnodoc";
			this.lbAnnodoc.NTSDbField = "";
			this.lbAnnodoc.Size = new System.Drawing.Size(88, 13);
			this.lbAnnodoc.TabIndex = 25;
			this.lbAnnodoc.Text = "Anno documento";
			this.lbAnnodoc.Tooltip = "";
			this.lbAnnodoc.UseMnemonic = false;
			//
			//ckRielab
			//
			this.ckRielab.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckRielab.Location = new System.Drawing.Point(5, 113);
			this.ckRielab.Name = "ckRielab";
			this.ckRielab.NTSCheckValue = "S";
			this.ckRielab.NTSUnCheckValue = "N";
			this.ckRielab.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckRielab.Properties.Appearance.Options.UseBackColor = true;
			this.ckRielab.Properties.AutoHeight = false;
			this.ckRielab.Properties.Caption = "Contabilizza anche documenti gia' contabilizzati in &precedenza";
			this.ckRielab.Size = new System.Drawing.Size(319, 19);
			this.ckRielab.TabIndex = 23;
			//
			//ckContinc
			//
			this.ckContinc.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckContinc.Location = new System.Drawing.Point(5, 130);
			this.ckContinc.Name = "ckContinc";
			this.ckContinc.NTSCheckValue = "S";
			this.ckContinc.NTSUnCheckValue = "N";
			this.ckContinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckContinc.Properties.Appearance.Options.UseBackColor = true;
			this.ckContinc.Properties.AutoHeight = false;
			this.ckContinc.Properties.Caption = "Contabilizza anche incassi e pagamenti &associati";
			this.ckContinc.Size = new System.Drawing.Size(253, 19);
			this.ckContinc.TabIndex = 22;
			//
			//pnSelexSx
			//
			this.pnSelexSx.AllowDrop = true;
			this.pnSelexSx.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pnSelexSx.Appearance.Options.UseBackColor = true;
			this.pnSelexSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pnSelexSx.Controls.Add(this.ckTipork1);
			this.pnSelexSx.Controls.Add(this.lbBarra);
			this.pnSelexSx.Controls.Add(this.ckTipork2);
			this.pnSelexSx.Controls.Add(this.ckTipork3);
			this.pnSelexSx.Controls.Add(this.ckTipork5);
			this.pnSelexSx.Controls.Add(this.ckTipork4);
			this.pnSelexSx.Cursor = System.Windows.Forms.Cursors.Default;
			this.pnSelexSx.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnSelexSx.Location = new System.Drawing.Point(2, 20);
			this.pnSelexSx.Name = "pnSelexSx";
			this.pnSelexSx.NTSActiveTrasparency = true;
			this.pnSelexSx.Size = new System.Drawing.Size(261, 160);
			this.pnSelexSx.TabIndex = 22;
			this.pnSelexSx.Text = "NtsPanel1";
			//
			//ckTipork1
			//
			this.ckTipork1.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckTipork1.Location = new System.Drawing.Point(5, 6);
			this.ckTipork1.Name = "ckTipork1";
			this.ckTipork1.NTSCheckValue = "S";
			this.ckTipork1.NTSUnCheckValue = "N";
			this.ckTipork1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckTipork1.Properties.Appearance.Options.UseBackColor = true;
			this.ckTipork1.Properties.AutoHeight = false;
			this.ckTipork1.Properties.Caption = "Fattura/fattura di acconto";
			this.ckTipork1.Size = new System.Drawing.Size(162, 19);
			this.ckTipork1.TabIndex = 34;
			//
			//lbBarra
			//
			this.lbBarra.BackColor = System.Drawing.Color.Transparent;
			this.lbBarra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbBarra.Dock = System.Windows.Forms.DockStyle.Right;
			this.lbBarra.Location = new System.Drawing.Point(259, 0);
			this.lbBarra.Name = "lbBarra";
			this.lbBarra.NTSDbField = "";
			this.lbBarra.Size = new System.Drawing.Size(2, 160);
			this.lbBarra.TabIndex = 29;
			this.lbBarra.Tooltip = "";
			this.lbBarra.UseMnemonic = false;
			//
			//ckTipork2
			//
			this.ckTipork2.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckTipork2.Location = new System.Drawing.Point(5, 31);
			this.ckTipork2.Name = "ckTipork2";
			this.ckTipork2.NTSCheckValue = "S";
			this.ckTipork2.NTSUnCheckValue = "N";
			this.ckTipork2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckTipork2.Properties.Appearance.Options.UseBackColor = true;
			this.ckTipork2.Properties.AutoHeight = false;
			this.ckTipork2.Properties.Caption = "Nota di accredito/storno fattura";
			this.ckTipork2.Size = new System.Drawing.Size(189, 19);
			this.ckTipork2.TabIndex = 14;
			//
			//ckTipork3
			//
			this.ckTipork3.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckTipork3.Location = new System.Drawing.Point(5, 56);
			this.ckTipork3.Name = "ckTipork3";
			this.ckTipork3.NTSCheckValue = "S";
			this.ckTipork3.NTSUnCheckValue = "N";
			this.ckTipork3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckTipork3.Properties.Appearance.Options.UseBackColor = true;
			this.ckTipork3.Properties.AutoHeight = false;
			this.ckTipork3.Properties.Caption = "Avviso di parcella/notula";
			this.ckTipork3.Size = new System.Drawing.Size(145, 19);
			this.ckTipork3.TabIndex = 15;
			//
			//ckTipork5
			//
			this.ckTipork5.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckTipork5.Location = new System.Drawing.Point(5, 106);
			this.ckTipork5.Name = "ckTipork5";
			this.ckTipork5.NTSCheckValue = "S";
			this.ckTipork5.NTSUnCheckValue = "N";
			this.ckTipork5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckTipork5.Properties.Appearance.Options.UseBackColor = true;
			this.ckTipork5.Properties.AutoHeight = false;
			this.ckTipork5.Properties.Caption = "Corrispettivo";
			this.ckTipork5.Size = new System.Drawing.Size(92, 19);
			this.ckTipork5.TabIndex = 16;
			//
			//ckTipork4
			//
			this.ckTipork4.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckTipork4.Location = new System.Drawing.Point(5, 81);
			this.ckTipork4.Name = "ckTipork4";
			this.ckTipork4.NTSCheckValue = "S";
			this.ckTipork4.NTSUnCheckValue = "N";
			this.ckTipork4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckTipork4.Properties.Appearance.Options.UseBackColor = true;
			this.ckTipork4.Properties.AutoHeight = false;
			this.ckTipork4.Properties.Caption = "Nota di accredito";
			this.ckTipork4.Size = new System.Drawing.Size(117, 19);
			this.ckTipork4.TabIndex = 17;
			//
			//edDtcomiva
			//
			this.edDtcomiva.Cursor = System.Windows.Forms.Cursors.Default;
			this.edDtcomiva.Location = new System.Drawing.Point(164, 99);
			this.edDtcomiva.Name = "edDtcomiva";
			this.edDtcomiva.NTSDbField = "";
			this.edDtcomiva.NTSForzaVisZoom = false;
			this.edDtcomiva.NTSOldValue = "";
			this.edDtcomiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edDtcomiva.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDtcomiva.Properties.AutoHeight = false;
			this.edDtcomiva.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edDtcomiva.Properties.MaxLength = 65536;
			this.edDtcomiva.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edDtcomiva.Size = new System.Drawing.Size(100, 20);
			this.edDtcomiva.TabIndex = 11;
			//
			//ckDtcomiva
			//
			this.ckDtcomiva.Cursor = System.Windows.Forms.Cursors.Default;
			this.ckDtcomiva.Location = new System.Drawing.Point(12, 100);
			this.ckDtcomiva.Name = "ckDtcomiva";
			this.ckDtcomiva.NTSCheckValue = "S";
			this.ckDtcomiva.NTSUnCheckValue = "N";
			this.ckDtcomiva.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckDtcomiva.Properties.Appearance.Options.UseBackColor = true;
			this.ckDtcomiva.Properties.AutoHeight = false;
			this.ckDtcomiva.Properties.Caption = "&Deroga a data comp. Iva";
			this.ckDtcomiva.Size = new System.Drawing.Size(146, 19);
			this.ckDtcomiva.TabIndex = 13;
			//
			//lbStatus
			//
			this.lbStatus.AutoSize = true;
			this.lbStatus.BackColor = System.Drawing.Color.Transparent;
			this.lbStatus.Location = new System.Drawing.Point(12, 310);
			this.lbStatus.Name = "lbStatus";
			this.lbStatus.NTSDbField = "";
			this.lbStatus.Size = new System.Drawing.Size(46, 13);
			this.lbStatus.TabIndex = 14;
			this.lbStatus.Text = "lbStatus";
			this.lbStatus.Tooltip = "";
			this.lbStatus.UseMnemonic = false;
			//
			//tlbGeneraBub
			//
			this.tlbGeneraBub.Caption = "Crea file per la schedulazione";
			this.tlbGeneraBub.GlyphPath = "";
			this.tlbGeneraBub.Id = 19;
			this.tlbGeneraBub.Name = "tlbGeneraBub";
			this.tlbGeneraBub.Visible = true;
			//
			//FRMPAPNPA
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
			this.ClientSize = new System.Drawing.Size(610, 331);
			this.Controls.Add(this.lbStatus);
			this.Controls.Add(this.ckDtcomiva);
			this.Controls.Add(this.edDtcomiva);
			this.Controls.Add(this.fmSelezione);
			this.Controls.Add(this.lbEscomp);
			this.Controls.Add(this.edDatreg);
			this.Controls.Add(this.edEscomp);
			this.Controls.Add(this.lbNoteData);
			this.Controls.Add(this.lbDatreg);
			this.Controls.Add(this.lbEscompLabel);
			this.Controls.Add(this.barDockControlLeft);
			this.Controls.Add(this.barDockControlRight);
			this.Controls.Add(this.barDockControlBottom);
			this.Controls.Add(this.barDockControlTop);
			this.Cursor = System.Windows.Forms.Cursors.Default;
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "FRMPAPNPA";
			this.Text = "CONTABILIZZAZIONE PARCELLE";
			((System.ComponentModel.ISupportInitialize)(this.dttSmartArt)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.NtsBarManager1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edEscomp.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edDatreg.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.fmSelezione)).EndInit();
			this.fmSelezione.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.pnSelexDx)).EndInit();
			this.pnSelexDx.ResumeLayout(false);
			this.pnSelexDx.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.ckSerie.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edTipobf.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edNumdocA.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edNumdocDa.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edSeriedoc.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edDatdocA.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edDatdocDa.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edAnnodoc.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckRielab.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckContinc.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pnSelexSx)).EndInit();
			this.pnSelexSx.ResumeLayout(false);
			this.pnSelexSx.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork1.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork2.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork3.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork5.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckTipork4.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edDtcomiva.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ckDtcomiva.Properties)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		/// <summary>
		/// Must be called before the form is shown, and returns false when the entity cannot be
		/// created or initialised. The caller should not show the form in that case, because every
		/// handler that uses oClePnfa would then fail.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)]ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;

			// An empty Ditta argument falls back to the application's current company, so passing
			// "" and omitting the argument behave the same. For example, Ditta "" gives
			// DittaCorrente = oApp.Ditta.
			if (!(Operators.CompareString(Ditta, "", false) == 0)) {
				DittaCorrente = Ditta;
			} else {
				DittaCorrente = oApp.Ditta;
			}

			GctlTipoDoc = "";
			InitializeComponent();
			// The controls must exist before this line, because the minimum size is taken from the
			// size that InitializeComponent gives the form (610 by 331 client area plus borders).
			// The user can therefore enlarge the form but not shrink it.
			this.MinimumSize = this.Size;

			string strErr = "";
			object o = null;
			object oThis = this;
			// Loads the entity by name into o, and fills strErr with the reason when that fails.
			// The error text is shown to the user and Init returns false, leaving oClePnfa null.
			if (!CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNPAPNPA", "BEVEPNFA", ref o, ref strErr, false, "", "")) {
				oApp.MsgBoxErr(oApp.Tr(ref oThis, 128765662653302000L, "ERRORE in fase di creazione Entity:\r\n|" + strErr + "|"));
				return false;
			}
			oClePnfa = (CLEVEPNFA)o;
			bRemoting = Menu.Remoting("BNPAPNPA", ref strRemoteServer, ref strRemotePort);
			// The handler is attached before the entity's Init, so any status event raised during
			// its initialisation already reaches GestisciEventiEntity.
			oClePnfa.RemoteEvent += GestisciEventiEntity;
			if (!oClePnfa.Init(ref oApp, ref NTSScript, ref oMenu.oCleComm, "TABZONE", bRemoting, strRemoteServer, strRemotePort)) {
				return false;
			}
			return true;
		}

		public virtual void InitControls()
		{
			object oThis = this;
			// Brackets the whole setup between a false call and a true call. The closing call sits
			// outside the try, so it also runs when a step inside fails and the error has been
			// logged.
			InitControlsBeginEndInit(this, false);
			try {
				try {
					// A failure while setting any glyph path is discarded on purpose, so a missing
					// image folder still lets the labels and limits below be applied.
					this.tlbElabora.GlyphPath = oApp.ChildImageDir + "\\elabora.gif";
					this.tlbZoom.GlyphPath = oApp.ChildImageDir + "\\zoom.gif";
					this.tlbIntegr.GlyphPath = oApp.ChildImageDir + "\\int.gif";
					this.tlbStrumenti.GlyphPath = oApp.ChildImageDir + "\\options.gif";
					this.tlbGuida.GlyphPath = oApp.ChildImageDir + "\\help.gif";
					this.tlbEsci.GlyphPath = oApp.ChildImageDir + "\\exit.gif";
				} catch (Exception exc0) {
					ProjectData.SetProjectError(exc0);
					ProjectData.ClearProjectError();
				}
				this.tlbMain.NTSSetToolTip();

				this.ckDtcomiva.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901295338000L, "Deroga a data comp. Iva"), "S", "N");
				this.ckTipork1.NTSSetParam(oMenu, oApp.Tr(ref oThis, 129207135472187500L, "Fattura/fattura di acconto"), "S", "N");
				this.ckTipork2.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901298926000L, "Nota di accredito/storno fattura"), "S", "N");
				this.ckTipork3.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901299082000L, "Avviso di parcella/notula"), "S", "N");
				this.ckTipork4.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901299706000L, "Nota di accredito"), "S", "N");
				this.ckTipork5.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901299394000L, "Corrispettivo emesso"), "S", "N");

				this.ckRielab.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901297990000L, "Contabilizza anche documenti gia' contabilizzati in precedenza"), "S", "N");
				this.ckContinc.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765910638686000L, "Contabilizza anche incassi e pagamenti associati"), "S", "N");

				this.edDtcomiva.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901295650000L, "Data competenza IVA"), true);
				this.edTipobf.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128765901295962000L, "Tipo bolla/fattura"), 283);
				// Both number bounds accept up to 9 digits in the range 0 to 999999999, which
				// matches the designer default of 999999999 for the upper bound. That default
				// therefore selects every number.
				this.edNumdocA.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901296118000L, "A numero documento"), "0", 9, decimal.Zero, new decimal(999999999L));
				this.edNumdocDa.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901296274000L, "Da numero documento"), "0", 9, decimal.Zero, new decimal(999999999L));
				this.edSeriedoc.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901296586000L, "Da serie documento"), CLN__STD.SerieMaxLen, false);
				this.edDatdocA.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901296742000L, "A data documento"), false);
				this.edDatdocDa.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901296898000L, "Da data documento"), false);
				// The year is limited to four digits between 1900 and 2099, the same span as the
				// designer's default date range of 01/01/1900 to 31/12/2099.
				this.edAnnodoc.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901297054000L, "Anno documenti da contabilizzare"), "0", 4, new decimal(1900L), new decimal(2099L));

				this.edDatreg.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128765901300174000L, "Data registrazione"), true);
				this.edEscomp.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128765901300330000L, "Esercizio di competenza"), 170);

				this.ckSerie.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128934184376473945L, "Solo serie"), "S", "N");

				NTSScriptExec("InitControls", oThis, null);
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
			InitControlsBeginEndInit(this, true);
		}

		/// <summary>
		/// Receives the events the entity raises while it works and shows status messages in
		/// lbStatus.
		/// </summary>
		public override void GestisciEventiEntity(object sender, ref NTSEventArgs e)
		{
			object oThis = this;
			try {
				//IMPORTANTE: SE NO VENGONO DUPLICATI GLI EVENTI DA SERVER REMOTO
				if ((!(this.IsMyThrowRemoteEvent()))) {
					return;
				}

				base.GestisciEventiEntity(sender, ref e);
				// Event types are matched on their first ten characters. Anything shorter than ten
				// characters after trimming is ignored, which also keeps Substring below from
				// running past the end. For example, "AGGIOLABEL" followed by any suffix updates
				// the label, while "AGGIO" alone is dropped.
				if (e.TipoEvento.Trim().Length < 10) {
					return;
				}
				string tevt = e.TipoEvento.Substring(0, 10);
				if (Operators.CompareString(tevt, "AGGIOLABEL", false) == 0) {
					this.lbStatus.Text = e.Message;
					// Refresh repaints the label at once, so each message can show while
					// processing is still running rather than only after control returns to the
					// message loop.
					this.lbStatus.Refresh();
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Runs after Init, so oMenu, oApp and oClePnfa are already set when the controls are
		/// configured here.
		/// </summary>
		public virtual void FRMPAPNPA_Load(object sender, EventArgs e)
		{
			object oThis = this;
			try {
				InitControls();
				// The handler is called directly to bring edDtcomiva into line with the checkbox's
				// starting state. With the box unchecked, the date editor starts disabled and
				// empty.
				ckDtcomiva_CheckedChanged(ckDtcomiva, null);

				this.lbStatus.Text = "";

				// These overwrite the designer defaults. For example, on a given day the year
				// field gets that year, and both document dates get that day in the short date
				// format of the current culture.
				this.edAnnodoc.Text = DateTime.Now.Year.ToString();
				this.edDatdocDa.Text = DateTime.Now.ToShortDateString();
				this.edDatdocA.Text = DateTime.Now.ToShortDateString();

				// As above, this calls the handler once so the series editor starts in the state
				// that matches ckSerie.
				ckSerie_CheckedChanged(ckSerie, null);

				// These two calls come after the hard-coded defaults above, so any value they
				// apply is applied on top of those defaults.
				GctlSetRoules();
				GctlApplicaDefaultValue(false);
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Runs once, on the first activation. It fills the fiscal year, stops the program when bit
		/// 128 of the company's supplementary module mask is set, and in batch mode runs the
		/// posting and closes the form.
		/// </summary>
		public virtual void FRMPAPNPA_ActivatedFirst(object sender, EventArgs e)
		{
			System.Data.DataTable dt = new System.Data.DataTable();
			object oThis = this;
			try {
				try {
					string xx = "";
					oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", ref xx, ref dt, "", "", "");
					// Reads the first row of the lookup. When the table is empty, Rows[0] throws,
					// the inner catch logs the error, and both the module check and the batch run
					// below are skipped.
					this.edEscomp.Text = CLN__STD.NTSCInt(dt.Rows[0]["tb_escomp"]).ToString();

					if ((oMenu.ModuliSupDittaDitt(DittaCorrente) & 128) != 0) {
						oApp.MsgBoxErr(oApp.Tr(ref oThis, 129648664104892578L, "Attenzione! Non è possibile usare il programma se è abilitato il modulo di Contabilità Analitica Estesa. Impossibile proseguire."));
						this.Close();
						return;
					}

					// The & operator evaluates both sides, so AvvioProgrammaParametri is trimmed
					// even outside batch mode. The batch path runs only when Batch is true and the
					// parameter string is not blank.
					if (oApp.Batch & !(Operators.CompareString(oApp.AvvioProgrammaParametri.Trim(), "", false) == 0)) {
						// Moving the form far off screen keeps it from appearing while the batch
						// run goes on. Elabora is then called directly, so oClePnfa's fields are
						// not copied from the form as tlbElabora_ItemClick copies them.
						this.Top = -10000;
						this.Left = -10000;
						Elabora();
						this.Close();
						return;
					}
				} catch (Exception exc) {
					ProjectData.SetProjectError(exc);
					Exception ex = exc;
					oThis = this;
					string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
					ProjectData.ClearProjectError();
				}
			} finally {
				if ((dt != null)) {
					// dt is created at the top of the method and is never null here; clearing it
					// drops the rows read for the fiscal year lookup.
					dt.Clear();
				}
			}
		}

		/// <summary>
		/// Only Ctrl+Alt+F5 without Shift does anything. It writes the current selection to
		/// BNPAPNPA.BUB in AscDir, one key=value line per parameter, and every other key
		/// combination passes through untouched.
		/// </summary>
		public virtual void FRMPAPNPA_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			Control ctl = null;
			string sTiporks = "";
			StreamWriter s = null;
			object oThis = this;
			try {
				if (e.KeyCode == System.Windows.Forms.Keys.F5 & e.Control & e.Alt & !e.Shift) {
					// Commits the control that still has focus, so a value typed but not yet
					// validated is included in the file.
					ValidaLastControl();

					if (!this.ckTipork1.Checked & !this.ckTipork2.Checked & !this.ckTipork3.Checked & !this.ckTipork4.Checked & !this.ckTipork5.Checked) {
						oApp.MsgBoxErr(oApp.Tr(ref oThis, 128768358175030000L, "Selezionare almeno un tipo di documento da elaborare"));
						return;
					}
					// The user must confirm before an existing file is replaced. Answering No
					// leaves the old file unchanged and writes nothing.
					if ((File.Exists(oApp.AscDir + "\\BNPAPNPA.BUB"))) {
						if ((oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(ref oThis, 128744957738192000L, "Esiste già un file con nome |" + oApp.AscDir + "\\BNPAPNPA.BUB|: sovrascriverlo?")) == DialogResult.No)) {
							return;
						}
					}
					// The false argument truncates the file, so the new content replaces the old
					// one rather than being appended to it.
					s = new StreamWriter(oApp.AscDir + "\\BNPAPNPA.BUB", false);

					if (this.ckTipork1.Checked) {
						sTiporks = sTiporks + "1;";
					}
					if (this.ckTipork2.Checked) {
						sTiporks = sTiporks + "2;";
					}
					if (this.ckTipork3.Checked) {
						sTiporks = sTiporks + "3;";
					}
					if (this.ckTipork4.Checked) {
						sTiporks = sTiporks + "4;";
					}
					if (this.ckTipork5.Checked) {
						sTiporks = sTiporks + "5;";
					}
					// Drops the trailing separator. For example, with types 1 and 3 checked,
					// "1;3;" becomes "1;3". An empty selection cannot reach this line because of
					// the check above.
					if (sTiporks.Length > 0) {
						sTiporks = sTiporks.Substring(0, sTiporks.Length - 1);
					}

					// The flags use two encodings: Int is written as S or N, while the checkbox
					// flags below are written as -1 or 0.
					s.WriteLine("Int=" + Interaction.IIf(this.tlbIntegr.Down, "S", "N"));
					s.WriteLine("escomp=" + this.edEscomp.Text);
					s.WriteLine("datreg=" + this.edDatreg.Text);
					s.WriteLine("tipork=" + sTiporks);
					s.WriteLine("ckDataIva=" + Interaction.IIf(this.ckDtcomiva.Checked, "-1", "0"));
					s.WriteLine("dativa=" + this.edDtcomiva.Text);
					s.WriteLine("ckNoAutoriz=0");
					s.WriteLine("annodoc=" + this.edAnnodoc.Text);
					s.WriteLine("dadata=" + this.edDatdocDa.Text);
					s.WriteLine("adata=" + this.edDatdocA.Text);
					// Without "Solo serie" the series range is written as a single space up to
					// "Z"; with it checked, both ends are the typed series, so only that series is
					// selected.
					s.WriteLine("daserie=" + Interaction.IIf(this.ckSerie.Checked, this.edSeriedoc.Text, " "));
					s.WriteLine("aserie=" + Interaction.IIf(this.ckSerie.Checked, this.edSeriedoc.Text, "Z"));
					s.WriteLine("danumero=" + this.edNumdocDa.Text);
					s.WriteLine("anumero=" + this.edNumdocA.Text);
					s.WriteLine("tipobf=" + this.edTipobf.Text);
					s.WriteLine("ckRielab=" + Interaction.IIf(this.ckRielab.Checked, "-1", "0"));
					s.WriteLine("ckIncassi=" + Interaction.IIf(this.ckContinc.Checked, "-1", "0"));

					// These keys are always written as 0, matching the false values that
					// tlbElabora_ItemClick gives the same entity fields.
					s.WriteLine("ckCa=0");
					s.WriteLine("ckContIncDDT=0");
					s.WriteLine("ckContCompensDDT=0");
					s.WriteLine("ckContCompensNoteAcc=0");
					s.WriteLine("bBnrepnco=0");

					s.WriteLine("prgParent=BNPAPNPA");

					s.Flush();
					// If a write throws, the catch logs the error and the finally block closes the
					// writer.
					s.Close();
					oApp.MsgBoxInfo(oApp.Tr(ref oThis, 128744371685129000L, "Creato file |" + oApp.AscDir + "\\BNPAPNPA.BUB| correttamente"));

					// Handled is set only after the file has been written; an early return or an
					// exception leaves the key unhandled.
					e.Handled = true;
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			} finally {
				// After a failed write the buffer still holds data, so Close throws again; it
				// releases the file all the same, and the error is already logged.
				try {
					if (s != null)
						s.Close();
				} catch (IOException) {
				}
			}
		}

		/// <summary>
		/// Copies every criterion from the form into oClePnfa's fields and then calls Elabora. The
		/// entity reads its inputs from these fields, so each one must be assigned before the call.
		/// </summary>
		public virtual void tlbElabora_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			string sTiporks = "";
			object oThis = this;
			try {
				ValidaLastControl();

				if (this.ckTipork1.Checked)
					sTiporks += "1;";
				if (this.ckTipork2.Checked)
					sTiporks += "2;";
				if (this.ckTipork3.Checked)
					sTiporks += "3;";
				if (this.ckTipork4.Checked)
					sTiporks += "4;";
				if (this.ckTipork5.Checked)
					sTiporks += "5;";
				// The type list is built as in the key handler; for example, types 2 and 5 give
				// "2;5". When no type is checked, the list stays an empty string and is passed on
				// unchanged, because this path does not check the selection.
				if (sTiporks.Length > 0)
					sTiporks = sTiporks.Substring(0, sTiporks.Length - 1);

				oClePnfa.bInt = this.tlbIntegr.Down;
				oClePnfa.nEscomp = CLN__STD.NTSCInt(this.edEscomp.Text);
				oClePnfa.strDatregForm = this.edDatreg.Text;
				oClePnfa.strTiporks = sTiporks;
				oClePnfa.bDerogaIva = this.ckDtcomiva.Checked;
				oClePnfa.strDtcomivaForm = this.edDtcomiva.Text;
				oClePnfa.bAutorizzato = false;
				oClePnfa.nAnnoDoc = CLN__STD.NTSCInt(this.edAnnodoc.Text);
				oClePnfa.strDatdocDa = this.edDatdocDa.Text;
				oClePnfa.strDatdocA = this.edDatdocA.Text;
				oClePnfa.strSeriedocDa = Interaction.IIf(this.ckSerie.Checked, this.edSeriedoc.Text, " ").ToString();
				// Without "Solo serie", the upper end of the series range is "Z" padded with Z to
				// CLN__STD.SerieMaxLen characters. If that length were 3, the range would run from
				// " " to "ZZZ".
				oClePnfa.strSeriedocA = Interaction.IIf(this.ckSerie.Checked, this.edSeriedoc.Text, "Z".PadLeft(CLN__STD.SerieMaxLen, 'Z')).ToString();
				oClePnfa.lNumdocDa = CLN__STD.NTSCInt(this.edNumdocDa.Text);
				oClePnfa.lNumdocA = CLN__STD.NTSCInt(this.edNumdocA.Text);
				oClePnfa.nTipobf = CLN__STD.NTSCInt(this.edTipobf.Text);
				oClePnfa.bRielab = this.ckRielab.Checked;
				oClePnfa.bIncassi = this.ckContinc.Checked;

				oClePnfa.bCa = false;
				oClePnfa.bContIncDDT = false;
				oClePnfa.bContCompensDDT = false;
				oClePnfa.bContCompensNoteAcc = false;
				oClePnfa.bBnrepnco = false;
				oClePnfa.strPrgParent = "BNPAPNPA";

				Elabora();
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void tlbZoom_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			object oThis = this;
			try {
				// Nothing happens unless a control that supports zoom can be found.
				Control ctl = NTSFindControlForZoom();
				if (ctl == null) {
					return;
				}
				CLE__PATB ptcTabe = new CLE__PATB();
				NTSCallStandardZoom();
			} catch (Exception exc) {
				ProjectData.SetProjectError(exc);
				string argstrMsgError = CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void tlbVislog_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			object oThis = this;
			try {
				// LogFileName comes from the entity, so this needs Init to have succeeded. When
				// the file is missing, its name is shown in the error message.
				if (File.Exists(oClePnfa.LogFileName)) {
					NTSProcessStart("notepad", oClePnfa.LogFileName);
				} else {
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128765681106560000L, "File di log '|" + oClePnfa.LogFileName + "| non trovato."));
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void tlbGuida_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// The help key press is simulated, so help is handled by whatever responds to F1 on
			// this form.
			System.Windows.Forms.SendKeys.Send("{F1}");
		}

		public virtual void tlbEsci_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// Called directly from FRMPAPNPA_Load with null event arguments, and the handler does not
		/// read them. Checking the box enables the VAT date and resets it to today. Unchecking
		/// disables it and clears it, so a date typed earlier is lost.
		/// </summary>
		public virtual void ckDtcomiva_CheckedChanged(System.Object sender, EventArgs e)
		{
			object oThis = this;
			try {
				this.edDtcomiva.Enabled = this.ckDtcomiva.Checked;
				if (this.edDtcomiva.Enabled) {
					this.edDtcomiva.Text = DateTime.Now.ToShortDateString();
				} else {
					this.edDtcomiva.Text = "";
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// If the entity rejects the value, the field goes back to its previous value and the
		/// description label keeps its old text. If the entity accepts it, the label shows the
		/// description the entity returns.
		/// </summary>
		public virtual void edEscomp_Validated(object sender, System.EventArgs e)
		{
			string sDescr = "";
			object oThis = this;

			try {
				// The handler is attached while the controls are built, before Init has created
				// the entity, so any validation that fires before then is ignored.
				if (oClePnfa == null) {
					return;
				}

				if (!oClePnfa.edEscomp_Validated(CLN__STD.NTSCInt(this.edEscomp.Text), ref sDescr)) {
					this.edEscomp.Text = CLN__STD.NTSCStr(this.edEscomp.OldEditValue);
				} else {
					this.lbEscomp.Text = sDescr;
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Works the same way as edEscomp_Validated: a rejected type reverts to the old value, and
		/// an accepted one shows its description in lbTipobf.
		/// </summary>
		public virtual void edTipobf_Validated(object sender, EventArgs e)
		{
			string descrizione = "";
			object oThis = this;

			try {
				if (oClePnfa == null) {
					return;
				}

				if (!oClePnfa.edTipobf_Validated(CLN__STD.NTSCInt(this.edTipobf.Text), ref descrizione)) {
					this.edTipobf.Text = CLN__STD.NTSCStr(this.edTipobf.OldEditValue);
				} else {
					this.lbTipobf.Text = descrizione;
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Also called once from FRMPAPNPA_Load to set the starting state. When unchecked, the
		/// series is reset to a single space, the same value that is used as the lower end of the
		/// full range.
		/// </summary>
		public virtual void ckSerie_CheckedChanged(object sender, EventArgs e)
		{
			object oThis = this;
			try {
				if (this.ckSerie.Checked) {
					this.GctlSetVisEnab(this.edSeriedoc, false);
				} else {
					this.edSeriedoc.Enabled = false;
					this.edSeriedoc.Text = " ";
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		/// <summary>
		/// Passes the typed series to CLN__STD.TestSerieMaxLen and writes the result back only when
		/// it differs from the text, so an unchanged value is not assigned again.
		/// </summary>
		public virtual void edSeriedoc_Validated(object sender, EventArgs e)
		{
			string sVal = "";
			object oThis = this;
			try {
				sVal = CLN__STD.TestSerieMaxLen(this.edSeriedoc.Text, false);
				if (Operators.CompareString(sVal, this.edSeriedoc.Text, false) != 0)
					this.edSeriedoc.Text = sVal;

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// Runs the entity's posting with a wait cursor and returns true only when no exception
		/// escaped. Its callers are tlbElabora_ItemClick and the batch path, and a false result is
		/// not acted on by either caller.
		/// </summary>
		public virtual bool Elabora()
		{
			bool result = false;
			object oThis = this;
			try {
				Cursor = Cursors.WaitCursor;
				oClePnfa.Elabora();
				// The cursor is restored before the message boxes, so they do not appear under a
				// wait cursor.
				Cursor = Cursors.Default;
				oApp.MsgBoxInfo(oApp.Tr(ref oThis, 127939835583750000L, "Contabilizzazione documenti terminata."));
				// When the entity reports that it logged messages, the user is asked whether to
				// open the log, with Yes as the default button.
				if (oClePnfa.LogError) {
					oThis = this;
					if (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(ref oThis, 127940796626250000L, "Esistono dei messaggi nel file di log del programma. Visualizzare il file?")) == DialogResult.Yes)
						NTSProcessStart("notepad", oClePnfa.LogFileName);
				}

				result = true;
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			} finally {
				// Runs on success and on failure alike, so the last status message from the entity
				// is cleared and the cursor is always restored.
				lbStatus.Text = "";
				Cursor = Cursors.Default;
			}
			return result;
		}

		/// <summary>
		/// Writes BNNPIENP.BUB in AscDir with the chosen document types as text codes and the
		/// current company. Only administrators can use it, and like the key handler it asks before
		/// replacing an existing file.
		/// </summary>
		public virtual void tlbGeneraBub_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			Control ctl = null;
			string sTiporks = "";
			StreamWriter s = null;
			object oThis = this;
			try {
				if (!(CLN__STD.UserIsAdmin(oApp.User.Gruppo))) {
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 130923158998768340L, "Funzionalità abilitata solo per utenti amministratori"));
					return;
				}

				ValidaLastControl();

				if (!this.ckTipork1.Checked & !this.ckTipork2.Checked & !this.ckTipork3.Checked & !this.ckTipork4.Checked & !this.ckTipork5.Checked) {
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 130923158930833181L, "Selezionare almeno un tipo di dato da elaborare"));
					return;
				}
				if ((File.Exists(oApp.AscDir + "\\BNNPIENP.BUB"))) {
					if ((oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(ref oThis, 130923158837416636L, "Esiste già un file con nome |" + oApp.AscDir + "\\BNNPIENP.BUB|: sovrascriverlo?")) == DialogResult.No)) {
						return;
					}
				}
				s = new StreamWriter(oApp.AscDir + "\\BNNPIENP.BUB", false);
				if (this.ckTipork1.Checked)
					sTiporks = sTiporks + "FATT;";
				if (this.ckTipork2.Checked)
					sTiporks = sTiporks + "NACC;";
				if (this.ckTipork3.Checked)
					sTiporks = sTiporks + "PARC.;";
				if (this.ckTipork4.Checked)
					sTiporks = sTiporks + "NCRED;";
				if (this.ckTipork5.Checked)
					sTiporks = sTiporks + "CORR;";
				// For example, with types 1 and 3 checked, the list reads "FATT;PARC.;", which
				// becomes "FATT;PARC." once the trailing separator is dropped.
				if (sTiporks.Length > 0)
					sTiporks = sTiporks.Substring(0, sTiporks.Length - 1);

				s.WriteLine("tipork=" + sTiporks);
				// The company code is written so that the file also records which company the
				// settings apply to.
				s.WriteLine("ditta=" + DittaCorrente);
				s.Flush();
				s.Close();
				oApp.MsgBoxInfo(oApp.Tr(ref oThis, 130923160567564359L, "Creato file |" + oApp.AscDir + "\\BNNPIENP.BUB| correttamente"));

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				oThis = this;
				string argstrMsgError = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			} finally {
				// After a failed write the buffer still holds data, so Close throws again; it
				// releases the file all the same, and the error is already logged.
				try {
					if (s != null)
						s.Close();
				} catch (IOException) {
				}
			}
		}
	}
}
