/*
 * Shows a grid of account rows, one field per row, so the user can enter a new value for the field
 * chosen in the linked entity, then saves and runs the batch update through that entity. The host
 * calls Init first, which builds the controls, and then InitEntity, which supplies oCleVaan; Load
 * then sets up the toolbar and the grid, and the editor for xx_valorenew is chosen from
 * oCleVaan.strCampo. On first activation the entity fills dsAutm, and its ANAGRA table is bound to
 * the grid through dcAutm. Closing, exiting, Elabora and row changes all go through Salva, and a
 * false result stops or cancels the action.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using Microsoft.VisualBasic;

namespace SytaVan
{
	public class FRM__AUTM : FRM__CHIL
	{



		/// <summary>
		/// Set only by InitEntity. It supplies strCampo and strDescr, which pick the editor and the
		/// zoom for xx_valorenew, and it runs every open, save, restore and process call, so it
		/// must be set before Load fires.
		/// </summary>
		public CLE__VAAN oCleVaan;

		public CLE__CLDP oCallParams;


		/// <summary>
		/// Passed by ref to AutmApri, which fills it, and its ANAGRA table becomes the grid source.
		/// FormClosed disposes it.
		/// </summary>
		public DataSet dsAutm;

		/// <summary>
		/// Sits between the ANAGRA table and the grid; its Position and Filter tell AutmRipristina
		/// which row to restore.
		/// </summary>
		public BindingSource dcAutm;



		public DataTable dttAutm;
		public DataRow[] dtrAutm;

		#region " Gestione oggetti "
		#region  Codice generato da Progettazione Windows Form 


		///!!! ** ATTENZIONE ** !!! 
		///MODIFICANDO IL CODICE ALL'INTERNO DEL METODO InitializeComponent USANDO IL CODE EDITOR POTREBBERO VERIFICARSI ERRORI IMPREVISTI DI CUI NON SARA' POSSIBILE RISALIRE ALLA CAUSA. 
		[DebuggerStepThrough()]
		public virtual void InitializeComponent()
		{
			components = new Container();
			ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM__AUTM));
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
			((ISupportInitialize)this.NtsBarManager1).BeginInit();
			((ISupportInitialize)this.pnTop).BeginInit();
			this.pnTop.SuspendLayout();
			((ISupportInitialize)this.grAutm).BeginInit();
			((ISupportInitialize)this.grvAutm).BeginInit();
			this.SuspendLayout();
			//
			//frmPopup
			//
			//
			//frmPopup.Appearance
			//
			this.frmPopup.Appearance.BackColor = Color.Red;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("frmPopup.Appearance.Image")));
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
			this.frmPopup.ClientSize = new System.Drawing.Size(77, 21);
			//
			//frmAuto
			//
			//
			//frmAuto.Appearance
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
			this.NtsBarManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] { this.tlbRecordSalva, this.tlbRecordRipristina, this.tlbZoom, this.tlbGuida, this.tlbEsci, this.tlbStrumenti, this.tlbElabora, this.tlbRipristina, this.tlbRecordCancella });
			this.NtsBarManager1.MaxItemId = 19;
			//
			//tlbMain
			//
			this.tlbMain.BarName = "tlbMain";
			this.tlbMain.DockCol = 0;
			this.tlbMain.DockRow = 0;
			this.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
			this.tlbMain.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] { new DevExpress.XtraBars.LinkPersistInfo(this.tlbElabora), new DevExpress.XtraBars.LinkPersistInfo(this.tlbRipristina), new DevExpress.XtraBars.LinkPersistInfo(this.tlbRecordSalva, true), new DevExpress.XtraBars.LinkPersistInfo(this.tlbRecordCancella), new DevExpress.XtraBars.LinkPersistInfo(this.tlbRecordRipristina), new DevExpress.XtraBars.LinkPersistInfo(this.tlbZoom), new DevExpress.XtraBars.LinkPersistInfo(this.tlbStrumenti, true), new DevExpress.XtraBars.LinkPersistInfo(this.tlbGuida, true), new DevExpress.XtraBars.LinkPersistInfo(this.tlbEsci) });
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
			this.tlbElabora.Id = 16;
			this.tlbElabora.Name = "tlbElabora";
			this.tlbElabora.Visible = true;
			//
			//tlbRipristina
			//
			this.tlbRipristina.Caption = "Ripristina";
			this.tlbRipristina.Glyph = (System.Drawing.Image)resources.GetObject("tlbRipristina.Glyph");
			this.tlbRipristina.Id = 17;
			this.tlbRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut(Keys.F8);
			this.tlbRipristina.Name = "tlbRipristina";
			this.tlbRipristina.Visible = true;
			//
			//tlbRecordSalva
			//
			this.tlbRecordSalva.Caption = "Salva";
			this.tlbRecordSalva.Glyph = (System.Drawing.Image)resources.GetObject("tlbRecordSalva.Glyph");
			this.tlbRecordSalva.Id = 1;
			this.tlbRecordSalva.ItemShortcut = new DevExpress.XtraBars.BarShortcut(Keys.F9 | Keys.Shift);
			this.tlbRecordSalva.Name = "tlbRecordSalva";
			this.tlbRecordSalva.Visible = true;
			//
			//tlbRecordRipristina
			//
			this.tlbRecordRipristina.Caption = "Ripristina";
			this.tlbRecordRipristina.Glyph = (System.Drawing.Image)resources.GetObject("tlbRecordRipristina.Glyph");
			this.tlbRecordRipristina.Id = 3;
			this.tlbRecordRipristina.ItemShortcut = new DevExpress.XtraBars.BarShortcut(Keys.F8 | Keys.Shift);
			this.tlbRecordRipristina.Name = "tlbRecordRipristina";
			this.tlbRecordRipristina.Visible = true;
			//
			//tlbZoom
			//
			this.tlbZoom.Caption = "Zoom";
			this.tlbZoom.Glyph = (System.Drawing.Image)resources.GetObject("tlbZoom.Glyph");
			this.tlbZoom.Id = 4;
			this.tlbZoom.ItemShortcut = new DevExpress.XtraBars.BarShortcut(Keys.F5);
			this.tlbZoom.Name = "tlbZoom";
			this.tlbZoom.Visible = true;
			//
			//tlbStrumenti
			//
			this.tlbStrumenti.Caption = "Strumenti";
			this.tlbStrumenti.Glyph = (System.Drawing.Image)resources.GetObject("tlbStrumenti.Glyph");
			this.tlbStrumenti.Id = 14;
			this.tlbStrumenti.Name = "tlbStrumenti";
			this.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu;
			this.tlbStrumenti.Visible = true;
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
			//pnTop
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
			this.pnTop.TabIndex = 4;
			this.pnTop.Text = "NtsPanel1";
			//
			//lbInfo
			//
			this.lbInfo.AutoSize = true;
			this.lbInfo.BackColor = System.Drawing.Color.Transparent;
			this.lbInfo.Location = new System.Drawing.Point(16, 11);
			this.lbInfo.Name = "lbInfo";
			this.lbInfo.NTSDbField = "";
			this.lbInfo.Size = new System.Drawing.Size(369, 13);
			this.lbInfo.TabIndex = 0;
			this.lbInfo.Text = "Verranno elaborati solo i conti con il nuovo valore diverso dal vecchio valore";
			this.lbInfo.Tooltip = "";
			this.lbInfo.UseMnemonic = false;
			//
			//grAutm
			//
			this.grAutm.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grAutm.EmbeddedNavigator.Name = "";
			this.grAutm.Location = new System.Drawing.Point(0, 62);
			this.grAutm.MainView = this.grvAutm;
			this.grAutm.Name = "grAutm";
			this.grAutm.Size = new System.Drawing.Size(667, 304);
			this.grAutm.TabIndex = 5;
			this.grAutm.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.grvAutm });
			//
			//grvAutm
			//
			this.grvAutm.ActiveFilterEnabled = false;
			this.grvAutm.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { this.xx_cod, this.xx_descr, this.xx_campoold, this.xx_valorenew });
			this.grvAutm.CustomizationFormBounds = new System.Drawing.Rectangle(680, 326, 208, 170);
			this.grvAutm.Enabled = true;
			this.grvAutm.GridControl = this.grAutm;
			this.grvAutm.GroupFooterShowMode = GroupFooterShowMode.Hidden;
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
			this.grvAutm.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
			this.grvAutm.OptionsView.ShowGroupPanel = false;
			this.grvAutm.RowHeight = 16;
			//
			//xx_cod
			//
			this.xx_cod.AppearanceCell.Options.UseBackColor = true;
			this.xx_cod.AppearanceCell.Options.UseTextOptions = true;
			this.xx_cod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.xx_cod.Caption = "Conto";
			this.xx_cod.Enabled = true;
			this.xx_cod.FieldName = "xx_cod";
			this.xx_cod.FilterMode = ColumnFilterMode.DisplayText;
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
			//xx_descr
			//
			this.xx_descr.AppearanceCell.Options.UseBackColor = true;
			this.xx_descr.AppearanceCell.Options.UseTextOptions = true;
			this.xx_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.xx_descr.Caption = "Descr";
			this.xx_descr.Enabled = true;
			this.xx_descr.FieldName = "xx_descr";
			this.xx_descr.FilterMode = ColumnFilterMode.DisplayText;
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
			//xx_campoold
			//
			this.xx_campoold.AppearanceCell.Options.UseBackColor = true;
			this.xx_campoold.AppearanceCell.Options.UseTextOptions = true;
			this.xx_campoold.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.xx_campoold.Caption = "Valore campo";
			this.xx_campoold.Enabled = true;
			this.xx_campoold.FieldName = "xx_campoold";
			this.xx_campoold.FilterMode = ColumnFilterMode.DisplayText;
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
			//xx_valorenew
			//
			this.xx_valorenew.AppearanceCell.Options.UseBackColor = true;
			this.xx_valorenew.AppearanceCell.Options.UseTextOptions = true;
			this.xx_valorenew.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
			this.xx_valorenew.Caption = "Nuovo valore";
			this.xx_valorenew.Enabled = true;
			this.xx_valorenew.FieldName = "xx_valorenew";
			this.xx_valorenew.FilterMode = ColumnFilterMode.DisplayText;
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
			//tlbRecordCancella
			//
			this.tlbRecordCancella.Caption = "Cancella";
			this.tlbRecordCancella.Glyph = (System.Drawing.Image)resources.GetObject("tlbRecordCancella.Glyph");
			this.tlbRecordCancella.Id = 18;
			this.tlbRecordCancella.ItemShortcut = new DevExpress.XtraBars.BarShortcut(Keys.F4 | Keys.Shift);
			this.tlbRecordCancella.Name = "tlbRecordCancella";
			this.tlbRecordCancella.Visible = true;
			//
			//FRM__AUTM
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.ClientSize = new System.Drawing.Size(667, 366);
			this.Controls.Add(this.grAutm);
			this.Controls.Add(this.pnTop);
			this.Controls.Add(this.barDockControlLeft);
			this.Controls.Add(this.barDockControlRight);
			this.Controls.Add(this.barDockControlBottom);
			this.Controls.Add(this.barDockControlTop);
			this.Name = "FRM__AUTM";
			this.Text = "ELABORAZIONE IN GRIGLIA";
			((ISupportInitialize)this.NtsBarManager1).EndInit();
			((ISupportInitialize)this.pnTop).EndInit();
			this.pnTop.ResumeLayout(false);
			this.pnTop.PerformLayout();
			((ISupportInitialize)this.grAutm).EndInit();
			((ISupportInitialize)this.grvAutm).EndInit();
			this.ResumeLayout(false);
		}
		/// <summary>
		/// Assigned in InitializeComponent, so it stays null until Init runs; Dispose checks for
		/// that.
		/// </summary>
		private IContainer components;

		#endregion

		/// <summary>
		/// Backing fields for the toolbar-button properties below, whose setters move the ItemClick
		/// handler whenever the button is replaced.
		/// </summary>
		private NTSBarButtonItem _tlbRecordSalva;
		private NTSBarButtonItem _tlbRecordRipristina;
		private NTSBarButtonItem _tlbZoom;
		private NTSBarButtonItem _tlbGuida;
		private NTSBarButtonItem _tlbEsci;
		private NTSBarButtonItem _tlbElabora;
		private NTSBarButtonItem _tlbRipristina;
		private NTSBarButtonItem _tlbRecordCancella;

		public virtual NTSBarManager NtsBarManager1 { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual DevExpress.XtraBars.BarDockControl barDockControlTop { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual DevExpress.XtraBars.BarDockControl barDockControlBottom { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual DevExpress.XtraBars.BarDockControl barDockControlLeft { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual DevExpress.XtraBars.BarDockControl barDockControlRight { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSBar tlbMain { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		/// <summary>
		/// The setter detaches tlbRecordSalva_ItemClick from the old button and attaches it to the
		/// new one, so the assignment in InitializeComponent is what wires the click; a null value
		/// leaves no handler.
		/// </summary>
		public virtual NTSBarButtonItem tlbRecordSalva { [DebuggerNonUserCode] get { return this._tlbRecordSalva; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbRecordSalva == null)) { this._tlbRecordSalva.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRecordSalva_ItemClick); } this._tlbRecordSalva = value; if (!(this._tlbRecordSalva == null)) { this._tlbRecordSalva.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRecordSalva_ItemClick); } } }

		public virtual NTSBarButtonItem tlbRecordRipristina { [DebuggerNonUserCode] get { return this._tlbRecordRipristina; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbRecordRipristina == null)) { this._tlbRecordRipristina.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRecordRipristina_ItemClick); } this._tlbRecordRipristina = value; if (!(this._tlbRecordRipristina == null)) { this._tlbRecordRipristina.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRecordRipristina_ItemClick); } } }

		public virtual NTSBarButtonItem tlbZoom { [DebuggerNonUserCode] get { return this._tlbZoom; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbZoom == null)) { this._tlbZoom.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbZoom_ItemClick); } this._tlbZoom = value; if (!(this._tlbZoom == null)) { this._tlbZoom.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbZoom_ItemClick); } } }

		public virtual NTSBarButtonItem tlbGuida { [DebuggerNonUserCode] get { return this._tlbGuida; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbGuida == null)) { this._tlbGuida.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbGuida_ItemClick); } this._tlbGuida = value; if (!(this._tlbGuida == null)) { this._tlbGuida.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbGuida_ItemClick); } } }

		public virtual NTSBarButtonItem tlbEsci { [DebuggerNonUserCode] get { return this._tlbEsci; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbEsci == null)) { this._tlbEsci.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbEsci_ItemClick); } this._tlbEsci = value; if (!(this._tlbEsci == null)) { this._tlbEsci.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbEsci_ItemClick); } } }

		public virtual NTSBarButtonItem tlbElabora { [DebuggerNonUserCode] get { return this._tlbElabora; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbElabora == null)) { this._tlbElabora.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbElabora_ItemClick); } this._tlbElabora = value; if (!(this._tlbElabora == null)) { this._tlbElabora.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbElabora_ItemClick); } } }

		public virtual NTSBarButtonItem tlbRipristina { [DebuggerNonUserCode] get { return this._tlbRipristina; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbRipristina == null)) { this._tlbRipristina.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRipristina_ItemClick); } this._tlbRipristina = value; if (!(this._tlbRipristina == null)) { this._tlbRipristina.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRipristina_ItemClick); } } }

		public virtual NTSGrid grAutm { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSGridView grvAutm { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSGridColumn xx_cod { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSGridColumn xx_descr { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSGridColumn xx_campoold { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSGridColumn xx_valorenew { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSPanel pnTop { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSLabel lbInfo { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }

		public virtual NTSBarButtonItem tlbRecordCancella { [DebuggerNonUserCode] get { return this._tlbRecordCancella; } [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set { if (!(this._tlbRecordCancella == null)) { this._tlbRecordCancella.ItemClick -= new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRecordCancella_ItemClick); } this._tlbRecordCancella = value; if (!(this._tlbRecordCancella == null)) { this._tlbRecordCancella.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tlbRecordCancella_ItemClick); } } }

		public virtual NTSBarSubItem tlbStrumenti { [DebuggerNonUserCode] get; [DebuggerNonUserCode] [MethodImpl(MethodImplOptions.Synchronized)] set; }
		#endregion

		/// <summary>
		/// Each constructed instance adds a WeakReference to itself under a lock, so the shared
		/// list never keeps a closed form alive.
		/// </summary>
		private readonly static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
		[DebuggerNonUserCode()]
		public FRM__AUTM() : base()
		{

			// Handlers are wired here and not in InitializeComponent, so they exist even before
			// Init builds the controls.
			base.ActivatedFirst += FRM__AUTM_ActivatedFirst;
			this.Load += FRM__AUTM_Load;
			this.FormClosed += FRM__AUTM_FormClosed;
			this.FormClosing += FRM__AUTM_FormClosing;
			lock (__ENCList)
				__ENCList.Add(new WeakReference(this));


			// An empty DataSet is created here so AutmApri has a target to fill by ref.
			dsAutm = new DataSet();
			dcAutm = new BindingSource();

			dttAutm = null;
			dtrAutm = null;

			// Stays empty until SettaTabellaZoom maps strCampo to a lookup table; the zoom handler
			// only treats "COMUNI" specially.
			strTabella = "";
		}
		/// <summary>
		/// Lookup table for the current field, such as "COMUNI" for an_cap or "Zone" for an_zona,
		/// or "" when the field has none.
		/// </summary>
		public string strTabella;

		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// components exists only after Init has called InitializeComponent, hence the null
			// check.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region "Init"

		/// <summary>
		/// Stores the menu, the app and the call parameters, resolves the company, then builds the
		/// controls. It always returns true.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{

			oMenu = Menu;
			oApp = this.oMenu.App;

			this.oCallParams = Param;

			// An empty Ditta falls back to the application's current company, so callers that omit
			// it work on oApp.Ditta.
			if (Operators.CompareString(Ditta, "", false) != 0)
			{
				DittaCorrente = Ditta;
			}
			else
			{
				DittaCorrente = this.oApp.Ditta;
			}
			GctlTipoDoc = "";

			// The controls are built here and not in the constructor, so no grid or toolbar exists
			// before Init. The designer size then becomes the minimum, so the form cannot be
			// shrunk below 667×366 client plus frame.
			InitializeComponent();
			MinimumSize = this.Size;
			return true;
		}
		#endregion

		#region "InitControls"
		public virtual void InitControls()
		{
			// InitControlsBeginEndInit is called with false here and with true at the end, around
			// the whole setup, including when the setup fails.
			InitControlsBeginEndInit(this, false);

			try
			{
				// Any failure while setting the toolbar glyph paths is swallowed, so a missing
				// image does not stop the tooltip and grid setup that follows.
				try
				{
					//Setto icone
					this.tlbElabora.GlyphPath = oApp.ChildImageDir + "\\elabora.gif";
					this.tlbRipristina.GlyphPath = oApp.ChildImageDir + "\\restore.gif";
					this.tlbRecordSalva.GlyphPath = oApp.ChildImageDir + "\\recagg.gif";
					this.tlbRecordCancella.GlyphPath = oApp.ChildImageDir + "\\recdelete.gif";
					this.tlbRecordRipristina.GlyphPath = oApp.ChildImageDir + "\\recrestore.gif";
					this.tlbZoom.GlyphPath = oApp.ChildImageDir + "\\zoom.gif";
					this.tlbStrumenti.GlyphPath = oApp.ChildImageDir + "\\options.gif";
					this.tlbGuida.GlyphPath = oApp.ChildImageDir + "\\help.gif";
					this.tlbEsci.GlyphPath = oApp.ChildImageDir + "\\exit.gif";
				}
				catch (Exception)
				{
				}

				//setto tooltip della toolbar
				this.tlbMain.NTSSetToolTip();

				//setto parametri griglia
				object objThis = this;
				// The grid caption goes through oApp.Tr with a numeric key and an Italian fallback
				// text.
				this.grvAutm.NTSSetParam(oMenu, oApp.Tr(ref objThis, 128788387058196329, "Griglia elaborazione"));

				//disabilito i campi della griglia
				this.xx_cod.Enabled = false;
				this.xx_descr.Enabled = false;
				this.xx_campoold.Enabled = false;

				// Overrides the designer's NTSAllowInsert = true, so rows come only from the
				// entity and the user cannot add any; deleting stays allowed.
				this.grvAutm.NTSAllowInsert = false;

				// The script hook runs last, after the built-in setup, and any exception it throws
				// goes to GestError like the rest.
				NTSScriptExec("InitControls", this, null);

			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}

			InitControlsBeginEndInit(this, true);

		}

		#endregion

		#region "Init Entity"

		/// <summary>
		/// Subscribes GestisciEventiEntity to the entity's RemoteEvent; calling this twice
		/// subscribes the handler twice.
		/// </summary>
		public virtual void InitEntity(ref CLE__VAAN cleVaan)
		{

			this.oCleVaan = cleVaan;

			this.oCleVaan.RemoteEvent += new NTSEventHandler(this.GestisciEventiEntity);
		}

		#endregion

		#region "Salva"
		/// <summary>
		/// Returns true when the current row may be left: it was saved, it was restored, or the
		/// grid reported nothing to decide. Returns false when the user cancelled, a check or save
		/// failed, or an exception occurred, because Salva stays at its default false.
		/// </summary>
		public virtual bool Salva()
		{
			bool Salva = default;
			DialogResult Answer = default;


			try
			{
				// Commits the value still in the active editor first, so the grid sees the latest
				// edit before it decides whether the row changed.
				ValidaLastControl();

				// The grid uses the entity's AutmRecordIsChanged to decide whether to ask; the
				// result is read as Yes (save), No (discard) or Cancel (stay).
				Answer = (DialogResult)this.grvAutm.NTSSalvaRigaCorrente(this.dcAutm, this.oCleVaan.AutmRecordIsChanged, false);

				switch (Answer)
				{
					case DialogResult.Yes:
						{

							// A Yes still fails if GctlControllaOutNotEqual or AutmSalva(false)
							// returns false, so the caller keeps the row or the form open.
							if (!GctlControllaOutNotEqual())
							{
								return false;
							}

							if (!this.oCleVaan.AutmSalva(false))
							{
								return false;
							}
							break;
						}

					case DialogResult.No:
						{

							// On No the entity restores the row at the binding source's current
							// position, under the current filter, discarding the edit.
							this.oCleVaan.AutmRipristina(this.dcAutm.Position, this.dcAutm.Filter);
							break;
						}

					case DialogResult.Cancel:
						{
							return false;
						}
				}

				// Any answer other than Yes, No or Cancel also ends here and returns true.
				Salva = true;
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}

			return Salva;
		}
		#endregion


		#region "Events"

		public virtual void FRM__AUTM_ActivatedFirst(object sender, EventArgs e)
		{

			try
			{

				// AutmApri fills dsAutm for the current company. On failure the form is asked to
				// close, but the lines below still run.
				if (!this.oCleVaan.AutmApri(DittaCorrente, ref dsAutm))
					Close();

				// The binding source wraps the ANAGRA table, and the grid binds to the binding
				// source rather than to the table, so Position and Filter stay in one place.
				dcAutm.DataSource = dsAutm.Tables["ANAGRA"];

				grAutm.DataSource = dcAutm;

				// The rules are applied only after the grid has its data source.
				GctlSetRoules();
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}

		}




		public virtual void FRM__AUTM_Load(object sender, EventArgs e)
		{

			try
			{

				// InizializzaControlli runs after InitControls and reads oCleVaan, so InitEntity
				// must already have been called when Load fires.
				InitControls();

				InizializzaControlli();

			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}


		public virtual void FRM__AUTM_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				// Both data objects are disposed when the form is gone; any exception here is
				// ignored.
				this.dcAutm.Dispose();
				this.dsAutm.Dispose();
			}
			catch (Exception)
			{
			}
		}

		public virtual void FRM__AUTM_FormClosing(object sender, FormClosingEventArgs e)
		{

			// Every close, including Close calls from the toolbar, passes through here, and a
			// false from Salva keeps the form open.
			if (!Salva())
			{
				e.Cancel = true;
			}

		}
		#region "tlb"
		public virtual void tlbElabora_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{

				// The row being edited is saved first; a cancelled or failed save stops here,
				// before ElaboraGriglia.
				if (!Salva())
				{
					return;
				}

				// If ElaboraGriglia fails the form stays open with its data; it closes only after
				// a successful run.
				if (!this.oCleVaan.ElaboraGriglia())
				{
					return;
				}

				Close();
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}

		}
		public virtual void tlbRipristina_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				// Closing still raises FormClosing, so any pending row edit goes through Salva
				// before the form goes away.
				Close();
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}
		public virtual void tlbRecordSalva_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				// The result is ignored; the Yes/No/Cancel prompt and any error messages already
				// tell the user what happened.
				Salva();
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}

		}
		public virtual void tlbRecordCancella_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				DataRow dtrDeleted = null;

				// If the grid refuses or the user declines the delete, nothing is sent to the
				// entity; otherwise AutmSalva(true) persists the deletion at once.
				if (!this.grvAutm.NTSDeleteRigaCorrente(this.dcAutm, true, ref dtrDeleted))
				{
					return;
				}

				this.oCleVaan.AutmSalva(true);
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}
		public virtual void tlbRecordRipristina_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			try
			{
				// The restore is bracketed: the Before call can veto it, the entity reloads the
				// row at the current position and filter, and the After call lets the grid
				// refresh.
				if (!this.grvAutm.NTSRipristinaRigaCorrenteBefore(this.dcAutm, true))
				{
					return;
				}
				this.oCleVaan.AutmRipristina(this.dcAutm.Position, this.dcAutm.Filter);
				this.grvAutm.NTSRipristinaRigaCorrenteAfter();
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}
		public virtual void tlbZoom_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{

			Control objControlloCorrente = null;
			var dummyDataTable = new DataTable();
			var dummyPATB = new CLE__PATB();


			try
			{
				// With no control to zoom on, nothing happens.
				objControlloCorrente = NTSFindControlForZoom();

				if (objControlloCorrente == null)
				{
					return;
				}
				// The check is on the type name: any control whose type name does not contain
				// "NTSGrid" gets the standard zoom.
				if (!(objControlloCorrente.GetType().ToString().IndexOf("NTSGrid") > -1))
				{
					NTSCallStandardZoom();
				}
				else
				{
					// Inside the grid only the xx_valorenew column zooms; focus on any other
					// column does nothing.
					if (Operators.CompareString(this.grvAutm.FocusedColumn.Name, "xx_valorenew", false) == 0)
					{
						if (Operators.CompareString(strTabella.ToUpper(), "COMUNI", false) == 0)
						{
							// Example: with strCampo "an_cap", strTabella is "COMUNI"; the typed
							// text seeds a fast zoom on ZOOMCOMUNI, and if the user picks an
							// entry, strIn is no longer empty and the code is checked below.
							string strValore = CLN__STD.NTSCStr(this.grvAutm.EditingValue);
							object argoPatb = dummyPATB;
							NTSZOOM.SetFastZoom(strValore, ref argoPatb);
							NTSZOOM.strIn = "";
							NTSZOOM.ZoomStrIn("ZOOMCOMUNI", DittaCorrente, ref argoPatb);
							if (Operators.CompareString(NTSZOOM.strIn, "", false) != 0)
							{
								string strDescr = "";
								// After a successful check, the co_cap of the first returned row,
								// not the picked code itself, is written into the focused cell.
								if (oMenu.ValCodiceDb(NTSZOOM.strIn, DittaCorrente, "COMUNI", "S", ref strDescr, ref dummyDataTable, "", "", ""))
									this.grvAutm.SetFocusedValue(CLN__STD.NTSCStr(dummyDataTable.Rows[0]["co_cap"]));
							}
						}
						else
						{
							NTSCallStandardZoom();
						}
					}
				}
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}

		public virtual void tlbGuida_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// Sends F1 as a keystroke, so the help shown is whatever the focused control or the
			// form handles for that key.
			SendKeys.Send("{F1}");
		}
		public virtual void tlbEsci_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// If Salva fails the form stays open; otherwise Close raises FormClosing as well.
			if (!Salva())
			{
				return;
			}
			Close();
		}
		#endregion

		public virtual void grvAutm_NTSBeforeRowUpdate(object sender, RowAllowEventArgs e)
		{
			try
			{
				// Moving off a row first runs Salva; if it returns false, e.Allow is cleared and
				// the grid keeps the focus on the edited row.
				if (!Salva())
				{
					e.Allow = false;
				}
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}

		#endregion



		#region "Funzioni"



		public virtual void InizializzaControlli()
		{
			// A new table is made on each call, so only the combo branch that matches adds rows to
			// it.
			var dummyDataTable = new DataTable();

			try
			{
				// The branches are tested in order and the first match wins; each sets the editor
				// type and its arguments for xx_valorenew from strCampo, with strDescr as the
				// column's label.
				string strCampo = this.oCleVaan.strCampo;

				if (Operators.CompareString(strCampo, "an_prov", false) == 0)
				{
					// The numeric third argument to NTSSetParamSTR differs per field; fields that
					// share a value share a branch, such as an_numdic and an_numdicp.
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 2);
				}
				else if (Operators.CompareString(strCampo, "an_porto", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 1);
				}
				else if (Operators.CompareString(strCampo, "an_rating", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 1);
				}
				else if (Operators.CompareString(strCampo, "an_codvfde", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 4);
				}
				else if (Operators.CompareString(strCampo, "an_numdic", false) == 0 || Operators.CompareString(strCampo, "an_numdicp", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 7);
				}
				else if (Operators.CompareString(strCampo, "an_kpccee", false) == 0 || Operators.CompareString(strCampo, "an_kpccee2", false) == 0 || Operators.CompareString(strCampo, "an_rifricd", false) == 0 || Operators.CompareString(strCampo, "an_rifrica", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 8);
				}
				else if (Operators.CompareString(strCampo, "an_datdic", false) == 0 || Operators.CompareString(strCampo, "an_datdicp", false) == 0 || Operators.CompareString(strCampo, "an_scaddic", false) == 0)
				{
					// The declaration and expiry date fields all get the same date editor.
					this.xx_valorenew.NTSSetParamDATA(oMenu, this.oCleVaan.strDescr, true);
				}
				else if (Operators.CompareString(strCampo, "an_cap", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 9);
				}
				else if (Operators.CompareString(strCampo, "an_coddicv", false) == 0 || Operators.CompareString(strCampo, "an_coddica", false) == 0)
				{
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 12);
				}
				else if (Operators.CompareString(strCampo, "an_privato", false) == 0)
				{
					// Only an_privato also sets the cell alignment to Near before the string
					// setup.
					this.xx_valorenew.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near;
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 1);
				}
				else if (Operators.CompareString(strCampo, "an_zona", false) == 0 || Operators.CompareString(strCampo, "an_categ", false) == 0 || Operators.CompareString(strCampo, "an_codese", false) == 0 || Operators.CompareString(strCampo, "an_codpag", false) == 0 || Operators.CompareString(strCampo, "an_agente", false) == 0 || Operators.CompareString(strCampo, "an_valuta", false) == 0 || Operators.CompareString(strCampo, "an_claprov", false) == 0 || Operators.CompareString(strCampo, "an_clascon", false) == 0 || Operators.CompareString(strCampo, "an_vett", false) == 0 || Operators.CompareString(strCampo, "an_agente2", false) == 0 || Operators.CompareString(strCampo, "an_codling", false) == 0 || Operators.CompareString(strCampo, "an_codbanc", false) == 0 || Operators.CompareString(strCampo, "an_agcontrop", false) == 0 || Operators.CompareString(strCampo, "an_codntra", false) == 0 || Operators.CompareString(strCampo, "an_codcana", false) == 0 || Operators.CompareString(strCampo, "an_codtpbf", false) == 0 || Operators.CompareString(strCampo, "an_vett2", false) == 0 || Operators.CompareString(strCampo, "an_codtcdc", false) == 0)
				{
					// All these coded fields share one numeric setup with the arguments "0", 4, 0
					// and 9999; an_listino below differs only in using -2 instead of 0.
					this.xx_valorenew.NTSSetParamNUM(oMenu, this.oCleVaan.strDescr, "0", 4, 0, 9999);
				}
				else if (Operators.CompareString(strCampo, "an_listino", false) == 0)
				{
					this.xx_valorenew.NTSSetParamNUM(oMenu, this.oCleVaan.strDescr, "0", 4, -2, 9999);
				}
				else if (Operators.CompareString(strCampo, "an_mesees1", false) == 0 || Operators.CompareString(strCampo, "an_mesees2", false) == 0)
				{
					this.xx_valorenew.NTSSetParamNUM(oMenu, this.oCleVaan.strDescr, "0", 2, 0, 12);
				}
				else if (Operators.CompareString(strCampo, "an_giofiss", false) == 0)
				{
					this.xx_valorenew.NTSSetParamNUM(oMenu, this.oCleVaan.strDescr, "0", 2, 0, 31);
				}
				else if (Operators.CompareString(strCampo, "an_controp", false) == 0)
				{
					this.xx_valorenew.NTSSetParamNUM(oMenu, this.oCleVaan.strDescr, "0", 9, 0, 999999999);
				}
				else if (Operators.CompareString(strCampo, "an_maxdic", false) == 0)
				{
					this.xx_valorenew.NTSSetParamNUM(oMenu, this.oCleVaan.strDescr, "0", 12, 0, 999999999999m);
				}
				else if (Operators.CompareString(strCampo, "an_spinc", false) == 0 || Operators.CompareString(strCampo, "an_bolli", false) == 0)
				{

					// Fixed code/text pairs: the combo shows "val" and stores "cod". Both columns
					// get the same list, so the old value is also shown as text; AcceptChanges
					// leaves the rows unchanged.
					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "S", "Sì" });
					dummyDataTable.Rows.Add(new object[] { "N", "No" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_fatt", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "A", "Accompagnatoria" });
					dummyDataTable.Rows.Add(new object[] { "B", "Per bolla" });
					dummyDataTable.Rows.Add(new object[] { "D", "Riep. per Destin." });
					dummyDataTable.Rows.Add(new object[] { "R", "Riepilogativa" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_gcons", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "8", "(Qualsiasi)" });
					dummyDataTable.Rows.Add(new object[] { "1", "Lunedì" });
					dummyDataTable.Rows.Add(new object[] { "2", "Martedì" });
					dummyDataTable.Rows.Add(new object[] { "3", "Mercoledì" });
					dummyDataTable.Rows.Add(new object[] { "4", "Giovedì" });
					dummyDataTable.Rows.Add(new object[] { "5", "Venerdì" });
					dummyDataTable.Rows.Add(new object[] { "6", "Sabato" });
					dummyDataTable.Rows.Add(new object[] { "7", "Domenica" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_usaem", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "N", "Microsoft Fax" });
					dummyDataTable.Rows.Add(new object[] { "S", "E-mail Internet" });
					dummyDataTable.Rows.Add(new object[] { "N", "WinFax PRO Symantec" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_status", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "A", "Attivo" });
					dummyDataTable.Rows.Add(new object[] { "I", "Inattivo" });
					dummyDataTable.Rows.Add(new object[] { "P", "Potenziale" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_perfatt", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { " ", "(Qualsiasi)" });
					dummyDataTable.Rows.Add(new object[] { "G", "Giornaliera" });
					dummyDataTable.Rows.Add(new object[] { "M", "Mensile" });
					dummyDataTable.Rows.Add(new object[] { "Q", "Quattordicinale" });
					dummyDataTable.Rows.Add(new object[] { "S", "Settimanale" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_tpsogiva", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "N", "Normale" });
					dummyDataTable.Rows.Add(new object[] { "L", "Escluso da Iva 11" });
					dummyDataTable.Rows.Add(new object[] { "I", "Intracee" });
					dummyDataTable.Rows.Add(new object[] { "E", "Extracee" });
					dummyDataTable.Rows.Add(new object[] { "R", "R.S.M." });
					dummyDataTable.Rows.Add(new object[] { "D", "Dogana" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else if (Operators.CompareString(strCampo, "an_trating", false) == 0)
				{

					dummyDataTable.Columns.Add("cod", typeof(string));
					dummyDataTable.Columns.Add("val", typeof(string));
					dummyDataTable.Rows.Add(new object[] { "1", "Inderogabile" });
					dummyDataTable.Rows.Add(new object[] { "2", "Certo" });
					dummyDataTable.Rows.Add(new object[] { "3", "Incerto" });
					dummyDataTable.Rows.Add(new object[] { "4", "Inattendibile" });
					dummyDataTable.Rows.Add(new object[] { " ", "Non gestito" });
					dummyDataTable.AcceptChanges();
					this.xx_valorenew.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
					this.xx_campoold.NTSSetParamCMB(oMenu, this.oCleVaan.strDescr, dummyDataTable, "val", "cod");
				}
				else
				{
					// Any field not listed gets a plain string editor with 0 as its numeric
					// argument.
					this.xx_valorenew.NTSSetParamSTR(oMenu, this.oCleVaan.strDescr, 0);
				}

				// The zoom target is set after the editor, on the column that was just configured.
				SettaTabellaZoom();

			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}
		}


		public virtual bool SettaTabellaZoom()
		{
			bool SettaTabella = default;


			try
			{

				// The zoom is reset before the branches, so only an_cap and an_controp end up with
				// NTSForzaVisZoom true; those two set no zoom name.
				this.xx_valorenew.NTSForzaVisZoom = false;

				string strCampo = this.oCleVaan.strCampo;

				// an_cap is the only field whose table, "COMUNI", gets the special handling in
				// tlbZoom_ItemClick.
				if (Operators.CompareString(strCampo, "an_cap", false) == 0)
				{
					strTabella = "COMUNI";
					this.xx_valorenew.NTSForzaVisZoom = true;
				}
				else if (Operators.CompareString(strCampo, "an_controp", false) == 0)
				{
					strTabella = "ANAGRA";
					this.xx_valorenew.NTSForzaVisZoom = true;
				}
				else if (Operators.CompareString(strCampo, "an_zona", false) == 0)
				{
					// Each coded field names its table and a matching zoom; agente/agente2 and
					// vett/vett2 share one entry each.
					strTabella = "Zone";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABZONE");
				}
				else if (Operators.CompareString(strCampo, "an_categ", false) == 0)
				{
					strTabella = "Cate";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABCATE");
				}
				else if (Operators.CompareString(strCampo, "an_codese", false) == 0)
				{
					strTabella = "Civa";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABCIVA");
				}
				else if (Operators.CompareString(strCampo, "an_codpag", false) == 0)
				{
					strTabella = "Paga";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABPAGA");
				}
				else if (Operators.CompareString(strCampo, "an_agente", false) == 0 || Operators.CompareString(strCampo, "an_agente2", false) == 0)
				{
					strTabella = "Cage";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABCAGE");
				}
				else if (Operators.CompareString(strCampo, "an_valuta", false) == 0)
				{
					strTabella = "Valu";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABVALU");
				}
				else if (Operators.CompareString(strCampo, "an_claprov", false) == 0)
				{
					strTabella = "Cpcl";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABCPCL");
				}
				else if (Operators.CompareString(strCampo, "an_clascon", false) == 0)
				{
					strTabella = "Cscl";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABCSCL");
				}
				else if (Operators.CompareString(strCampo, "an_porto", false) == 0)
				{
					strTabella = "Port";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABPORT");
				}
				else if (Operators.CompareString(strCampo, "an_vett", false) == 0 || Operators.CompareString(strCampo, "an_vett2", false) == 0)
				{
					strTabella = "Vett";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABVETT");
				}
				else if (Operators.CompareString(strCampo, "an_codling", false) == 0)
				{
					strTabella = "Ling";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABLING");
				}
				else if (Operators.CompareString(strCampo, "an_codbanc", false) == 0)
				{
					strTabella = "Banc";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABBANC");
				}
				else if (Operators.CompareString(strCampo, "an_codntra", false) == 0)
				{
					strTabella = "Ntra";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABNTRA");
				}
				else if (Operators.CompareString(strCampo, "an_codcana", false) == 0)
				{
					strTabella = "Cana";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABCANA");
				}
				else if (Operators.CompareString(strCampo, "an_codtpbf", false) == 0)
				{
					strTabella = "Tpbf";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABTPBF");
				}
				else if (Operators.CompareString(strCampo, "an_codtcdc", false) == 0)
				{
					strTabella = "Tcdc";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABTCDC");
				}
				else if (Operators.CompareString(strCampo, "an_coddica", false) == 0)
				{
					strTabella = "Dica";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABDICA");
				}
				else if (Operators.CompareString(strCampo, "an_codvfde", false) == 0)
				{
					strTabella = "Vfde";
					this.xx_valorenew.NTSSetParamZoom("ZOOMTABVFDE");
				}
				else
				{
					// Unlisted fields clear both the table and the zoom name, so a zoom on
					// xx_valorenew falls back to the standard zoom.
					strTabella = "";
					this.xx_valorenew.NTSSetParamZoom("");
				}

				// Returns true unless an exception was reported; InizializzaControlli ignores the
				// result.
				SettaTabella = true;
			}
			catch (Exception Err)
			{
				object objThis = this;
				CLN__STD.GestError(Err, ref objThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
			}

			return SettaTabella;
		}
		#endregion
	}
}
