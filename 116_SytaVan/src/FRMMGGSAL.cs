/*
 * Edits the ARTLIF rows of one article and phase in a grid, through a CLEMGGSAL entity that Init
 * loads and initialises. After Load the grid is hidden. Nuovo or Apri opens a modal FRMMGCOAF
 * dialog that shares the entity and reads the chosen article and phase. The entity then fills
 * dsGsal, which dcGsal binds to the grid. Grid visibility serves as the "data loaded" flag for the
 * toolbar handlers and ChiudiDs. Leaving or replacing the current rows first calls Salva, and a
 * false result stops that action. Caught errors are logged through CLN__STD.GestError or silently
 * cleared, never rethrown.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using System.ComponentModel;
using DevExpress.XtraBars;
using DevExpress.XtraGrid.Views.Base;
using SytaVan;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace SytaVan
{
	public class FRMMGGSAL : FRM__CHIL
	{
		/// <summary>
		/// These six fields are fixed where they are declared and are only exposed through
		/// getter-only properties, so nothing in this class can change them after construction.
		/// </summary>
		private int Moduli_P = 32;
		
		public int Moduli
		{
			get
			{
				return Moduli_P;
			}
		}
		
		private int ModuliExt_P = 4096;
		
		public int ModuliExt
		{
			get
			{
				return ModuliExt_P;
			}
		}
		
		private int ModuliSup_P = 0;
		
		public int ModuliSup
		{
			get
			{
				return ModuliSup_P;
			}
		}
		
		private int ModuliSupExt_P = 0;
		
		public int ModuliSupExt
		{
			get
			{
				return ModuliSupExt_P;
			}
		}
		
		private int ModuliPtn_P = 0;
		
		public int ModuliPtn
		{
			get
			{
				return ModuliPtn_P;
			}
		}
		
		private int ModuliPtnExt_P = 0;
		
		public int ModuliPtnExt
		{
			get
			{
				return ModuliPtnExt_P;
			}
		}
		
		/// <summary>
		/// Entity that loads, saves and restores the rows. Init creates it, the FRMMGCOAF dialog
		/// receives it by reference through InitEntity, and Nuovo and Apri use it to fill dsGsal.
		/// </summary>
		public CLEMGGSAL oCleGsal;
		/// <summary>
		/// Parameters handed to Init, kept for the lifetime of the form.
		/// </summary>
		public CLE__CLDP oCallParams = null;
		/// <summary>
		/// Stays null until the entity's Nuovo or Apri assigns it through its ref parameter, so any
		/// code that touches it before the first load is working with no data set.
		/// </summary>
		public System.Data.DataSet dsGsal;
		/// <summary>
		/// Created with the form and reused for every load. Its DataSource is switched to the
		/// ARTLIF table, and its Position and Filter identify the row that Ripristina acts on.
		/// </summary>
		public System.Windows.Forms.BindingSource dcGsal = new System.Windows.Forms.BindingSource();
		
		/// <summary>
		/// Article code and phase last chosen in the FRMMGCOAF dialog, stored before the entity
		/// call so they survive after the dialog is disposed.
		/// </summary>
		public string strCodart;
		public int nFase;
		
		[AccessedThroughProperty("NtsBarManager1")]
		private NTSBarManager _NtsBarManager1;
		public virtual NTSBarManager NtsBarManager1
		{
			[DebuggerNonUserCode]
			get
			{
				return _NtsBarManager1;
			}
			
			// Synchronized on an instance setter takes a lock on the form object, so concurrent
			// assignments of the control are serialised; reading through the getter takes no lock.
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_NtsBarManager1 = value;
			}
		}
		
		[AccessedThroughProperty("barDockControlTop")]
		private DevExpress.XtraBars.BarDockControl _barDockControlTop;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlTop
		{
			[DebuggerNonUserCode]
			get
			{
				return _barDockControlTop;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_barDockControlTop = value;
			}
		}
		
		[AccessedThroughProperty("barDockControlBottom")]
		private DevExpress.XtraBars.BarDockControl _barDockControlBottom;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom
		{
			[DebuggerNonUserCode]
			get
			{
				return _barDockControlBottom;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_barDockControlBottom = value;
			}
		}
		
		[AccessedThroughProperty("barDockControlLeft")]
		private DevExpress.XtraBars.BarDockControl _barDockControlLeft;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft
		{
			[DebuggerNonUserCode]
			get
			{
				return _barDockControlLeft;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_barDockControlLeft = value;
			}
		}
		
		[AccessedThroughProperty("barDockControlRight")]
		private DevExpress.XtraBars.BarDockControl _barDockControlRight;
		public virtual DevExpress.XtraBars.BarDockControl barDockControlRight
		{
			[DebuggerNonUserCode]
			get
			{
				return _barDockControlRight;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_barDockControlRight = value;
			}
		}
		
		[AccessedThroughProperty("tlbMain")]
		private NTSBar _tlbMain;
		public virtual NTSBar tlbMain
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbMain;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_tlbMain = value;
			}
		}
		
		[AccessedThroughProperty("tlbNuovo")]
		private NTSBarButtonItem _tlbNuovo;
		/// <summary>
		/// The setter moves the ItemClick subscription from the old button to the new one. When
		/// InitializeComponent assigns the button, tlbNuovo_ItemClick is wired automatically.
		/// Setting null only detaches the handler. The other toolbar properties below follow the
		/// same pattern with their own handlers.
		/// </summary>
		public virtual NTSBarButtonItem tlbNuovo
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbNuovo;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbNuovo.ItemClick
				if (_tlbNuovo != null)
				{
					_tlbNuovo.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbNuovo_ItemClick);
				}
				
				_tlbNuovo = value;
				// Handles tlbNuovo.ItemClick
				if (_tlbNuovo != null)
				{
					_tlbNuovo.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbNuovo_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbApri")]
		private NTSBarButtonItem _tlbApri;
		public virtual NTSBarButtonItem tlbApri
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbApri;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbApri.ItemClick
				if (_tlbApri != null)
				{
					_tlbApri.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbApri_ItemClick);
				}
				
				_tlbApri = value;
				// Handles tlbApri.ItemClick
				if (_tlbApri != null)
				{
					_tlbApri.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbApri_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbSalva")]
		private NTSBarButtonItem _tlbSalva;
		public virtual NTSBarButtonItem tlbSalva
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbSalva;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbSalva.ItemClick
				if (_tlbSalva != null)
				{
					_tlbSalva.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbSalva_ItemClick);
				}
				
				_tlbSalva = value;
				// Handles tlbSalva.ItemClick
				if (_tlbSalva != null)
				{
					_tlbSalva.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbSalva_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbRipristina")]
		private NTSBarButtonItem _tlbRipristina;
		public virtual NTSBarButtonItem tlbRipristina
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbRipristina;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbRipristina.ItemClick
				if (_tlbRipristina != null)
				{
					_tlbRipristina.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbRipristina_ItemClick);
				}
				
				_tlbRipristina = value;
				// Handles tlbRipristina.ItemClick
				if (_tlbRipristina != null)
				{
					_tlbRipristina.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbRipristina_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbCancella")]
		private NTSBarButtonItem _tlbCancella;
		public virtual NTSBarButtonItem tlbCancella
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbCancella;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbCancella.ItemClick
				if (_tlbCancella != null)
				{
					_tlbCancella.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbCancella_ItemClick);
				}
				
				_tlbCancella = value;
				// Handles tlbCancella.ItemClick
				if (_tlbCancella != null)
				{
					_tlbCancella.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbCancella_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbPrimo")]
		private NTSBarButtonItem _tlbPrimo;
		public virtual NTSBarButtonItem tlbPrimo
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbPrimo;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbPrimo.ItemClick
				if (_tlbPrimo != null)
				{
					_tlbPrimo.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbPrimo_ItemClick);
				}
				
				_tlbPrimo = value;
				// Handles tlbPrimo.ItemClick
				if (_tlbPrimo != null)
				{
					_tlbPrimo.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbPrimo_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbPrecedente")]
		private NTSBarButtonItem _tlbPrecedente;
		public virtual NTSBarButtonItem tlbPrecedente
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbPrecedente;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbPrecedente.ItemClick
				if (_tlbPrecedente != null)
				{
					_tlbPrecedente.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbPrecedente_ItemClick);
				}
				
				_tlbPrecedente = value;
				// Handles tlbPrecedente.ItemClick
				if (_tlbPrecedente != null)
				{
					_tlbPrecedente.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbPrecedente_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbSuccessivo")]
		private NTSBarButtonItem _tlbSuccessivo;
		public virtual NTSBarButtonItem tlbSuccessivo
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbSuccessivo;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbSuccessivo.ItemClick
				if (_tlbSuccessivo != null)
				{
					_tlbSuccessivo.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbSuccessivo_ItemClick);
				}
				
				_tlbSuccessivo = value;
				// Handles tlbSuccessivo.ItemClick
				if (_tlbSuccessivo != null)
				{
					_tlbSuccessivo.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbSuccessivo_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbUltimo")]
		private NTSBarButtonItem _tlbUltimo;
		public virtual NTSBarButtonItem tlbUltimo
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbUltimo;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbUltimo.ItemClick
				if (_tlbUltimo != null)
				{
					_tlbUltimo.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbUltimo_ItemClick);
				}
				
				_tlbUltimo = value;
				// Handles tlbUltimo.ItemClick
				if (_tlbUltimo != null)
				{
					_tlbUltimo.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbUltimo_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbGuida")]
		private NTSBarButtonItem _tlbGuida;
		public virtual NTSBarButtonItem tlbGuida
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbGuida;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbGuida.ItemClick
				if (_tlbGuida != null)
				{
					_tlbGuida.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbGuida_ItemClick);
				}
				
				_tlbGuida = value;
				// Handles tlbGuida.ItemClick
				if (_tlbGuida != null)
				{
					_tlbGuida.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbGuida_ItemClick);
				}
				
			}
		}
		
		[AccessedThroughProperty("tlbEsci")]
		private NTSBarButtonItem _tlbEsci;
		public virtual NTSBarButtonItem tlbEsci
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbEsci;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbEsci.ItemClick
				if (_tlbEsci != null)
				{
					_tlbEsci.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbEsci_ItemClick);
				}
				
				_tlbEsci = value;
				// Handles tlbEsci.ItemClick
				if (_tlbEsci != null)
				{
					_tlbEsci.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbEsci_ItemClick);
				}
				
			}
		}
		
		
		[AccessedThroughProperty("grGsal")]
		private NTSGrid _grGsal;
		
		[AccessedThroughProperty("grvGsal")]
		private NTSGridView _grvGsal;
		public virtual NTSGrid grGsal
		{
			[DebuggerNonUserCode]
			get
			{
				return _grGsal;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_grGsal = value;
			}
		}
		/// <summary>
		/// Both view events are moved together on assignment. If a new view replaced this one and
		/// only one event were re-hooked, focus tracking or the save check would no longer run.
		/// </summary>
		public virtual NTSGridView grvGsal
		{
			[DebuggerNonUserCode]
			get
			{
				return _grvGsal;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles grvGsal.FocusedRowChanged
				if (_grvGsal != null)
				{
					_grvGsal.NTSFocusedRowChanged -= new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(grvGsal_NTSFocusedRowChanged);
					_grvGsal.NTSBeforeRowUpdate -= new DevExpress.XtraGrid.Views.Base.RowAllowEventHandler(grvGsal_NTSBeforeRowUpdate);
				}
				
				_grvGsal = value;
				// Handles grvGsal.FocusedRowChanged
				if (_grvGsal != null)
				{
					_grvGsal.NTSFocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(grvGsal_NTSFocusedRowChanged);
					_grvGsal.NTSBeforeRowUpdate += new DevExpress.XtraGrid.Views.Base.RowAllowEventHandler(grvGsal_NTSBeforeRowUpdate);
				}
				
			}
		}
		
		[AccessedThroughProperty("al_anno")]
		private NTSGridColumn _al_anno;
		
		[AccessedThroughProperty("xx_anno")]
		private NTSGridColumn _xx_anno;
		
		[AccessedThroughProperty("al_esist")]
		private NTSGridColumn _al_esist;
		
		[AccessedThroughProperty("al_valore")]
		private NTSGridColumn _al_valore;
		
		[AccessedThroughProperty("al_qtadelta")]
		private NTSGridColumn _al_qtadelta;
		
		[AccessedThroughProperty("al_valdelta")]
		private NTSGridColumn _al_valdelta;
		
		[AccessedThroughProperty("al_tipval")]
		private NTSGridColumn _al_tipval;
		
		[AccessedThroughProperty("GridColumn17")]
		private NTSGridColumn _GridColumn17;
		
		[AccessedThroughProperty("xx_tipval")]
		private NTSGridColumn _xx_tipval;
		public virtual NTSGridColumn al_anno
		{
			[DebuggerNonUserCode]
			get
			{
				return _al_anno;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_al_anno = value;
			}
		}
		public virtual NTSGridColumn xx_anno
		{
			[DebuggerNonUserCode]
			get
			{
				return _xx_anno;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_xx_anno = value;
			}
		}
		public virtual NTSGridColumn al_esist
		{
			[DebuggerNonUserCode]
			get
			{
				return _al_esist;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_al_esist = value;
			}
		}
		public virtual NTSGridColumn al_valore
		{
			[DebuggerNonUserCode]
			get
			{
				return _al_valore;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_al_valore = value;
			}
		}
		public virtual NTSGridColumn al_qtadelta
		{
			[DebuggerNonUserCode]
			get
			{
				return _al_qtadelta;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_al_qtadelta = value;
			}
		}
		public virtual NTSGridColumn al_valdelta
		{
			[DebuggerNonUserCode]
			get
			{
				return _al_valdelta;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_al_valdelta = value;
			}
		}
		public virtual NTSGridColumn al_tipval
		{
			[DebuggerNonUserCode]
			get
			{
				return _al_tipval;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_al_tipval = value;
			}
		}
		public virtual NTSGridColumn GridColumn17
		{
			[DebuggerNonUserCode]
			get
			{
				return _GridColumn17;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_GridColumn17 = value;
			}
		}
		public virtual NTSGridColumn xx_tipval
		{
			[DebuggerNonUserCode]
			get
			{
				return _xx_tipval;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				_xx_tipval = value;
			}
		}
		
		
		[AccessedThroughProperty("tlbZoom")]
		private NTSBarButtonItem _tlbZoom;
		public virtual NTSBarButtonItem tlbZoom
		{
			[DebuggerNonUserCode]
			get
			{
				return _tlbZoom;
			}
			
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Handles tlbZoom.ItemClick
				if (_tlbZoom != null)
				{
					_tlbZoom.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(tlbZoom_ItemClick);
				}
				
				_tlbZoom = value;
				// Handles tlbZoom.ItemClick
				if (_tlbZoom != null)
				{
					_tlbZoom.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(tlbZoom_ItemClick);
				}
				
			}
		}
		
		/// <summary>
		/// Disposed in Dispose only when it is non-null.
		/// </summary>
		private System.ComponentModel.IContainer components;
		
		/// <summary>
		/// Each constructed form adds a WeakReference to itself to this static list shared by all
		/// instances, so the list does not keep closed forms alive, but its entries are never
		/// removed here.
		/// </summary>
		private static ArrayList __ENCList = new ArrayList();
		
		/// <summary>
		/// Only hooks the form's lifecycle events. Init must be called separately before the form
		/// is shown, because Load, InitControls and every handler use oApp, oMenu and oCleGsal,
		/// which only Init assigns.
		/// </summary>
		[DebuggerNonUserCode]
		public FRMMGGSAL() : base()
		{
			this.Load += new System.EventHandler(FRMMGGSAL_Load);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(FRMMGGSAL_FormClosed);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(FRMMGGSAL_FormClosing);
			
			__ENCList.Add(new WeakReference(this));
		}
		
		
		/// <summary>
		/// components is released only on an explicit dispose (disposing true). The finaliser path
		/// skips it and leaves everything else to the base class.
		/// </summary>
		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			
			if (disposing && components != null)
			{
				components.Dispose();
			}
			
			base.Dispose(disposing);
			
		}
		
		
		/// <summary>
		/// The order matters: menu and application objects first, then the company, then the
		/// controls, then the entity. The entity is subscribed to RemoteEvent before its own Init
		/// runs. A false result means either the entity DLL could not be created (after a message
		/// box) or the entity's Init failed, and the caller should not show the form.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;
			
			
			// An empty Ditta argument, which is also the default, falls back to the application's
			// current company. Any other value selects that company for this window only.
			if (string.Compare(Ditta, "", false) == 0)
			{
				DittaCorrente = oApp.Ditta;
			}
			else
			{
				DittaCorrente = Ditta;
			}
			
			GctlTipoDoc = "";
			
			InitializeComponent();
			// Freezes the designer client size (682x301 plus borders) as the smallest size the
			// user can shrink the window to; this must follow InitializeComponent, which sets that
			// size.
			MinimumSize = Size;
			
			object _o;
			string strErrorLoading = "";
			
			_o = null;
			// The entity is created by name from the server or network directory. On failure
			// strErrorLoading carries the reason, which is shown between "|" markers in the error
			// box.
			if (CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGGSAL", "BEMGGSAL", ref _o, ref strErrorLoading, false, "", ""))
			{
				oCleGsal = (CLEMGGSAL) _o;
			}
			else
			{
				object oMe = this;
				oApp.MsgBoxErr(oApp.Tr(ref oMe, 128559147261038798L, "ERRORE in fase di creazione Entity:" + "\r\n" + "|" + strErrorLoading + "|"));
				return false;
			}
			
			// Decides whether the entity runs remotely and fills strRemoteServer and
			// strRemotePort, which are then handed to the entity's Init below.
			bRemoting = Menu.Remoting("BNMGGSAL", ref strRemoteServer, ref strRemotePort);
			
			// Subscribing before oCleGsal.Init means events the entity raises during its
			// initialisation already reach GestisciEventiEntity.
			oCleGsal.RemoteEvent += new NTSEventHandler(GestisciEventiEntity);
			
			INT__SCRIPT oScr = this.oScript; // a property: C# passes only variables ByRef
			if (!oCleGsal.Init(ref oApp, ref oScr, ref oMenu.oCleComm, "ARTLIF", bRemoting, strRemoteServer, strRemotePort))
			{
				return false;
			}
			
			return true;
			
		}
		
		
		/// <summary>
		/// Configures the toolbar images and the grid columns. The block is bracketed by
		/// InitControlsBeginEndInit(false) and (true). Because the catch swallows every error, the
		/// closing call still runs even if a column setup throws part-way.
		/// </summary>
		public virtual void InitControls()
		{
			this.InitControlsBeginEndInit(this, false);
			try
			{
				// If one GlyphPath assignment throws, the remaining assignments in this block are
				// skipped, for example a failure on the Salva image leaves Ripristina through Esci
				// without their paths. Tooltips and grid setup still continue because the
				// exception is cleared here.
				try
				{
					tlbNuovo.GlyphPath = oApp.ChildImageDir + "\\new.gif";
					tlbApri.GlyphPath = oApp.ChildImageDir + "\\open.gif";
					tlbSalva.GlyphPath = oApp.ChildImageDir + "\\recagg.gif";
					tlbRipristina.GlyphPath = oApp.ChildImageDir + "\\recrestore.gif";
					tlbZoom.GlyphPath = oApp.ChildImageDir + "\\zoom.gif";
					tlbCancella.GlyphPath = oApp.ChildImageDir + "\\recdelete.gif";
					tlbGuida.GlyphPath = oApp.ChildImageDir + "\\help.gif";
					tlbEsci.GlyphPath = oApp.ChildImageDir + "\\exit.gif";
				}
				catch (Exception tmpException)
				{
					Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(tmpException);
					// Resume Next
					Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
				}
				
				tlbMain.NTSSetToolTip();
				
				object oMe = this;
				// Each caption passes through oApp.Tr with a numeric key and a default Italian
				// text before it reaches the grid or column.
				grvGsal.NTSSetParam(this.oMenu, oApp.Tr(ref oMe, 128559189446424977L, "Griglia Storico LIFO"));
				
				// The anno and tipval columns use the table-linked variants, NUMTabe and STRTabe,
				// with their own numeric table arguments. The xx_ columns get plain string setup
				// with the final true argument.
				al_anno.NTSSetParamNUMTabe(this.oMenu, oApp.Tr(ref oMe, 128559189818451465L, "Esercizio"), 170);
				xx_anno.NTSSetParamSTR(this.oMenu, oApp.Tr(ref oMe, 128559192074985081L, "Descrizione esercizio"), 30, true);
				// The four numeric columns share one pair of decimal bounds built from identical
				// parts, the first with the sign flag set and the second without, so each range is
				// symmetric around zero. Quantities use the "0.000" format and values use "0.00".
				al_esist.NTSSetParamNUM(this.oMenu, oApp.Tr(ref oMe, 128559192096547305L, "Esistenza"), "0.000", 13, new decimal(1316134911, 2328, 0, true, 0), new decimal(1316134911, 2328, 0, false, 0));
				al_valore.NTSSetParamNUM(this.oMenu, oApp.Tr(ref oMe, 128559192523104345L, "Valore esistenza"), "0.00", 13, new decimal(1316134911, 2328, 0, true, 0), new decimal(1316134911, 2328, 0, false, 0));
				al_qtadelta.NTSSetParamNUM(this.oMenu, oApp.Tr(ref oMe, 128559192879974777L, "Quantità delta"), "0.000", 13, new decimal(1316134911, 2328, 0, true, 0), new decimal(1316134911, 2328, 0, false, 0));
				al_valdelta.NTSSetParamNUM(this.oMenu, oApp.Tr(ref oMe, 128559193034191553L, "Valore delta"), "0.00", 13, new decimal(1316134911, 2328, 0, true, 0), new decimal(1316134911, 2328, 0, false, 0));

				al_tipval.NTSSetParamSTRTabe(this.oMenu, oApp.Tr(ref oMe, 128980846308560025L, "Valorizzazione"), 193, false);
				xx_tipval.NTSSetParamSTR(this.oMenu, oApp.Tr(ref oMe, 128980846551528775L, "Descrizione valorizzazione"), 50, true);

				al_tipval.NTSSetRichiesto();

				// Runs after every column is configured, so any script hooked to InitControls sees
				// the finished grid setup.
				NTSScriptExec("InitControls", oMe, null);
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				object oMe = this;
				string strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			this.InitControlsBeginEndInit(this, true);
			
		}
		
		
		/// <summary>
		/// Builds the toolbar and grid. Toolbar links are ordered differently from the item list:
		/// Zoom follows Apri, and new groups begin at Salva, Primo and Guida. Shortcuts are F2 new,
		/// F3 open, F5 zoom, F9 save, F8 restore, F4 delete, and Ctrl+P/R/S/U for first, previous,
		/// next and last. Item Id 5 is not assigned, and MaxItemId 13 is one above the highest id.
		/// The grid shows a new-item row at the bottom, disables sorting and filtering on every
		/// column, and keeps xx_anno read-only. The grid is added before the dock controls so they
		/// dock first and the grid fills what remains.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRMMGGSAL));
			this.NtsBarManager1 = new SytaVan.NTSBarManager();
			this.tlbMain = new SytaVan.NTSBar();
			this.tlbNuovo = new SytaVan.NTSBarButtonItem();
			this.tlbApri = new SytaVan.NTSBarButtonItem();
			this.tlbSalva = new SytaVan.NTSBarButtonItem();
			this.tlbRipristina = new SytaVan.NTSBarButtonItem();
			this.tlbCancella = new SytaVan.NTSBarButtonItem();
			this.tlbPrimo = new SytaVan.NTSBarButtonItem();
			this.tlbPrecedente = new SytaVan.NTSBarButtonItem();
			this.tlbSuccessivo = new SytaVan.NTSBarButtonItem();
			this.tlbUltimo = new SytaVan.NTSBarButtonItem();
			this.tlbGuida = new SytaVan.NTSBarButtonItem();
			this.tlbEsci = new SytaVan.NTSBarButtonItem();
			this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
			this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
			this.grGsal = new SytaVan.NTSGrid();
			this.grvGsal = new SytaVan.NTSGridView();
			this.al_anno = new SytaVan.NTSGridColumn();
			this.xx_anno = new SytaVan.NTSGridColumn();
			this.al_esist = new SytaVan.NTSGridColumn();
			this.al_valore = new SytaVan.NTSGridColumn();
			this.al_qtadelta = new SytaVan.NTSGridColumn();
			this.al_valdelta = new SytaVan.NTSGridColumn();
			this.al_tipval = new SytaVan.NTSGridColumn();
			this.xx_tipval = new SytaVan.NTSGridColumn();
			this.tlbZoom = new SytaVan.NTSBarButtonItem();
			((System.ComponentModel.ISupportInitialize)(this.NtsBarManager1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grGsal)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grvGsal)).BeginInit();
			this.SuspendLayout();
			// 
			// frmPopup
			// 
			this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info;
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
            this.tlbNuovo,
            this.tlbApri,
            this.tlbSalva,
            this.tlbRipristina,
            this.tlbCancella,
            this.tlbPrimo,
            this.tlbPrecedente,
            this.tlbSuccessivo,
            this.tlbUltimo,
            this.tlbGuida,
            this.tlbEsci,
            this.tlbZoom});
			this.NtsBarManager1.MaxItemId = 13;
			// 
			// tlbMain
			// 
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbNuovo),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbApri),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbZoom),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbSalva, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbRipristina),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbCancella),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbPrimo, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbPrecedente),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbSuccessivo),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbUltimo),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci)});
			this.tlbMain.OptionsBar.AllowQuickCustomization = false;
			this.tlbMain.OptionsBar.DisableClose = true;
			this.tlbMain.OptionsBar.DrawDragBorder = false;
			this.tlbMain.OptionsBar.UseWholeRow = true;
			this.tlbMain.Text = "tlbMain";
			// 
			// tlbNuovo
			// 
			this.tlbNuovo.Caption = "Nuovo";
			this.tlbNuovo.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbNuovo.Glyph")));
			this.tlbNuovo.Id = 0;
			this.tlbNuovo.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2);
			this.tlbNuovo.Name = "tlbNuovo";
			this.tlbNuovo.Visible = true;
			// 
			// tlbApri
			// 
			this.tlbApri.Caption = "Apri";
			this.tlbApri.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbApri.Glyph")));
			this.tlbApri.Id = 1;
			this.tlbApri.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3);
			this.tlbApri.Name = "tlbApri";
			this.tlbApri.Visible = true;
			// 
			// tlbSalva
			// 
			this.tlbSalva.Caption = "Salva";
			this.tlbSalva.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbSalva.Glyph")));
			this.tlbSalva.Id = 2;
			this.tlbSalva.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9);
			this.tlbSalva.Name = "tlbSalva";
			this.tlbSalva.Visible = true;
			// 
			// tlbRipristina
			// 
			this.tlbRipristina.Caption = "Ripristina";
			this.tlbRipristina.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbRipristina.Glyph")));
			this.tlbRipristina.Id = 3;
			this.tlbRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8);
			this.tlbRipristina.Name = "tlbRipristina";
			this.tlbRipristina.Visible = true;
			// 
			// tlbCancella
			// 
			this.tlbCancella.Caption = "Cancella";
			this.tlbCancella.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbCancella.Glyph")));
			this.tlbCancella.Id = 4;
			this.tlbCancella.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4);
			this.tlbCancella.Name = "tlbCancella";
			this.tlbCancella.Visible = true;
			// 
			// tlbPrimo
			// 
			this.tlbPrimo.Caption = "Primo";
			this.tlbPrimo.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbPrimo.Glyph")));
			this.tlbPrimo.Id = 6;
			this.tlbPrimo.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P));
			this.tlbPrimo.Name = "tlbPrimo";
			this.tlbPrimo.Visible = true;
			// 
			// tlbPrecedente
			// 
			this.tlbPrecedente.Caption = "Precedente";
			this.tlbPrecedente.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbPrecedente.Glyph")));
			this.tlbPrecedente.Id = 7;
			this.tlbPrecedente.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.R));
			this.tlbPrecedente.Name = "tlbPrecedente";
			this.tlbPrecedente.Visible = true;
			// 
			// tlbSuccessivo
			// 
			this.tlbSuccessivo.Caption = "Successivo";
			this.tlbSuccessivo.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbSuccessivo.Glyph")));
			this.tlbSuccessivo.Id = 8;
			this.tlbSuccessivo.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S));
			this.tlbSuccessivo.Name = "tlbSuccessivo";
			this.tlbSuccessivo.Visible = true;
			// 
			// tlbUltimo
			// 
			this.tlbUltimo.Caption = "Ultimo";
			this.tlbUltimo.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbUltimo.Glyph")));
			this.tlbUltimo.Id = 9;
			this.tlbUltimo.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.U));
			this.tlbUltimo.Name = "tlbUltimo";
			this.tlbUltimo.Visible = true;
			// 
			// tlbGuida
			// 
			this.tlbGuida.Caption = "Guida";
			this.tlbGuida.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbGuida.Glyph")));
			this.tlbGuida.Id = 10;
			this.tlbGuida.Name = "tlbGuida";
			this.tlbGuida.Visible = true;
			// 
			// tlbEsci
			// 
			this.tlbEsci.Caption = "Esci";
			this.tlbEsci.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Glyph")));
			this.tlbEsci.Id = 11;
			this.tlbEsci.Name = "tlbEsci";
			this.tlbEsci.Visible = true;
			// 
			// grGsal
			// 
			this.grGsal.Dock = System.Windows.Forms.DockStyle.Fill;
			// 
			// grGsal.EmbeddedNavigator
			// 
			this.grGsal.EmbeddedNavigator.Name = "";
			this.grGsal.Location = new System.Drawing.Point(0, 30);
			this.grGsal.MainView = this.grvGsal;
			this.grGsal.Name = "grGsal";
			this.grGsal.Size = new System.Drawing.Size(682, 271);
			this.grGsal.TabIndex = 4;
			this.grGsal.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.grvGsal});
			// 
			// grvGsal
			// 
			this.grvGsal.ActiveFilterEnabled = false;
			this.grvGsal.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.al_anno,
            this.xx_anno,
            this.al_esist,
            this.al_valore,
            this.al_qtadelta,
            this.al_valdelta,
            this.al_tipval,
            this.xx_tipval});
			this.grvGsal.CustomizationFormBounds = new System.Drawing.Rectangle(592, 326, 208, 170);
			this.grvGsal.Enabled = true;
			this.grvGsal.GridControl = this.grGsal;
			this.grvGsal.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden;
			this.grvGsal.Name = "grvGsal";
			this.grvGsal.NTSAllowDelete = true;
			this.grvGsal.NTSAllowInsert = true;
			this.grvGsal.NTSAllowUpdate = true;
			this.grvGsal.NTSMenuContext = null;
			this.grvGsal.OptionsCustomization.AllowRowSizing = true;
			this.grvGsal.OptionsNavigation.EnterMoveNextColumn = true;
			this.grvGsal.OptionsNavigation.UseTabKey = false;
			this.grvGsal.OptionsSelection.EnableAppearanceFocusedRow = false;
			this.grvGsal.OptionsView.ColumnAutoWidth = false;
			this.grvGsal.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom;
			this.grvGsal.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
			this.grvGsal.OptionsView.ShowGroupPanel = false;
			this.grvGsal.RowHeight = 14;
			// 
			// al_anno
			// 
			this.al_anno.AppearanceCell.Options.UseBackColor = true;
			this.al_anno.AppearanceCell.Options.UseTextOptions = true;
			this.al_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.al_anno.Caption = "Esercizio";
			this.al_anno.Enabled = true;
			this.al_anno.FieldName = "al_anno";
			this.al_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.al_anno.Name = "al_anno";
			this.al_anno.NTSRepositoryComboBox = null;
			this.al_anno.NTSRepositoryItemCheck = null;
			this.al_anno.NTSRepositoryItemMemo = null;
			this.al_anno.NTSRepositoryItemText = null;
			this.al_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.al_anno.OptionsFilter.AllowFilter = false;
			this.al_anno.Visible = true;
			this.al_anno.VisibleIndex = 0;
			this.al_anno.Width = 52;
			// 
			// xx_anno
			// 
			this.xx_anno.AppearanceCell.Options.UseBackColor = true;
			this.xx_anno.AppearanceCell.Options.UseTextOptions = true;
			this.xx_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.xx_anno.Caption = "Descr. esercizio";
			this.xx_anno.Enabled = false;
			this.xx_anno.FieldName = "xx_anno";
			this.xx_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_anno.Name = "xx_anno";
			this.xx_anno.NTSRepositoryComboBox = null;
			this.xx_anno.NTSRepositoryItemCheck = null;
			this.xx_anno.NTSRepositoryItemMemo = null;
			this.xx_anno.NTSRepositoryItemText = null;
			this.xx_anno.OptionsColumn.AllowEdit = false;
			this.xx_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_anno.OptionsColumn.ReadOnly = true;
			this.xx_anno.OptionsFilter.AllowFilter = false;
			this.xx_anno.Visible = true;
			this.xx_anno.VisibleIndex = 1;
			this.xx_anno.Width = 87;
			// 
			// al_esist
			// 
			this.al_esist.AppearanceCell.Options.UseBackColor = true;
			this.al_esist.AppearanceCell.Options.UseTextOptions = true;
			this.al_esist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.al_esist.Caption = "Esistenza";
			this.al_esist.Enabled = true;
			this.al_esist.FieldName = "al_esist";
			this.al_esist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.al_esist.Name = "al_esist";
			this.al_esist.NTSRepositoryComboBox = null;
			this.al_esist.NTSRepositoryItemCheck = null;
			this.al_esist.NTSRepositoryItemMemo = null;
			this.al_esist.NTSRepositoryItemText = null;
			this.al_esist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.al_esist.OptionsFilter.AllowFilter = false;
			this.al_esist.Visible = true;
			this.al_esist.VisibleIndex = 2;
			// 
			// al_valore
			// 
			this.al_valore.AppearanceCell.Options.UseBackColor = true;
			this.al_valore.AppearanceCell.Options.UseTextOptions = true;
			this.al_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.al_valore.Caption = "Valore esistenza";
			this.al_valore.Enabled = true;
			this.al_valore.FieldName = "al_valore";
			this.al_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.al_valore.Name = "al_valore";
			this.al_valore.NTSRepositoryComboBox = null;
			this.al_valore.NTSRepositoryItemCheck = null;
			this.al_valore.NTSRepositoryItemMemo = null;
			this.al_valore.NTSRepositoryItemText = null;
			this.al_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.al_valore.OptionsFilter.AllowFilter = false;
			this.al_valore.Visible = true;
			this.al_valore.VisibleIndex = 3;
			// 
			// al_qtadelta
			// 
			this.al_qtadelta.AppearanceCell.Options.UseBackColor = true;
			this.al_qtadelta.AppearanceCell.Options.UseTextOptions = true;
			this.al_qtadelta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.al_qtadelta.Caption = "Qtà delta";
			this.al_qtadelta.Enabled = true;
			this.al_qtadelta.FieldName = "al_qtadelta";
			this.al_qtadelta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.al_qtadelta.Name = "al_qtadelta";
			this.al_qtadelta.NTSRepositoryComboBox = null;
			this.al_qtadelta.NTSRepositoryItemCheck = null;
			this.al_qtadelta.NTSRepositoryItemMemo = null;
			this.al_qtadelta.NTSRepositoryItemText = null;
			this.al_qtadelta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.al_qtadelta.OptionsFilter.AllowFilter = false;
			this.al_qtadelta.Visible = true;
			this.al_qtadelta.VisibleIndex = 4;
			// 
			// al_valdelta
			// 
			this.al_valdelta.AppearanceCell.Options.UseBackColor = true;
			this.al_valdelta.AppearanceCell.Options.UseTextOptions = true;
			this.al_valdelta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.al_valdelta.Caption = "Valore delta";
			this.al_valdelta.Enabled = true;
			this.al_valdelta.FieldName = "al_valdelta";
			this.al_valdelta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.al_valdelta.Name = "al_valdelta";
			this.al_valdelta.NTSRepositoryComboBox = null;
			this.al_valdelta.NTSRepositoryItemCheck = null;
			this.al_valdelta.NTSRepositoryItemMemo = null;
			this.al_valdelta.NTSRepositoryItemText = null;
			this.al_valdelta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.al_valdelta.OptionsFilter.AllowFilter = false;
			this.al_valdelta.Visible = true;
			this.al_valdelta.VisibleIndex = 5;
			// 
			// al_tipval
			// 
			this.al_tipval.AppearanceCell.Options.UseBackColor = true;
			this.al_tipval.AppearanceCell.Options.UseTextOptions = true;
			this.al_tipval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.al_tipval.Caption = "Valorizzazione";
			this.al_tipval.Enabled = true;
			this.al_tipval.FieldName = "al_tipval";
			this.al_tipval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.al_tipval.Name = "al_tipval";
			this.al_tipval.NTSRepositoryComboBox = null;
			this.al_tipval.NTSRepositoryItemCheck = null;
			this.al_tipval.NTSRepositoryItemMemo = null;
			this.al_tipval.NTSRepositoryItemText = null;
			this.al_tipval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.al_tipval.OptionsFilter.AllowFilter = false;
			this.al_tipval.Visible = true;
			this.al_tipval.VisibleIndex = 6;
			// 
			// xx_tipval
			// 
			this.xx_tipval.AppearanceCell.Options.UseBackColor = true;
			this.xx_tipval.AppearanceCell.Options.UseTextOptions = true;
			this.xx_tipval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.xx_tipval.Caption = "Descrizione";
			this.xx_tipval.Enabled = true;
			this.xx_tipval.FieldName = "xx_tipval";
			this.xx_tipval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_tipval.Name = "xx_tipval";
			this.xx_tipval.NTSRepositoryComboBox = null;
			this.xx_tipval.NTSRepositoryItemCheck = null;
			this.xx_tipval.NTSRepositoryItemMemo = null;
			this.xx_tipval.NTSRepositoryItemText = null;
			this.xx_tipval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_tipval.OptionsFilter.AllowFilter = false;
			this.xx_tipval.Visible = true;
			this.xx_tipval.VisibleIndex = 7;
			// 
			// tlbZoom
			// 
			this.tlbZoom.Caption = "Zoom";
			this.tlbZoom.Glyph = ((System.Drawing.Image)(resources.GetObject("tlbZoom.Glyph")));
			this.tlbZoom.Id = 12;
			this.tlbZoom.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5);
			this.tlbZoom.Name = "tlbZoom";
			this.tlbZoom.Visible = true;
			// 
			// FRMMGGSAL
			// 
			this.ClientSize = new System.Drawing.Size(682, 301);
			this.Controls.Add(this.grGsal);
			this.Controls.Add(this.barDockControlLeft);
			this.Controls.Add(this.barDockControlRight);
			this.Controls.Add(this.barDockControlBottom);
			this.Controls.Add(this.barDockControlTop);
			this.Name = "FRMMGGSAL";
			this.Text = "STORICO LIFO";
			((System.ComponentModel.ISupportInitialize)(this.NtsBarManager1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grGsal)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grvGsal)).EndInit();
			this.ResumeLayout(false);

		}
		
		/// <summary>
		/// Controls are configured first, then SetStato0 hides the grid and disables the editing
		/// buttons, and only then does GctlSetRoules run on that initial state. An exception in any
		/// step is logged and the remaining steps are skipped.
		/// </summary>
		public virtual void FRMMGGSAL_Load(System.Object sender, System.EventArgs e)
		{
			try
			{
				InitControls();
				SetStato0();
				GctlSetRoules();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);

				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// dcGsal is disposed first. If no article was ever opened, dsGsal is still null, and the
		/// resulting exception is caught and discarded so closing goes on.
		/// </summary>
		public virtual void FRMMGGSAL_FormClosed(System.Object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
			try
			{
				dcGsal.Dispose();
				dsGsal.Dispose();
			}
			catch (Exception tmpException)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(tmpException);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
		}
		
		/// <summary>
		/// Closing is cancelled only when Salva returns false, which includes a Cancel answer, a
		/// failed check or save, and an error inside Salva. An exception raised here instead is
		/// only logged, and the form closes.
		/// </summary>
		public virtual void FRMMGGSAL_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			try
			{
				//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
				if (! Salva())
				{
					e.Cancel = true;
					return ;
				}
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
		}
		
		
		/// <summary>
		/// When a document is already shown, pending changes are saved and the old rows are cleared
		/// before the dialog opens. If the user then cancels the dialog, the form stays in the
		/// empty state rather than returning to the previous article.
		/// </summary>
		public virtual void tlbNuovo_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			FRMMGCOAF oFrmPrep = null;
			try
			{
				if (grGsal.Visible)
				{
					if (!Salva())
					{
						return ;
					}
					ChiudiDs();
					SetStato0();
				}
				
				// The dialog gets no call parameters and no shared events, only the menu and the
				// current company. InitEntity hands it this form's entity by reference, so the
				// dialog works on the same CLEMGGSAL instance.
				oFrmPrep = (FRMMGCOAF) NTSNewFormModal("FRMMGCOAF");
				CLE__CLDP oParam = null;
				CLE__EVNT oEvnt = null;
				oFrmPrep.Init(ref oMenu, ref oParam, DittaCorrente, ref oEvnt);

				oFrmPrep.Text = "Nuovo Storico LIFO";
				oFrmPrep.InitEntity(ref oCleGsal);
				oFrmPrep.ShowDialog(this);
				if (oFrmPrep.bAnnullato)
				{
					return ;
				}
				
				// The article and phase are read from the dialog's fields before the finally block
				// disposes it. A phase field that NTSCInt converts to 0 is passed on as phase 0.
				strCodart = CLN__STD.NTSCStr(oFrmPrep.edAl_codart.Text);
				nFase = CLN__STD.NTSCInt(oFrmPrep.edAl_fase.Text);
				
				// Nuovo replaces dsGsal through its ref parameter. On false the grid stays hidden
				// because SetStato1 has not run yet.
				if (! oCleGsal.Nuovo(DittaCorrente, strCodart, nFase, ref dsGsal))
				{
					return ;
				}
				
				dcGsal.DataSource = dsGsal.Tables["ARTLIF"];
				// Accepting changes right after loading marks every loaded row as unchanged, so
				// the first Salva does not treat the freshly loaded data as edits.
				dsGsal.AcceptChanges();

				grGsal.DataSource = dcGsal;

				SetStato1();
				
				CaptionForm(oFrmPrep.edAl_codart.Text, oFrmPrep.lbXx_codart.Text.Trim(), CLN__STD.NTSCInt(oFrmPrep.edAl_fase.Text), oFrmPrep.lbXx_fase.Text.Trim());

				// Unlike Apri, a new document immediately starts a new grid row.
				grvGsal.NTSNuovo("");
				return ;
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				
				if (! (oFrmPrep == null))
				{
					oFrmPrep.Dispose();
				}
				
				oFrmPrep = null;
			}
			
		}
		
		/// <summary>
		/// Same flow as tlbNuovo_ItemClick, but the entity's Apri loads existing rows and no new
		/// row is started. Cancelling the dialog likewise leaves the form in the empty state once a
		/// previous document has been cleared.
		/// </summary>
		public virtual void tlbApri_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			FRMMGCOAF oFrmPrep = null;
			try
			{
				if (grGsal.Visible)
				{
					if (!Salva())
					{
						return ;
					}
					ChiudiDs();
					SetStato0();
				}

				oFrmPrep = (FRMMGCOAF) NTSNewFormModal("FRMMGCOAF");

				CLE__CLDP oParam = null;
				CLE__EVNT oEvnt = null;
				oFrmPrep.Init(ref oMenu, ref oParam, DittaCorrente, ref oEvnt);

				oFrmPrep.Text = "Apri Storico LIFO";
				oFrmPrep.InitEntity(ref oCleGsal);
				oFrmPrep.ShowDialog(this);
				if (oFrmPrep.bAnnullato)
				{
					return ;
				}
				
				strCodart = CLN__STD.NTSCStr(oFrmPrep.edAl_codart.Text);
				nFase = CLN__STD.NTSCInt(oFrmPrep.edAl_fase.Text);
				
				if (! oCleGsal.Apri(DittaCorrente, strCodart, nFase, ref dsGsal))
				{
					return ;
				}
				
				dcGsal.DataSource = dsGsal.Tables["ARTLIF"];
				dsGsal.AcceptChanges();
				
				grGsal.DataSource = dcGsal;
				SetStato1();
				
				CaptionForm(oFrmPrep.edAl_codart.Text, oFrmPrep.lbXx_codart.Text.Trim(), CLN__STD.NTSCInt(oFrmPrep.edAl_fase.Text), oFrmPrep.lbXx_fase.Text.Trim());
				return ;
				
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				if (! (oFrmPrep == null))
				{
					oFrmPrep.Dispose();
				}
				
				oFrmPrep = null;
			}
			
		}
		
		
		public virtual void tlbSalva_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				Salva();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		
		/// <summary>
		/// The grid's Before step decides whether to go on. Only then does the entity restore the
		/// row at dcGsal's current Position under its current Filter, and the After step refreshes
		/// the grid. Salva's No branch calls the same entity method.
		/// </summary>
		public virtual void tlbRipristina_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				if (!grvGsal.NTSRipristinaRigaCorrenteBefore(dcGsal, true))
				{
					return ;
				}

				oCleGsal.Ripristina(dcGsal.Position, dcGsal.Filter);
				
				grvGsal.NTSRipristinaRigaCorrenteAfter();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		public virtual void tlbZoom_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				NTSCallStandardZoom();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// The row is deleted in the grid through dcGsal and then committed at once with the
		/// entity's Salva(true). This bypasses the form's Salva and its Yes/No/Cancel result. The
		/// returned flag is not checked.
		/// </summary>
		public virtual void tlbCancella_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				System.Data.DataRow dtrCancellata = null;
				if (!grvGsal.NTSDeleteRigaCorrente(dcGsal, true, ref dtrCancellata))
				{
					return ;
				}
				
				oCleGsal.Salva(true);
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Each navigation button first settles the current row through Salva and moves only when
		/// that succeeds. BindingSource moves are clamped, so Primo at row 0 or Precedente at the
		/// first row leaves the position unchanged.
		/// </summary>
		public virtual void tlbPrimo_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
			try
			{
				if (!Salva())
				{
					return ;
				}
				dcGsal.MoveFirst();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		public virtual void tlbPrecedente_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
			try
			{
				if (!Salva())
				{
					return ;
				}
				dcGsal.MovePrevious();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		public virtual void tlbSuccessivo_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
			try
			{
				if (!Salva())
				{
					return ;
				}
				dcGsal.MoveNext();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		public virtual void tlbUltimo_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
			try
			{
				if (!Salva())
				{
					return ;
				}
				dcGsal.MoveLast();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Sends an F1 keystroke to the focused control, so help comes from whatever F1 handling is
		/// active. This is the only toolbar handler without its own try/catch.
		/// </summary>
		public virtual void tlbGuida_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			System.Windows.Forms.SendKeys.Send("{F1}");
		}
		
		/// <summary>
		/// Close raises FormClosing, which calls Salva a second time after this one has succeeded.
		/// </summary>
		public virtual void tlbEsci_ItemClick(System.Object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
			try
			{
				if (!Salva())
				{
					return ;
				}
				Close();
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Setting Allow to false keeps the grid on the row being edited whenever Salva reports
		/// Cancel or a failed check or save. If an exception escapes, Allow keeps its incoming
		/// value.
		/// </summary>
		public virtual void grvGsal_NTSBeforeRowUpdate(System.Object sender, DevExpress.XtraGrid.Views.Base.RowAllowEventArgs e)
		{
			try
			{
				if (! Salva())
				{
					e.Allow = false;
				}
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// A focused row whose year converts to a non-zero number gets its year column disabled, so
		/// an existing row's year cannot be edited. When it reads 0, the column's state is left to
		/// GctlSetVisEnab instead.
		/// </summary>
		public virtual void grvGsal_NTSFocusedRowChanged(System.Object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
		{
			try
			{
				int nAnno;
				nAnno = CLN__STD.NTSCInt(grvGsal.GetFocusedRowCellValue(al_anno));
				if (nAnno != 0)
				{
					al_anno.Enabled = false;
				}
				else
				{
					GctlSetVisEnab(al_anno, false);
				}
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
		}
		
		/// <summary>
		/// The title is built step by step. For code A1, description "Bolt", phase 2 and phase
		/// description "Paint", the texts passed are "Storico LIFO --&gt; Articolo: '|A1|'", then "
		/// - Bolt", then "   Fase: '|2|'", then " - Paint". With phase 0 the whole phase part,
		/// description included, is omitted, and an empty article description adds nothing.
		/// </summary>
		public virtual void CaptionForm(string strCodart, string strDesart, int nFase, string strDesfase)
		{

			try
			{
				object oMe = this;
				Text = oApp.Tr(ref oMe, 129080360281288511L, "Storico LIFO --> Articolo: '|" + strCodart + "|'");
				if (string.Compare(strDesart, "", false) != 0)
				{
					Text = Text + " - " + strDesart;
				}
				if (nFase != 0)
				{
					oMe = this;
					Text = Text + oApp.Tr(ref oMe, 129080361260551130L, "   Fase: '|" + nFase.ToString() + "|'");
					if (string.Compare(strDesfase, "", false) != 0)
					{
						Text = Text + " - " + strDesfase;
					}
				}
			}
			catch (Exception tmpException)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(tmpException);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Rows are cleared only while the grid is visible, that is, while a document is loaded.
		/// DataSet.Clear removes the rows of every table but keeps the schema, so the same data set
		/// object remains in use until the next load replaces it.
		/// </summary>
		public virtual void ChiudiDs()
		{
			try
			{
				if (grGsal.Visible)
				{
					dcGsal.Clear();
					dsGsal.Clear();
				}
			}
			catch (Exception tmpException)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(tmpException);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// Commits any pending grid edit through ValidaLastControl, then lets the grid decide about
		/// the current row using the entity's RecordIsChanged. Cancel returns false. Yes runs
		/// GctlControllaOutNotEqual and then the entity's Salva(false), and either failing returns
		/// false. No restores the row from the entity. Any other result, such as none needed,
		/// returns true. An exception is logged and also returns false, which callers treat like
		/// Cancel.
		/// </summary>
		public virtual bool Salva()
		{
			System.Windows.Forms.DialogResult risp;

			try
			{
				//--- Messaggio di salvataggio nel caso che ci siano stati dei cambiamenti
				ValidaLastControl();

				// The grid's result is cast to DialogResult so the switch can branch on Yes, No
				// and Cancel.
				risp = (System.Windows.Forms.DialogResult)grvGsal.NTSSalvaRigaCorrente(dcGsal, oCleGsal.RecordIsChanged, false);

				switch (risp)
				{
					// Annullo Comando
					case System.Windows.Forms.DialogResult.Cancel: 
						return false;
						// Si
					case System.Windows.Forms.DialogResult.Yes: 
						if (!GctlControllaOutNotEqual())
						{
							return false;
						}

						// Esegui il salvataggio dei dati
						if (!oCleGsal.Salva(false))
						{
							return false;
						}

						break;
						// Rifiutare le modifiche
					case System.Windows.Forms.DialogResult.No: 
						oCleGsal.Ripristina(dcGsal.Position, dcGsal.Filter);
						break;
				}
				return true;
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				
				string strErrore;
				object oMe = this;
				strErrore = CLN__STD.GestError(ex, ref oMe, "", oApp.InfoError, oApp.ErrorLogFile, true);
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			return false;
		}
		
		/// <summary>
		/// The grid's Visible flag set here is what tlbNuovo, tlbApri and ChiudiDs later test to
		/// know whether a document is loaded. Nuovo, Apri, Guida and Esci stay enabled so the user
		/// can still open something or leave.
		/// </summary>
		public virtual void SetStato0()
		{
			grGsal.Visible = false;
			tlbSalva.Enabled = false;
			tlbRipristina.Enabled = false;
			tlbZoom.Enabled = false;
			tlbCancella.Enabled = false;
			tlbPrimo.Enabled = false;
			tlbPrecedente.Enabled = false;
			tlbSuccessivo.Enabled = false;
			tlbUltimo.Enabled = false;
			
		}
		
		/// <summary>
		/// The grid is passed to GctlSetVisEnab with true and every editing button with false, so
		/// what each control ends up showing is decided by GctlSetVisEnab. Focus moves to the grid
		/// last, after its state has been set.
		/// </summary>
		public virtual void SetStato1()
		{
			GctlSetVisEnab(grGsal, true);
			
			GctlSetVisEnab(tlbSalva, false);
			GctlSetVisEnab(tlbRipristina, false);
			GctlSetVisEnab(tlbZoom, false);
			GctlSetVisEnab(tlbCancella, false);
			GctlSetVisEnab(tlbPrimo, false);
			GctlSetVisEnab(tlbPrecedente, false);
			GctlSetVisEnab(tlbSuccessivo, false);
			GctlSetVisEnab(tlbUltimo, false);
			grGsal.Focus();
		}
	}
}
