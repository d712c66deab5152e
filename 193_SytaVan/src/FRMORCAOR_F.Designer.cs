using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.DXErrorProvider;
using DevExpress.XtraEditors.Repository;
using SytaVan;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
namespace SytaVan
{
	public partial class FRMORCAOR_F
	{
		private System.ComponentModel.IContainer components;

		private NTSGroupBox _fmFattur;
		private NTSLabel _NtsLabel1;
		private BarDockControl _barDockControlRight;
		private BarDockControl _barDockControlLeft;
		private NTSBar _tlbMain;
		private NTSBarButtonItem _tlbGuida;
		private NTSBarButtonItem _tlbEsci;
		private BarDockControl _barDockControlBottom;
		private BarDockControl _barDockControlTop;
		private NTSBarManager _NtsBarManager1;
		private NTSBarButtonItem _tlbEsegui;
		private NTSGroupBox _fmAttenzione;
		private NTSCheckBox _ckSerie;
		private NTSTextBoxStr _edSerie;
		private NTSLabel _lbDanord;
		private NTSLabel _lbDatord;
		private NTSLabel _lbAnno;
		private NTSTextBoxNum _edAnumord;
		private NTSLabel _lbAnord;
		private NTSTextBoxData _edDatord;
		private NTSTextBoxNum _edDanumord;
		private NTSTextBoxNum _edAnno;
		private NTSGroupBox _fmOrcaor;
		private NTSLabel _lbOrdine;
		private NTSLabel _lbDatords;
		private NTSCheckBox _ckFattur;
		private NTSCheckBox _ckOrdfor;
		private NTSCheckBox _ckPreven;
		private NTSCheckBox _ckImpcli;

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		public virtual NTSGroupBox fmFattur
		{
			get
			{
				return this._fmFattur;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._fmFattur = value;
			}
		}

		public virtual NTSLabel NtsLabel1
		{
			get
			{
				return this._NtsLabel1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._NtsLabel1 = value;
			}
		}

		public virtual BarDockControl barDockControlRight
		{
			get
			{
				return this._barDockControlRight;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._barDockControlRight = value;
			}
		}

		public virtual BarDockControl barDockControlLeft
		{
			get
			{
				return this._barDockControlLeft;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._barDockControlLeft = value;
			}
		}

		public virtual NTSBar tlbMain
		{
			get
			{
				return this._tlbMain;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._tlbMain = value;
			}
		}

		public virtual NTSBarButtonItem tlbGuida
		{
			get
			{
				return this._tlbGuida;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._tlbGuida != null)
				{
					this._tlbGuida.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbGuida_ItemClick);
				}
				this._tlbGuida = value;
				if (this._tlbGuida != null)
				{
					this._tlbGuida.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbGuida_ItemClick);
				}
			}
		}

		public virtual NTSBarButtonItem tlbEsci
		{
			get
			{
				return this._tlbEsci;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._tlbEsci != null)
				{
					this._tlbEsci.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbEsci_ItemClick);
				}
				this._tlbEsci = value;
				if (this._tlbEsci != null)
				{
					this._tlbEsci.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbEsci_ItemClick);
				}
			}
		}

		public virtual BarDockControl barDockControlBottom
		{
			get
			{
				return this._barDockControlBottom;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._barDockControlBottom = value;
			}
		}

		public virtual BarDockControl barDockControlTop
		{
			get
			{
				return this._barDockControlTop;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._barDockControlTop = value;
			}
		}

		public virtual NTSBarManager NtsBarManager1
		{
			get
			{
				return this._NtsBarManager1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._NtsBarManager1 = value;
			}
		}

		public virtual NTSBarButtonItem tlbEsegui
		{
			get
			{
				return this._tlbEsegui;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._tlbEsegui != null)
				{
					this._tlbEsegui.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbEsegui_ItemClick);
				}
				this._tlbEsegui = value;
				if (this._tlbEsegui != null)
				{
					this._tlbEsegui.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbEsegui_ItemClick);
				}
			}
		}

		public virtual NTSGroupBox fmAttenzione
		{
			get
			{
				return this._fmAttenzione;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._fmAttenzione = value;
			}
		}

		public virtual NTSCheckBox ckSerie
		{
			get
			{
				return this._ckSerie;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._ckSerie != null)
				{
					this._ckSerie.CheckedChanged -= new EventHandler(this.ckSerie_CheckedChanged);
				}
				this._ckSerie = value;
				if (this._ckSerie != null)
				{
					this._ckSerie.CheckedChanged += new EventHandler(this.ckSerie_CheckedChanged);
				}
			}
		}

		public virtual NTSTextBoxStr edSerie
		{
			get
			{
				return this._edSerie;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._edSerie != null)
				{
					this._edSerie.Validated -= new EventHandler(this.edSerie_Validated);
				}
				this._edSerie = value;
				if (this._edSerie != null)
				{
					this._edSerie.Validated += new EventHandler(this.edSerie_Validated);
				}
			}
		}

		public virtual NTSLabel lbDanord
		{
			get
			{
				return this._lbDanord;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._lbDanord = value;
			}
		}

		public virtual NTSLabel lbDatord
		{
			get
			{
				return this._lbDatord;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._lbDatord = value;
			}
		}

		public virtual NTSLabel lbAnno
		{
			get
			{
				return this._lbAnno;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._lbAnno = value;
			}
		}

		public virtual NTSTextBoxNum edAnumord
		{
			get
			{
				return this._edAnumord;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._edAnumord != null)
				{
					this._edAnumord.Validated -= new EventHandler(this.edAnumord_Validated);
				}
				this._edAnumord = value;
				if (this._edAnumord != null)
				{
					this._edAnumord.Validated += new EventHandler(this.edAnumord_Validated);
				}
			}
		}

		public virtual NTSLabel lbAnord
		{
			get
			{
				return this._lbAnord;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._lbAnord = value;
			}
		}

		public virtual NTSTextBoxData edDatord
		{
			get
			{
				return this._edDatord;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._edDatord = value;
			}
		}

		public virtual NTSTextBoxNum edDanumord
		{
			get
			{
				return this._edDanumord;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._edDanumord != null)
				{
					this._edDanumord.Validated -= new EventHandler(this.edDanumord_Validated);
				}
				this._edDanumord = value;
				if (this._edDanumord != null)
				{
					this._edDanumord.Validated += new EventHandler(this.edDanumord_Validated);
				}
			}
		}

		public virtual NTSTextBoxNum edAnno
		{
			get
			{
				return this._edAnno;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._edAnno != null)
				{
					this._edAnno.Validated -= new EventHandler(this.edAnno_Validated);
				}
				this._edAnno = value;
				if (this._edAnno != null)
				{
					this._edAnno.Validated += new EventHandler(this.edAnno_Validated);
				}
			}
		}

		public virtual NTSGroupBox fmOrcaor
		{
			get
			{
				return this._fmOrcaor;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._fmOrcaor = value;
			}
		}

		public virtual NTSLabel lbOrdine
		{
			get
			{
				return this._lbOrdine;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._lbOrdine = value;
			}
		}

		public virtual NTSLabel lbDatords
		{
			get
			{
				return this._lbDatords;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._lbDatords = value;
			}
		}

		public virtual NTSCheckBox ckFattur
		{
			get
			{
				return this._ckFattur;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (this._ckFattur != null)
				{
					this._ckFattur.CheckedChanged -= new EventHandler(this.ckFattur_CheckedChanged);
				}
				this._ckFattur = value;
				if (this._ckFattur != null)
				{
					this._ckFattur.CheckedChanged += new EventHandler(this.ckFattur_CheckedChanged);
				}
			}
		}

		public virtual NTSCheckBox ckOrdfor
		{
			get
			{
				return this._ckOrdfor;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._ckOrdfor = value;
			}
		}

		public virtual NTSCheckBox ckPreven
		{
			get
			{
				return this._ckPreven;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._ckPreven = value;
			}
		}

		public virtual NTSCheckBox ckImpcli
		{
			get
			{
				return this._ckImpcli;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._ckImpcli = value;
			}
		}

		public virtual void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(FRMORCAOR_F));
			this.NtsBarManager1 = new NTSBarManager();
			this.tlbMain = new NTSBar();
			this.tlbEsegui = new NTSBarButtonItem();
			this.tlbGuida = new NTSBarButtonItem();
			this.tlbEsci = new NTSBarButtonItem();
			this.barDockControlTop = new BarDockControl();
			this.barDockControlBottom = new BarDockControl();
			this.barDockControlLeft = new BarDockControl();
			this.barDockControlRight = new BarDockControl();
			this.fmAttenzione = new NTSGroupBox();
			this.lbDatords = new NTSLabel();
			this.edAnumord = new NTSTextBoxNum();
			this.lbAnord = new NTSLabel();
			this.edDatord = new NTSTextBoxData();
			this.edDanumord = new NTSTextBoxNum();
			this.edAnno = new NTSTextBoxNum();
			this.lbDanord = new NTSLabel();
			this.lbDatord = new NTSLabel();
			this.lbAnno = new NTSLabel();
			this.edSerie = new NTSTextBoxStr();
			this.ckSerie = new NTSCheckBox();
			this.fmOrcaor = new NTSGroupBox();
			this.ckOrdfor = new NTSCheckBox();
			this.ckPreven = new NTSCheckBox();
			this.ckImpcli = new NTSCheckBox();
			this.lbOrdine = new NTSLabel();
			this.ckFattur = new NTSCheckBox();
			this.fmFattur = new NTSGroupBox();
			this.NtsLabel1 = new NTSLabel();
			((ISupportInitialize)this.NtsBarManager1).BeginInit();
			((ISupportInitialize)this.fmAttenzione).BeginInit();
			this.fmAttenzione.SuspendLayout();
			((ISupportInitialize)this.edAnumord.Properties).BeginInit();
			((ISupportInitialize)this.edDatord.Properties).BeginInit();
			((ISupportInitialize)this.edDanumord.Properties).BeginInit();
			((ISupportInitialize)this.edAnno.Properties).BeginInit();
			((ISupportInitialize)this.edSerie.Properties).BeginInit();
			((ISupportInitialize)this.ckSerie.Properties).BeginInit();
			((ISupportInitialize)this.fmOrcaor).BeginInit();
			this.fmOrcaor.SuspendLayout();
			((ISupportInitialize)this.ckOrdfor.Properties).BeginInit();
			((ISupportInitialize)this.ckPreven.Properties).BeginInit();
			((ISupportInitialize)this.ckImpcli.Properties).BeginInit();
			((ISupportInitialize)this.ckFattur.Properties).BeginInit();
			((ISupportInitialize)this.fmFattur).BeginInit();
			this.fmFattur.SuspendLayout();
			base.SuspendLayout();
			this.frmPopup.Appearance.BackColor = SystemColors.Info;
			this.frmPopup.Appearance.GradientMode = LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
			this.frmAuto.Appearance.BackColor = Color.Black;
			this.frmAuto.Appearance.GradientMode = LinearGradientMode.Vertical;
			this.frmAuto.Appearance.Options.UseBackColor = true;
			this.frmAuto.Appearance.Options.UseImage = true;
			this.NtsBarManager1.AllowCustomization = false;
			this.NtsBarManager1.Bars.AddRange(new Bar[]
			{
				this.tlbMain
			});
			this.NtsBarManager1.DockControls.Add(this.barDockControlTop);
			this.NtsBarManager1.DockControls.Add(this.barDockControlBottom);
			this.NtsBarManager1.DockControls.Add(this.barDockControlLeft);
			this.NtsBarManager1.DockControls.Add(this.barDockControlRight);
			this.NtsBarManager1.Form = this;
			this.NtsBarManager1.Items.AddRange(new BarItem[]
			{
				this.tlbGuida,
				this.tlbEsci,
				this.tlbEsegui
			});
			this.NtsBarManager1.MaxItemId = 14;
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new LinkPersistInfo[]
			{
				new LinkPersistInfo(this.tlbEsegui),
				new LinkPersistInfo(this.tlbGuida, true),
				new LinkPersistInfo(this.tlbEsci)
			});
			this.tlbMain.OptionsBar.AllowQuickCustomization = false;
			this.tlbMain.OptionsBar.DisableClose = true;
			this.tlbMain.OptionsBar.DrawDragBorder = false;
			this.tlbMain.OptionsBar.UseWholeRow = true;
			this.tlbMain.Text = "tlbMain";
			this.tlbEsegui.Caption = "Esegui";
			this.tlbEsegui.Glyph = (Image)componentResourceManager.GetObject("tlbEsegui.Glyph");
			this.tlbEsegui.Id = 13;
			this.tlbEsegui.ItemShortcut = new BarShortcut(Keys.Control | Keys.F7);
			this.tlbEsegui.Name = "tlbEsegui";
			this.tlbEsegui.Visible = true;
			this.tlbGuida.Caption = "Guida";
			this.tlbGuida.Glyph = (Image)componentResourceManager.GetObject("tlbGuida.Glyph");
			this.tlbGuida.Id = 11;
			this.tlbGuida.Name = "tlbGuida";
			this.tlbGuida.Visible = true;
			this.tlbEsci.Caption = "Esci";
			this.tlbEsci.Glyph = (Image)componentResourceManager.GetObject("tlbEsci.Glyph");
			this.tlbEsci.Id = 12;
			this.tlbEsci.Name = "tlbEsci";
			this.tlbEsci.Visible = true;
			this.fmAttenzione.AllowDrop = true;
			this.fmAttenzione.Appearance.BackColor = Color.Transparent;
			this.fmAttenzione.Appearance.Options.UseBackColor = true;
			this.fmAttenzione.Controls.Add(this.lbDatords);
			this.fmAttenzione.Controls.Add(this.edAnumord);
			this.fmAttenzione.Controls.Add(this.lbAnord);
			this.fmAttenzione.Controls.Add(this.edDatord);
			this.fmAttenzione.Controls.Add(this.edDanumord);
			this.fmAttenzione.Controls.Add(this.edAnno);
			this.fmAttenzione.Controls.Add(this.lbDanord);
			this.fmAttenzione.Controls.Add(this.lbDatord);
			this.fmAttenzione.Controls.Add(this.lbAnno);
			this.fmAttenzione.Controls.Add(this.edSerie);
			this.fmAttenzione.Controls.Add(this.ckSerie);
			this.fmAttenzione.Cursor = Cursors.Default;
			this.fmAttenzione.Location = new Point(12, 82);
			this.fmAttenzione.Name = "fmAttenzione";
			this.fmAttenzione.ShowCaption = false;
			this.fmAttenzione.Size = new Size(529, 107);
			this.fmAttenzione.TabIndex = 4;
			this.lbDatords.AutoSize = true;
			this.lbDatords.BackColor = Color.Transparent;
			this.lbDatords.Location = new Point(249, 12);
			this.lbDatords.Name = "lbDatords";
			this.lbDatords.NTSDbField = "";
			this.lbDatords.Size = new Size(53, 13);
			this.lbDatords.TabIndex = 18;
			this.lbDatords.Text = "compreso";
			this.lbDatords.Tooltip = "";
			this.lbDatords.UseMnemonic = false;
			this.edAnumord.Cursor = Cursors.Default;
			this.edAnumord.EditValue = "999999999";
			this.edAnumord.Location = new Point(381, 78);
			this.edAnumord.Name = "edAnumord";
			this.edAnumord.NTSDbField = "";
			this.edAnumord.NTSFormat = "0";
			this.edAnumord.NTSForzaVisZoom = false;
			this.edAnumord.NTSOldValue = "999999999";
			this.edAnumord.Properties.Appearance.Options.UseTextOptions = true;
			this.edAnumord.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Far;
			this.edAnumord.Properties.AppearanceDisabled.ForeColor = Color.Black;
			this.edAnumord.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAnumord.Properties.Buttons.AddRange(new EditorButton[]
			{
				new EditorButton()
			});
			this.edAnumord.RightToLeft = RightToLeft.No;
			this.edAnumord.Size = new Size(100, 20);
			this.edAnumord.TabIndex = 17;
			this.lbAnord.AutoSize = true;
			this.lbAnord.BackColor = Color.Transparent;
			this.lbAnord.Location = new Point(287, 81);
			this.lbAnord.Name = "lbAnord";
			this.lbAnord.NTSDbField = "";
			this.lbAnord.Size = new Size(90, 13);
			this.lbAnord.TabIndex = 16;
			this.lbAnord.Text = "al Numero Ordine";
			this.lbAnord.Tooltip = "";
			this.lbAnord.UseMnemonic = false;
			this.edDatord.Cursor = Cursors.Default;
			this.edDatord.EditValue = "01/01/1900";
			this.edDatord.Location = new Point(161, 9);
			this.edDatord.Name = "edDatord";
			this.edDatord.NTSDbField = "";
			this.edDatord.NTSForzaVisZoom = false;
			this.edDatord.NTSOldValue = "";
			this.edDatord.Properties.AppearanceDisabled.ForeColor = Color.Black;
			this.edDatord.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDatord.Properties.Buttons.AddRange(new EditorButton[]
			{
				new EditorButton()
			});
			this.edDatord.Properties.MaxLength = 65536;
			this.edDatord.RightToLeft = RightToLeft.No;
			this.edDatord.Size = new Size(82, 20);
			this.edDatord.TabIndex = 10;
			this.edDanumord.Cursor = Cursors.Default;
			this.edDanumord.EditValue = "0";
			this.edDanumord.Location = new Point(161, 78);
			this.edDanumord.Name = "edDanumord";
			this.edDanumord.NTSDbField = "";
			this.edDanumord.NTSFormat = "0";
			this.edDanumord.NTSForzaVisZoom = false;
			this.edDanumord.NTSOldValue = "";
			this.edDanumord.Properties.Appearance.Options.UseTextOptions = true;
			this.edDanumord.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Far;
			this.edDanumord.Properties.AppearanceDisabled.ForeColor = Color.Black;
			this.edDanumord.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edDanumord.Properties.Buttons.AddRange(new EditorButton[]
			{
				new EditorButton()
			});
			this.edDanumord.Properties.MaxLength = 65536;
			this.edDanumord.RightToLeft = RightToLeft.No;
			this.edDanumord.Size = new Size(100, 20);
			this.edDanumord.TabIndex = 9;
			this.edAnno.Cursor = Cursors.Default;
			this.edAnno.Location = new Point(161, 55);
			this.edAnno.Name = "edAnno";
			this.edAnno.NTSDbField = "";
			this.edAnno.NTSFormat = "0";
			this.edAnno.NTSForzaVisZoom = false;
			this.edAnno.NTSOldValue = "";
			this.edAnno.Properties.Appearance.Options.UseTextOptions = true;
			this.edAnno.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Far;
			this.edAnno.Properties.AppearanceDisabled.ForeColor = Color.Black;
			this.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAnno.Properties.Buttons.AddRange(new EditorButton[]
			{
				new EditorButton()
			});
			this.edAnno.Properties.MaxLength = 65536;
			this.edAnno.RightToLeft = RightToLeft.No;
			this.edAnno.Size = new Size(51, 20);
			this.edAnno.TabIndex = 8;
			this.lbDanord.AutoSize = true;
			this.lbDanord.BackColor = Color.Transparent;
			this.lbDanord.Location = new Point(10, 81);
			this.lbDanord.Name = "lbDanord";
			this.lbDanord.NTSDbField = "";
			this.lbDanord.Size = new Size(97, 13);
			this.lbDanord.TabIndex = 7;
			this.lbDanord.Text = "Dal Numero Ordine";
			this.lbDanord.Tooltip = "";
			this.lbDanord.UseMnemonic = false;
			this.lbDatord.AutoSize = true;
			this.lbDatord.BackColor = Color.Transparent;
			this.lbDatord.Location = new Point(10, 12);
			this.lbDatord.Name = "lbDatord";
			this.lbDatord.NTSDbField = "";
			this.lbDatord.Size = new Size(121, 13);
			this.lbDatord.TabIndex = 6;
			this.lbDatord.Text = "Data ordine anteriore al";
			this.lbDatord.Tooltip = "";
			this.lbDatord.UseMnemonic = false;
			this.lbAnno.AutoSize = true;
			this.lbAnno.BackColor = Color.Transparent;
			this.lbAnno.Location = new Point(10, 58);
			this.lbAnno.Name = "lbAnno";
			this.lbAnno.NTSDbField = "";
			this.lbAnno.Size = new Size(103, 13);
			this.lbAnno.TabIndex = 3;
			this.lbAnno.Text = "Anno (0 = qualsiasi)";
			this.lbAnno.Tooltip = "";
			this.lbAnno.UseMnemonic = false;
			this.edSerie.Cursor = Cursors.Default;
			this.edSerie.Enabled = false;
			this.edSerie.Location = new Point(161, 32);
			this.edSerie.Name = "edSerie";
			this.edSerie.NTSDbField = "";
			this.edSerie.NTSForzaVisZoom = false;
			this.edSerie.NTSOldValue = "";
			this.edSerie.Properties.AppearanceDisabled.ForeColor = Color.Black;
			this.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edSerie.Properties.Buttons.AddRange(new EditorButton[]
			{
				new EditorButton()
			});
			this.edSerie.Properties.MaxLength = 65536;
			this.edSerie.RightToLeft = RightToLeft.No;
			this.edSerie.Size = new Size(34, 20);
			this.edSerie.TabIndex = 2;
			this.ckSerie.Cursor = Cursors.Default;
			this.ckSerie.Location = new Point(9, 33);
			this.ckSerie.Name = "ckSerie";
			this.ckSerie.NTSCheckValue = "S";
			this.ckSerie.NTSUnCheckValue = "N";
			this.ckSerie.Properties.Appearance.BackColor = Color.Transparent;
			this.ckSerie.Properties.Appearance.Options.UseBackColor = true;
			this.ckSerie.Properties.Caption = "Considera serie ordine";
			this.ckSerie.Size = new Size(132, 19);
			this.ckSerie.TabIndex = 1;
			this.fmOrcaor.AllowDrop = true;
			this.fmOrcaor.Appearance.BackColor = Color.Transparent;
			this.fmOrcaor.Appearance.Options.UseBackColor = true;
			this.fmOrcaor.Controls.Add(this.ckOrdfor);
			this.fmOrcaor.Controls.Add(this.ckPreven);
			this.fmOrcaor.Controls.Add(this.ckImpcli);
			this.fmOrcaor.Cursor = Cursors.Default;
			this.fmOrcaor.Location = new Point(12, 195);
			this.fmOrcaor.Name = "fmOrcaor";
			this.fmOrcaor.Size = new Size(141, 92);
			this.fmOrcaor.TabIndex = 5;
			this.fmOrcaor.Text = "Documenti da cancellare";
			this.ckOrdfor.Cursor = Cursors.Default;
			this.ckOrdfor.EditValue = true;
			this.ckOrdfor.Location = new Point(13, 44);
			this.ckOrdfor.Name = "ckOrdfor";
			this.ckOrdfor.NTSCheckValue = "S";
			this.ckOrdfor.NTSUnCheckValue = "N";
			this.ckOrdfor.Properties.Appearance.BackColor = Color.Transparent;
			this.ckOrdfor.Properties.Appearance.Options.UseBackColor = true;
			this.ckOrdfor.Properties.Caption = "Ordine Fornitore";
			this.ckOrdfor.Size = new Size(107, 19);
			this.ckOrdfor.TabIndex = 6;
			this.ckPreven.Cursor = Cursors.Default;
			this.ckPreven.EditValue = true;
			this.ckPreven.Location = new Point(13, 66);
			this.ckPreven.Name = "ckPreven";
			this.ckPreven.NTSCheckValue = "S";
			this.ckPreven.NTSUnCheckValue = "N";
			this.ckPreven.Properties.Appearance.BackColor = Color.Transparent;
			this.ckPreven.Properties.Appearance.Options.UseBackColor = true;
			this.ckPreven.Properties.Caption = "Preventivo";
			this.ckPreven.Size = new Size(89, 19);
			this.ckPreven.TabIndex = 4;
			this.ckImpcli.Cursor = Cursors.Default;
			this.ckImpcli.EditValue = true;
			this.ckImpcli.Location = new Point(13, 22);
			this.ckImpcli.Name = "ckImpcli";
			this.ckImpcli.NTSCheckValue = "S";
			this.ckImpcli.NTSUnCheckValue = "N";
			this.ckImpcli.Properties.Appearance.BackColor = Color.Transparent;
			this.ckImpcli.Properties.Appearance.Options.UseBackColor = true;
			this.ckImpcli.Properties.Caption = "Impegno Cliente";
			this.ckImpcli.Size = new Size(107, 19);
			this.ckImpcli.TabIndex = 3;
			this.lbOrdine.AutoSize = true;
			this.lbOrdine.BackColor = Color.Transparent;
			this.lbOrdine.Location = new Point(9, 299);
			this.lbOrdine.Name = "lbOrdine";
			this.lbOrdine.NTSDbField = "";
			this.lbOrdine.Size = new Size(150, 13);
			this.lbOrdine.TabIndex = 6;
			this.lbOrdine.Text = "Nessuna Operazione in corso.";
			this.lbOrdine.Tooltip = "";
			this.lbOrdine.UseMnemonic = false;
			this.ckFattur.Cursor = Cursors.Default;
			this.ckFattur.Location = new Point(14, 10);
			this.ckFattur.Name = "ckFattur";
			this.ckFattur.NTSCheckValue = "S";
			this.ckFattur.NTSUnCheckValue = "N";
			this.ckFattur.Properties.Appearance.BackColor = Color.Transparent;
			this.ckFattur.Properties.Appearance.Options.UseBackColor = true;
			this.ckFattur.Properties.Caption = "Solo Impegni Clienti e Ordini Fornitori riferiti a documenti già fatturati";
			this.ckFattur.Size = new Size(360, 19);
			this.ckFattur.TabIndex = 7;
			this.fmFattur.AllowDrop = true;
			this.fmFattur.Appearance.BackColor = Color.Transparent;
			this.fmFattur.Appearance.Options.UseBackColor = true;
			this.fmFattur.Controls.Add(this.ckFattur);
			this.fmFattur.Cursor = Cursors.Default;
			this.fmFattur.Location = new Point(159, 249);
			this.fmFattur.Name = "fmFattur";
			this.fmFattur.ShowCaption = false;
			this.fmFattur.Size = new Size(382, 38);
			this.fmFattur.TabIndex = 8;
			this.NtsLabel1.BackColor = Color.Transparent;
			this.NtsLabel1.Font = new Font("Tahoma", 10f, FontStyle.Italic);
			this.NtsLabel1.Location = new Point(9, 33);
			this.NtsLabel1.Name = "NtsLabel1";
			this.NtsLabel1.NTSDbField = "";
			this.NtsLabel1.Size = new Size(532, 46);
			this.NtsLabel1.TabIndex = 9;
			this.NtsLabel1.Text = "ATTENZIONE!" + Conversions.ToString(Strings.Chr(13)) + Conversions.ToString(Strings.Chr(10)) + "Il programma provvederà alla cancellazione di tutti gli Ordini evasi con:";
			this.NtsLabel1.TextAlign = ContentAlignment.TopCenter;
			this.NtsLabel1.Tooltip = "";
			this.NtsLabel1.UseMnemonic = false;
			this.AutoScaleDimensions = new SizeF(6f, 13f);
			this.ClientSize = new Size(558, 323);
			base.Controls.Add(this.NtsLabel1);
			base.Controls.Add(this.fmFattur);
			base.Controls.Add(this.lbOrdine);
			base.Controls.Add(this.fmOrcaor);
			base.Controls.Add(this.fmAttenzione);
			base.Controls.Add(this.barDockControlLeft);
			base.Controls.Add(this.barDockControlRight);
			base.Controls.Add(this.barDockControlBottom);
			base.Controls.Add(this.barDockControlTop);
			base.Name = "FRMORCAOR_F";
			this.Text = "CANCELLAZIONE ORDINI";
			((ISupportInitialize)this.NtsBarManager1).EndInit();
			((ISupportInitialize)this.fmAttenzione).EndInit();
			this.fmAttenzione.ResumeLayout(false);
			this.fmAttenzione.PerformLayout();
			((ISupportInitialize)this.edAnumord.Properties).EndInit();
			((ISupportInitialize)this.edDatord.Properties).EndInit();
			((ISupportInitialize)this.edDanumord.Properties).EndInit();
			((ISupportInitialize)this.edAnno.Properties).EndInit();
			((ISupportInitialize)this.edSerie.Properties).EndInit();
			((ISupportInitialize)this.ckSerie.Properties).EndInit();
			((ISupportInitialize)this.fmOrcaor).EndInit();
			this.fmOrcaor.ResumeLayout(false);
			this.fmOrcaor.PerformLayout();
			((ISupportInitialize)this.ckOrdfor.Properties).EndInit();
			((ISupportInitialize)this.ckPreven.Properties).EndInit();
			((ISupportInitialize)this.ckImpcli.Properties).EndInit();
			((ISupportInitialize)this.ckFattur.Properties).EndInit();
			((ISupportInitialize)this.fmFattur).EndInit();
			this.fmFattur.ResumeLayout(false);
			this.fmFattur.PerformLayout();
			base.ResumeLayout(false);
			base.PerformLayout();
		}
	}
}
