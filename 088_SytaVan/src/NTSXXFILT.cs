/*
 * Hosts an editable grid of filter rows (field, operator, from-value, to-value) bound to a
 * DataTable supplied by the CLEXXFILT entity, and turns the chosen rows into SQL or report query
 * text through that entity. The host must call NTSSetParam first, which finds the parent form,
 * creates and initialises the entity and applies the lock state; tables are then added or removed,
 * and InizializzaFiltri loads the field list, binds dttFilt and configures the columns. Focus
 * changes in the grid drive FocusedRowColumnChanged, which enables columns and writes a hint into
 * lbInfo, while Zoom opens lookups for values or field names. Most methods catch exceptions and
 * pass them to CLN__STD.GestError, so failures come back as false, an empty string or no change
 * instead of propagating.
 */
namespace SytaVan
{
	/// <summary>
	/// Shared state is oParent (the host form), oCleFilt (the entity), dttFilt with its
	/// BindingSource, and bFiltriSbloccati, which decides whether the field column can be edited.
	/// </summary>
	public class NTSXXFILT : NTSUserControl
	{
		public NTSXXFILT()
		{
			// Each instance adds a weak reference to itself to the static list, so the list never
			// keeps a disposed control alive; the lock is needed because all instances share that
			// one list.
			object __ENCAddToList = __ENCList;
			System.Threading.Monitor.Enter(__ENCAddToList);
			try
			{
				__ENCList.Add(new System.WeakReference(this));
			}
			finally
			{
				System.Threading.Monitor.Exit(__ENCAddToList);
			}
			// oParent stays null until NTSSetParam finds the host form, so InitControls must not
			// run before it: its first use of oParent sits outside the try block.
			oParent = null;
			// Starts unlocked; NTSSetParam applies the same state again through
			// ImpostaBloccoFiltri(true) once oParent and oApp exist.
			bFiltriSbloccati = true;
			InitializeComponent();
			// Taken after InitializeComponent has set the size to 399x193, so the control cannot
			// be shrunk below its designed layout.
			this.MinimumSize = this.Size;
		}
		
		//UserControl overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				
				// The component container is disposed only on an explicit dispose and only if it
				// was created; the finally block makes sure the base class is always disposed,
				// even when that throws.
				if (disposing && components != null)
				{
					this.components.Dispose();
				}
				
			}
			finally
			{
				base.Dispose(disposing);
			}
		}
		
		
		/// <summary>
		/// The FRM__CHIL form that hosts this control; it is used for init bracketing, enabling
		/// columns, remoting settings, the script object and the current company code.
		/// </summary>
		public virtual FRM__CHIL oParent
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._oParent;
			}
			// The Synchronized attribute makes each setter lock the instance while it assigns.
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._oParent = value;
			}
		}
		
		public virtual NTSPanel pnAll
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._pnAll;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._pnAll = value;
			}
		}
		
		public virtual NTSGrid grFilt
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._grFilt;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._grFilt = value;
			}
		}
		
		
		public virtual NTSGridView grvFilt
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._grvFilt;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				// The old view's handlers are removed before the new view is stored, so replacing
				// the view neither leaves handlers on the old view nor subscribes them twice;
				// assigning null just unhooks.
				if (this._grvFilt != null)
				{
					this._grvFilt.NTSFocusedRowChanged -= this.grvFilt_NTSFocusedRowChanged;
					this._grvFilt.NTSFocusedColumnChanged -= this.grvFilt_NTSFocusedColumnChanged;
				}
				this._grvFilt = value;
				if (this._grvFilt != null)
				{
					this._grvFilt.NTSFocusedRowChanged += this.grvFilt_NTSFocusedRowChanged;
					this._grvFilt.NTSFocusedColumnChanged += this.grvFilt_NTSFocusedColumnChanged;
				}
			}
		}
		
		
		public virtual NTSGridColumn xx_nome
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._xx_nome;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._xx_nome = value;
			}
		}
		
		public virtual NTSGridColumn xx_tipo
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._xx_tipo;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._xx_tipo = value;
			}
		}
		
		public virtual NTSGridColumn xx_valore
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._xx_valore;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._xx_valore = value;
			}
		}
		
		public virtual NTSPanel pnBottom
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._pnBottom;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._pnBottom = value;
			}
		}
		
		public virtual NTSLabel lbInfo
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._lbInfo;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._lbInfo = value;
			}
		}
		
		public virtual NTSButton cmdBloccoFiltri
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._cmdBloccoFiltri;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				// Same swap pattern as the grid view: Click moves from the old button to the new
				// one and is never hooked twice.
				if (this._cmdBloccoFiltri != null)
				{
					this._cmdBloccoFiltri.Click -= this.cmdBloccoFiltri_Click;
				}
				this._cmdBloccoFiltri = value;
				if (this._cmdBloccoFiltri != null)
				{
					this._cmdBloccoFiltri.Click += this.cmdBloccoFiltri_Click;
				}
			}
		}
		
		public virtual NTSButton cmdSalvaFiltri
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._cmdSalvaFiltri;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				if (this._cmdSalvaFiltri != null)
				{
					this._cmdSalvaFiltri.Click -= this.cmdSalvaFiltri_Click;
				}
				this._cmdSalvaFiltri = value;
				if (this._cmdSalvaFiltri != null)
				{
					this._cmdSalvaFiltri.Click += this.cmdSalvaFiltri_Click;
				}
			}
		}
		
		public virtual NTSCheckBox ckAncheValori
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._ckAncheValori;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._ckAncheValori = value;
			}
		}
		
		public virtual NTSGridColumn xx_descampo
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._xx_descampo;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._xx_descampo = value;
			}
		}
		
		public virtual NTSGridColumn xx_valorea
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return this._xx_valorea;
			}
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				this._xx_valorea = value;
			}
		}

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		private void InitializeComponent()
		{
			this.pnAll = new NTSPanel();
			this.grFilt = new NTSGrid();
			this.grvFilt = new NTSGridView();
			this.xx_nome = new NTSGridColumn();
			this.xx_descampo = new NTSGridColumn();
			this.xx_tipo = new NTSGridColumn();
			this.xx_valore = new NTSGridColumn();
			this.xx_valorea = new NTSGridColumn();
			this.pnBottom = new NTSPanel();
			this.ckAncheValori = new NTSCheckBox();
			this.cmdSalvaFiltri = new NTSButton();
			this.cmdBloccoFiltri = new NTSButton();
			this.lbInfo = new NTSLabel();
			((System.ComponentModel.ISupportInitialize) (this.pnAll)).BeginInit();
			this.pnAll.SuspendLayout();
			((System.ComponentModel.ISupportInitialize) (this.grFilt)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.grvFilt)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.pnBottom)).BeginInit();
			this.pnBottom.SuspendLayout();
			((System.ComponentModel.ISupportInitialize) (this.ckAncheValori.Properties)).BeginInit();
			this.SuspendLayout();
			//
			//pnAll
			//
			this.pnAll.AllowDrop = true;
			this.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pnAll.Appearance.Options.UseBackColor = true;
			this.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pnAll.Controls.Add(this.grFilt);
			this.pnAll.Controls.Add(this.pnBottom);
			this.pnAll.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnAll.Location = new System.Drawing.Point(0, 0);
			this.pnAll.Name = "pnAll";
			this.pnAll.NTSActiveTrasparency = true;
			this.pnAll.Size = new System.Drawing.Size(399, 193);
			this.pnAll.TabIndex = 0;
			this.pnAll.Text = "NtsPanel1";
			//
			//grFilt
			//
			this.grFilt.Dock = System.Windows.Forms.DockStyle.Fill;
			//
			//grFilt.EmbeddedNavigator
			//
			this.grFilt.EmbeddedNavigator.Name = "";
			this.grFilt.Location = new System.Drawing.Point(0, 0);
			this.grFilt.MainView = this.grvFilt;
			this.grFilt.Name = "grFilt";
			this.grFilt.Size = new System.Drawing.Size(399, 140);
			this.grFilt.TabIndex = 0;
			this.grFilt.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.grvFilt });
			//
			//grvFilt
			//
			this.grvFilt.ActiveFilterEnabled = false;
			this.grvFilt.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { this.xx_nome, this.xx_descampo, this.xx_tipo, this.xx_valore, this.xx_valorea });
			this.grvFilt.Enabled = true;
			this.grvFilt.GridControl = this.grFilt;
			this.grvFilt.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden;
			this.grvFilt.MinRowHeight = 14;
			this.grvFilt.Name = "grvFilt";
			this.grvFilt.NTSAllowDelete = true;
			this.grvFilt.NTSAllowInsert = true;
			this.grvFilt.NTSAllowUpdate = true;
			this.grvFilt.NTSMenuContext = null;
			this.grvFilt.OptionsCustomization.AllowRowSizing = true;
			this.grvFilt.OptionsFilter.AllowFilterEditor = false;
			this.grvFilt.OptionsNavigation.EnterMoveNextColumn = true;
			this.grvFilt.OptionsNavigation.UseTabKey = false;
			this.grvFilt.OptionsSelection.EnableAppearanceFocusedRow = false;
			this.grvFilt.OptionsView.ColumnAutoWidth = false;
			this.grvFilt.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom;
			this.grvFilt.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
			this.grvFilt.OptionsView.ShowGroupPanel = false;
			this.grvFilt.RowHeight = 14;
			//
			//xx_nome
			//
			this.xx_nome.AppearanceCell.Options.UseBackColor = true;
			this.xx_nome.AppearanceCell.Options.UseTextOptions = true;
			this.xx_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_nome.Caption = "Nome Campo";
			this.xx_nome.Enabled = false;
			this.xx_nome.FieldName = "xx_nome";
			this.xx_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_nome.Name = "xx_nome";
			this.xx_nome.NTSRepositoryComboBox = null;
			this.xx_nome.NTSRepositoryItemCheck = null;
			this.xx_nome.NTSRepositoryItemMemo = null;
			this.xx_nome.NTSRepositoryItemText = null;
			this.xx_nome.OptionsColumn.AllowEdit = false;
			this.xx_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_nome.OptionsColumn.ReadOnly = true;
			this.xx_nome.OptionsFilter.AllowFilter = false;
			//
			//xx_descampo
			//
			this.xx_descampo.AppearanceCell.Options.UseBackColor = true;
			this.xx_descampo.AppearanceCell.Options.UseTextOptions = true;
			this.xx_descampo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_descampo.Caption = "Campo";
			this.xx_descampo.Enabled = true;
			this.xx_descampo.FieldName = "xx_descampo";
			this.xx_descampo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_descampo.Name = "xx_descampo";
			this.xx_descampo.NTSRepositoryComboBox = null;
			this.xx_descampo.NTSRepositoryItemCheck = null;
			this.xx_descampo.NTSRepositoryItemMemo = null;
			this.xx_descampo.NTSRepositoryItemText = null;
			this.xx_descampo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_descampo.OptionsFilter.AllowFilter = false;
			this.xx_descampo.Visible = true;
			this.xx_descampo.VisibleIndex = 0;
			//
			//xx_tipo
			//
			this.xx_tipo.AppearanceCell.Options.UseBackColor = true;
			this.xx_tipo.AppearanceCell.Options.UseTextOptions = true;
			this.xx_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_tipo.Caption = "Tipo Filtro";
			this.xx_tipo.Enabled = true;
			this.xx_tipo.FieldName = "xx_tipo";
			this.xx_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_tipo.Name = "xx_tipo";
			this.xx_tipo.NTSRepositoryComboBox = null;
			this.xx_tipo.NTSRepositoryItemCheck = null;
			this.xx_tipo.NTSRepositoryItemMemo = null;
			this.xx_tipo.NTSRepositoryItemText = null;
			this.xx_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_tipo.OptionsFilter.AllowFilter = false;
			this.xx_tipo.Visible = true;
			this.xx_tipo.VisibleIndex = 1;
			//
			//xx_valore
			//
			this.xx_valore.AppearanceCell.Options.UseBackColor = true;
			this.xx_valore.AppearanceCell.Options.UseTextOptions = true;
			this.xx_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_valore.Caption = "Valore (Da)";
			this.xx_valore.Enabled = true;
			this.xx_valore.FieldName = "xx_valore";
			this.xx_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_valore.Name = "xx_valore";
			this.xx_valore.NTSRepositoryComboBox = null;
			this.xx_valore.NTSRepositoryItemCheck = null;
			this.xx_valore.NTSRepositoryItemMemo = null;
			this.xx_valore.NTSRepositoryItemText = null;
			this.xx_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_valore.OptionsFilter.AllowFilter = false;
            this.xx_valore.Visible = true;
			this.xx_valore.VisibleIndex = 2;
			//
			//xx_valorea
			//
			this.xx_valorea.AppearanceCell.Options.UseBackColor = true;
			this.xx_valorea.AppearanceCell.Options.UseTextOptions = true;
			this.xx_valorea.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
			this.xx_valorea.Caption = "A Valore";
			this.xx_valorea.Enabled = true;
			this.xx_valorea.FieldName = "xx_valorea";
			this.xx_valorea.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText;
			this.xx_valorea.Name = "xx_valorea";
			this.xx_valorea.NTSRepositoryComboBox = null;
			this.xx_valorea.NTSRepositoryItemCheck = null;
			this.xx_valorea.NTSRepositoryItemMemo = null;
			this.xx_valorea.NTSRepositoryItemText = null;
			this.xx_valorea.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
			this.xx_valorea.OptionsFilter.AllowFilter = false;
			this.xx_valorea.Visible = true;
			this.xx_valorea.VisibleIndex = 3;
			//
			//pnBottom
			//
			this.pnBottom.AllowDrop = true;
			this.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pnBottom.Appearance.Options.UseBackColor = true;
			this.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pnBottom.Controls.Add(this.ckAncheValori);
			this.pnBottom.Controls.Add(this.cmdSalvaFiltri);
			this.pnBottom.Controls.Add(this.cmdBloccoFiltri);
			this.pnBottom.Controls.Add(this.lbInfo);
			this.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnBottom.Location = new System.Drawing.Point(0, 140);
			this.pnBottom.Name = "pnBottom";
			this.pnBottom.NTSActiveTrasparency = true;
			this.pnBottom.Size = new System.Drawing.Size(399, 53);
			this.pnBottom.TabIndex = 1;
			this.pnBottom.Text = "NtsPanel1";
			//
			//ckAncheValori
			//
			this.ckAncheValori.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
			this.ckAncheValori.Location = new System.Drawing.Point(182, 32);
			this.ckAncheValori.Name = "ckAncheValori";
			this.ckAncheValori.NTSCheckValue = "S";
			this.ckAncheValori.NTSUnCheckValue = "N";
			this.ckAncheValori.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.ckAncheValori.Properties.Appearance.Options.UseBackColor = true;
			this.ckAncheValori.Properties.AutoHeight = false;
			this.ckAncheValori.Properties.Caption = "Salva anche i valori";
			this.ckAncheValori.Size = new System.Drawing.Size(123, 14);
			this.ckAncheValori.TabIndex = 2;
			//
			//cmdSalvaFiltri
			//
			this.cmdSalvaFiltri.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
			this.cmdSalvaFiltri.ImageText = "";
			this.cmdSalvaFiltri.Location = new System.Drawing.Point(306, 27);
			this.cmdSalvaFiltri.Name = "cmdSalvaFiltri";
			this.cmdSalvaFiltri.NTSContextMenu = null;
			this.cmdSalvaFiltri.Size = new System.Drawing.Size(90, 24);
			this.cmdSalvaFiltri.TabIndex = 1;
			this.cmdSalvaFiltri.Text = "Salva Filtri";
			//
			//cmdBloccoFiltri
			//
			this.cmdBloccoFiltri.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
			this.cmdBloccoFiltri.ImageText = "";
			this.cmdBloccoFiltri.Location = new System.Drawing.Point(306, 2);
			this.cmdBloccoFiltri.Name = "cmdBloccoFiltri";
			this.cmdBloccoFiltri.NTSContextMenu = null;
			this.cmdBloccoFiltri.Size = new System.Drawing.Size(90, 24);
			this.cmdBloccoFiltri.TabIndex = 1;
			this.cmdBloccoFiltri.Text = "Sblocca Filtri";
			this.cmdBloccoFiltri.Visible = false;
			//
			//lbInfo
			//
			this.lbInfo.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
			this.lbInfo.BackColor = System.Drawing.Color.Transparent;
			this.lbInfo.Location = new System.Drawing.Point(-3, 0);
			this.lbInfo.Name = "lbInfo";
			this.lbInfo.NTSDbField = "";
			this.lbInfo.Size = new System.Drawing.Size(308, 29);
			this.lbInfo.TabIndex = 0;
			this.lbInfo.Text = "Selezionare una riga per ottenere più informazioni.";
			this.lbInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.lbInfo.Tooltip = "";
			this.lbInfo.UseMnemonic = false;
			//
			//NTSXXFILT
			//
			this.Controls.Add(this.pnAll);
			this.Name = "NTSXXFILT";
			this.Size = new System.Drawing.Size(399, 193);
			((System.ComponentModel.ISupportInitialize) (this.pnAll)).EndInit();
			this.pnAll.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize) (this.grFilt)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.grvFilt)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.pnBottom)).EndInit();
			this.pnBottom.ResumeLayout(false);
			this.pnBottom.PerformLayout();
			((System.ComponentModel.ISupportInitialize) (this.ckAncheValori.Properties)).EndInit();
			this.ResumeLayout(false);
		}
		
		/// <summary>
		/// Builds the operator lookup table and sets captions, editors and zoom flags on the grid
		/// and its columns, bracketed by the parent's InitControlsBeginEndInit(false) and (true).
		/// </summary>
		public virtual void InitControls()
		{
			System.Data.DataTable dttTemp;
			
            string stErr;
			object oThis = this;
			oParent.InitControlsBeginEndInit(this, false);
			dttTemp = new System.Data.DataTable();
			try
			{
				// "cod" is the operator code stored in the row's xx_tipo; "val" is the text shown
				// to the user. For example, a row holding "BET" is displayed as "è compreso tra".
				dttTemp.Columns.Add("cod");
				dttTemp.Columns.Add("val");
				dttTemp.Rows.Add("=", "è uguale a");
				dttTemp.Rows.Add("<>", "è diverso a");
				dttTemp.Rows.Add("IN", "è uno di");
				dttTemp.Rows.Add("NOT IN", "non è uno di");
				dttTemp.Rows.Add("<", "è inferiore a");
				dttTemp.Rows.Add("<=", "è minore di o uguale a");
				dttTemp.Rows.Add(">", "è superiore a");
				dttTemp.Rows.Add(">=", "è maggiore di o uguale a");
				dttTemp.Rows.Add("BET", "è compreso tra");
				dttTemp.Rows.Add("NOT BET", "non è compreso tra");
				dttTemp.Rows.Add("START", "inizia con");
				dttTemp.Rows.Add("NOT START", "non inizia con");
				dttTemp.Rows.Add("LIKE", "è simile a");
				dttTemp.Rows.Add("NOT LIKE", "non è simile a");
				// Marks the fourteen operator rows as Unchanged before the table is handed to the
				// combo editor.
				dttTemp.AcceptChanges();
				// dttCampiTabelle was filled by CaricaCampiTabelle just before this method in
				// InizializzaFiltri; accepting it here clears its row states before the field
				// picker reads it.
				this.oCleFilt.dttCampiTabelle.AcceptChanges();
				
				// Each caption goes through oApp.Tr with a numeric key and the Italian fallback
				// text.
				this.grvFilt.NTSSetParam(this.oMenu, this.oApp.Tr(ref oThis, 130415891638643743L, "Filtri Estesi"));
				this.xx_nome.NTSSetParamSTR(this.oMenu, this.oApp.Tr(ref oThis, 130415891638653725L, "Nome Campo"), 0, true);
				this.xx_descampo.NTSSetParamSTR(this.oMenu, this.oApp.Tr(ref oThis, 130420240669364507L, "Campo"), 0, true);
				// Combo column: it displays the "val" text and stores the "cod" value, which
				// FocusedRowColumnChanged and ApriZoomTabella later compare against "BET", "IN",
				// "LIKE" and so on.
				this.xx_tipo.NTSSetParamCMB(this.oMenu, this.oApp.Tr(ref oThis, 130415891638663702L, "Tipo Filtro"), dttTemp, "val", "cod");
				this.xx_valore.NTSSetParamSTR(this.oMenu, this.oApp.Tr(ref oThis, 130415891638673679L, "Valore (Da)"), 0, true);
				this.xx_valorea.NTSSetParamSTR(this.oMenu, this.oApp.Tr(ref oThis, 130415891638683661L, "A Valore"), 0, true);
				// Forces the zoom button on the three columns that Zoom actually handles: the
				// field name and both values.
				this.xx_descampo.NTSForzaVisZoom = true;
				this.xx_valore.NTSForzaVisZoom = true;
				this.xx_valorea.NTSForzaVisZoom = true;
				// Overrides the designer's true settings, so the user can edit only the rows the
				// entity supplied and cannot add or delete any.
				this.grvFilt.NTSAllowDelete = false;
				this.grvFilt.NTSAllowInsert = false;
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				oThis = this;
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			// Placed after the try/catch so the parent's init bracket is always closed, even when
			// configuration failed.
			oParent.InitControlsBeginEndInit(this, true);
			return;
		}
		
		
		/// <summary>
		/// Subscribed to oCleFilt.RemoteEvent in NTSSetParam; it forwards each entity event
		/// unchanged to the parent form, and the event args are passed by ref so the parent can
		/// alter them.
		/// </summary>
		public virtual void GestisciEventiEntity(object sender, ref NTSEventArgs e)
		{
            string stErr;
			object oThis = this;
			try
			{
				
				oParent.GestisciEventiEntity(sender, ref e);
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Must be called before any other method: it stores the menu, application, field name and
		/// call parameters, finds the host form, creates the entity, then applies the lock state
		/// and the saved "also save values" preference.
		/// </summary>
		public virtual void NTSSetParam(ref CLE__MENU Menu, string NomeCampo, string ChildChiamante, ref CLE__CLDP Param)
		{
			object obj;
			string st;
            string stErr;
			object oThis = this;
			INT__SCRIPT oScript;
			bool bInit;
			try
			{
				
				oMenu = Menu;
				oApp = oMenu.oApp;
				strNomeCampo = NomeCampo;
				oCallParams = Param;
				// FindForm returns the form the control is sited on, so the control must already
				// be placed on a FRM__CHIL form; the oParent uses that follow depend on it.
				oParent = ((FRM__CHIL) FindForm());
				st = "";
				obj = null;
				// Creates the entity by library and class name; on failure st carries the error
				// text shown to the user, and the method returns with oCleFilt still unset.
				if (! CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXFILT", "BEXXFILT", ref obj, ref st, false, "", ""))
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128271029889882656L, "ERRORE in fase di creazione Entity:\r\n") + st);
					return;
				}
				oCleFilt = (CLEXXFILT) obj;
				// Remoting writes the server and port into the parent's fields by ref and returns
				// whether remoting is used; both values are then passed to Init.
				oParent.bRemoting = Menu.Remoting("BNXXFILT", ref oParent.strRemoteServer, ref oParent.strRemotePort);
				oCleFilt.RemoteEvent += GestisciEventiEntity;
				// The parent's script object is passed by ref and written back afterwards, so
				// whatever Init leaves in it becomes the parent's script.
				oScript = oParent.NTSScript;
				bInit = oCleFilt.Init(ref oApp, ref oScript, ref oMenu.oCleComm, "", oParent.bRemoting, oParent.strRemoteServer, oParent.strRemotePort);
				oParent.NTSScript = oScript;
				// When Init fails the method stops here, so the calling program's name, the lock
				// state and the checkbox are not set.
				if (! bInit)
				{
					return;
				}
				
				// The calling program's name is both the key for the saved setting below and the
				// test that picks the ZOOMANAGRAS zoom in ApriZoomTabella.
				oCleFilt.strProgrChiamante = ChildChiamante;
				ImpostaBloccoFiltri(true);
				// Reads "AncheValori" from the caller's RECENT settings with default "N"; the box
				// is ticked only when the stored value equals "S" exactly, because the comparison
				// is case-sensitive.
				this.ckAncheValori.Checked = Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Menu.GetSettingBus(oCleFilt.strProgrChiamante, "RECENT", ".", "AncheValori", "N", ".", "N"), "S", false) == 0;
				xx_descampo.Width = 200;
				xx_tipo.Width = 100;
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				oThis = this;
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Adds a table through the entity; any exception is logged and the method returns false.
		/// </summary>
		public virtual bool AggiungiTabella(string strTabella)
		{
			bool functionReturnValue = false;
			try
			{
				
				functionReturnValue = oCleFilt.AggiungiTabella(strTabella);
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				object oThis = this;
				string stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return functionReturnValue;
		}
		
		
		/// <summary>
		/// Removes a table through the entity; any exception is logged and the method returns
		/// false.
		/// </summary>
		public virtual bool RimuoviTabella(string strTabella)
		{
			bool functionReturnValue = false;
			try
			{
				
				functionReturnValue = oCleFilt.RimuoviTabella(strTabella);
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				object oThis = this;
				string stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return functionReturnValue;
		}
		
		
		/// <summary>
		/// The order matters: fields are loaded first, because InitControls accepts dttCampiTabelle
		/// and the picker reads it, then the data is bound, then the columns are configured; if
		/// binding fails, InitControls is skipped and false is returned.
		/// </summary>
		public virtual bool InizializzaFiltri()
		{
			bool functionReturnValue = false;
			try
			{
				
				oCleFilt.CaricaCampiTabelle();
				if (! PreparaDatiIniziali())
				{
					return false;
				}
				InitControls();
				functionReturnValue = true;
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				object oThis = this;
				string stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return functionReturnValue;
		}
		
		
		public virtual bool PreparaDatiIniziali()
		{
			bool functionReturnValue = false;
			try
			{
				// A new BindingSource is made on every call. The entity fills dttFilt by ref, and
				// the grid binds to the BindingSource, not to the table itself.
				this.dcFilt = new System.Windows.Forms.BindingSource();
				if (! oCleFilt.PreparaDatiIniziali(ref dttFilt))
				{
					return false;
				}
				this.dcFilt.DataSource = this.dttFilt;
				grFilt.DataSource = this.dcFilt;
				functionReturnValue = true;
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				object oThis = this;
				string stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return functionReturnValue;
		}
		
		
		/// <summary>
		/// Both the column-focus and the row-focus handlers run the same refresh, so moving to
		/// another cell always updates which columns are enabled and the hint text.
		/// </summary>
		public virtual void grvFilt_NTSFocusedColumnChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs e)
		{
            string stErr;
			object oThis = this;
			try
			{
				FocusedRowColumnChanged();
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		public virtual void grvFilt_NTSFocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
		{
            string stErr;
			object oThis = this;
			try
			{
				FocusedRowColumnChanged();
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Recomputes which columns are editable and the hint text for the focused row; it also
		/// runs after every lock change.
		/// </summary>
		public virtual void FocusedRowColumnChanged()
		{
            string stErr;
			string st;
			object oThis = this;
			try
			{
				
				// With no current row, for example in an empty grid, nothing is changed and lbInfo
				// keeps its previous text.
				if (grvFilt.NTSGetCurrentDataRow() == null)
				{
					return;
				}
				
				// "-" in xx_nome marks a row with no field chosen; the operator and both values
				// are disabled and the hint asks the user to choose a field.
				if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_nome"]), "-", false) == 0)
				{
					xx_tipo.Enabled = false;
					xx_valore.Enabled = false;
					xx_valorea.Enabled = false;
					lbInfo.Text = oApp.Tr(ref oThis, 130415948572957879L, "Sulla riga corrente non è stato selezionato il campo da filtrare.");
				}
				else
				{
					// When a field is chosen, enabling of the operator and from-value columns is
					// left to the parent's GctlSetVisEnab.
					oParent.GctlSetVisEnab(xx_tipo, false);
					oParent.GctlSetVisEnab(xx_valore, false);
					
					st = CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]);
					// The "A Valore" column is only for range operators. For example, "BET" lets
					// the parent enable it, while "=" or "IN" disables it.
					if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(st, "BET", false) == 0 || Microsoft.VisualBasic.CompilerServices.Operators.CompareString(st, "NOT BET", false) == 0)
					{
						oParent.GctlSetVisEnab(xx_valorea, false);
					}
					else
					{
						xx_valorea.Enabled = false;
					}
					
					// Runs on every focus change and writes to the DataRow itself, so a memo field
					// (type 12) whose operator is, for example, "=" is stored as "LIKE" as soon as
					// the row gets focus.
					if ((CLN__STD.NTSCInt(grvFilt.NTSGetCurrentDataRow()["xx_tipocampo"]) == 12) && Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]), "LIKE", false) != 0 && Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]), "NOT LIKE", false) != 0)
					{
						//se il campo e' di tipo memo e il tipo e' diverso da NOT LIKE, LIKE metto solo LIKE
						grvFilt.NTSGetCurrentDataRow()["xx_tipo"] = "LIKE";
					}
					
					// Chooses the hint from xx_tipocampo: 6 and 7 share the decimal text, and any
					// code not listed clears the label. For type 10 with xx_size 30, the text
					// passed to Tr is "Campo testo: accetta fino a |30| caratteri.".
					switch (CLN__STD.NTSCInt(grvFilt.NTSGetCurrentDataRow()["xx_tipocampo"]))
					{
						case 3: 
							lbInfo.Text = oApp.Tr(ref oThis, 130415964318610539L, "Campo numerico: sono accettati solo numeri interi con massimo 4 cifre.");
							break;
						case 4: 
							lbInfo.Text = oApp.Tr(ref oThis, 130415964280046151L, "Campo numerico: sono accettati solo numeri interi con massimo 9 cifre.");
							break;
						case 5:
							lbInfo.Text = oApp.Tr(ref oThis, 130420306046271355L, "Campo importo: è accettato qualsiasi valore numerico.");
							break;
						case 6: 
						case 7: 
							lbInfo.Text = oApp.Tr(ref oThis, 130420304735271394L, "Campo decimale: è accettato qualsiasi valore numerico.");
							break;
						case 8: 
							lbInfo.Text = oApp.Tr(ref oThis, 130415964259896419L, "Campo data: sono accettate date comprese tra 01/01/1900 e 31/12/2099.");
							break;
						case 10: 
							lbInfo.Text = oApp.Tr(ref oThis, 130415964245499064L, ("Campo testo: accetta fino a |" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(CLN__STD.NTSCInt(grvFilt.NTSGetCurrentDataRow()["xx_size"]))) + "| caratteri.");
							break;
						case 12: 
							lbInfo.Text = oApp.Tr(ref oThis, 130415949675623063L, "Campo memo: è accettato qualsiasi tipo di testo. Sono possibili solo gli operatori 'è simili a' e 'non è simile a'.");
							break;
						default: 
							lbInfo.Text = "";
							break;
					}
				}
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				oThis = this;
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Acts only while the grid has focus. On the two value columns it opens the value lookup
		/// for the row's field, on the field column it opens the field picker, and on any other
		/// column it does nothing.
		/// </summary>
		public virtual void Zoom()
		{
            string stErr, stCol, stTemp;
			object oThis = this;
			try
			{
				if (grFilt.ContainsFocus)
				{
					stCol = grvFilt.FocusedColumn.Name;
					if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(stCol, "xx_valore", false) == 0 || Microsoft.VisualBasic.CompilerServices.Operators.CompareString(stCol, "xx_valorea", false) == 0)
					{
						// No lookup is opened until a field has been chosen for the row.
						if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_nome"]), "-", false) == 0)
						{
							return;
						}
						
						// The row is read by the column's Name, which works because each value
						// column's Name matches its FieldName.
						stTemp = CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()[grvFilt.FocusedColumn.Name]);
						ApriZoomTabella(ref stTemp, CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_nome"]));
					}
					else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(stCol, "xx_descampo", false) == 0)
					{
						ZoomNomeCampi();
					}
				}
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Flips the lock state; ImpostaBloccoFiltri updates the button text and the field column
		/// to match.
		/// </summary>
		public virtual void cmdBloccoFiltri_Click(object sender, System.EventArgs e)
		{
            string stErr;
			object oThis = this;
			try
			{
				ImpostaBloccoFiltri(! bFiltriSbloccati);
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Saves only after confirmation, where Yes is the default, and passes the checkbox so the
		/// entity knows whether to save the values as well as the filters.
		/// </summary>
		public virtual void cmdSalvaFiltri_Click(object sender, System.EventArgs e)
		{
            string stErr;
			object oThis = this;
			try
			{
				
				if (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(ref oThis, 130416135235104743L, "Salvare i filtri correnti?")) == System.Windows.Forms.DialogResult.Yes)
				{
					oCleFilt.SalvaFiltri(this.ckAncheValori.Checked);
				}
				
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				oThis = this;
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// True unlocks the filters, so the parent may enable the field column and the button
		/// offers "Blocca Filtri"; false disables the field column and the button offers "Sblocca
		/// Filtri". The button itself starts hidden in the designer.
		/// </summary>
		public virtual void ImpostaBloccoFiltri(bool bSblocca)
		{
            string stErr;
			object oThis = this;
			try
			{
				bFiltriSbloccati = bSblocca;
				if (bFiltriSbloccati)
				{
					oParent.GctlSetVisEnab(xx_descampo, false);
					cmdBloccoFiltri.Text = oApp.Tr(ref oThis, 130416057063749673L, "Blocca Filtri");
				}
				else
				{
					xx_descampo.Enabled = false;
					cmdBloccoFiltri.Text = oApp.Tr(ref oThis, 130416057233318294L, "Sblocca Filtri");
				}
				// Refreshes the focused row so the other columns' states stay consistent with the
				// new lock state.
				FocusedRowColumnChanged();
				
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				oThis = this;
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			
			return;
		}
		
		
		/// <summary>
		/// Only rows with a chosen field (xx_nome not "-") are passed to the entity; on any
		/// exception the result is an empty string.
		/// </summary>
		public virtual string GeneraQuerySQL()
		{
			string functionReturnValue = "";
            string stErr;
			object oThis = this;
			try
			{
				
				functionReturnValue = oCleFilt.GeneraQuerySQL(dttFilt.Select("xx_nome <> '-'"));
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
				return "";
			}
			
			return functionReturnValue;
		}
		
		
		/// <summary>
		/// Same row filter as GeneraQuerySQL, but the entity builds report query text instead; an
		/// empty string is returned on error.
		/// </summary>
		public virtual string GeneraQueryReport()
		{
			string functionReturnValue = "";
			
            string stErr;
			object oThis = this;
			try
			{
				
				functionReturnValue = oCleFilt.GeneraQueryReport(dttFilt.Select("xx_nome <> '-'"));
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
				return "";
			}
			
			return functionReturnValue;
		}
		
		
		/// <summary>
		/// Works out which zoom fits the field, runs it, and writes the choice into the focused
		/// cell, appending it for list operators.
		/// </summary>
		public virtual void ApriZoomTabella(ref string strIn, string strCampo)
		{
			CLE__PATB obj;
			string stZoom = "";
			string stValore;
			
			obj = new CLE__PATB();
			
            string stErr;
			object oThis = this;
			try
			{
				// The zoom name is looked up from the field name through the menu's common entity;
				// if none is found an error is shown and nothing is opened.
				stZoom = ((CLELBMENU) oMenu.oCleComm).TrovaNomeZoomHlvl(strCampo);
				if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(stZoom, "", false) == 0)
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128586809070468750L, "Zoom per campo |'" + strCampo + "'| non trovato (TrovaNomeZoomHlvl)"));
					
					return;
				}
				
				// The prefix test ignores case, while the caller-program tests are exact; a match
				// swaps the zoom for ZOOMANAGRAS.
				if (stZoom.StartsWith("ZOOMANAGRA", System.StringComparison.CurrentCultureIgnoreCase))
				{
					//se il campo che sto filtrando e' un anagrafica e invoco dal partitario/s.tesoreria    uso l'anagrafica nuova
					if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(oCleFilt.strProgrChiamante, "BSCGPART", false) == 0 || Microsoft.VisualBasic.CompilerServices.Operators.CompareString(oCleFilt.strProgrChiamante, "BSCGPART", false) == 0 || Microsoft.VisualBasic.CompilerServices.Operators.CompareString(oCleFilt.strProgrChiamante, "BSCGSTPN", false) == 0 || Microsoft.VisualBasic.CompilerServices.Operators.CompareString(oCleFilt.strProgrChiamante, "BSCGSESC", false) == 0)
					{
						stZoom = "ZOOMANAGRAS";
					}
				}
				
				// The full dotted name goes to strDescr and only the part before the first dot
				// goes to strTipo; a name without dots is used whole.
				if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(stZoom, "ZOOMHLVL", false) == 0)
				{
					obj.strTipo = strCampo.Split('.')[0]; //se arriva con 'ERP.ANTIPDOC.TD_CODICE' prendo il nome del programma
					obj.strDescr = strCampo;
				}
				else
				{
					//Setto i seguenti parametri: strTipo, strRowTag , strDescr, strDbInt, strDbExt, stWhere, strExteField, strIntField, strStandAlone
					stValore = CLN__STD.NTSCStr(((DevExpress.XtraGrid.Views.Grid.GridView) grvFilt).EditingValue);
					object oPar = obj; NTSZOOM.SetFastZoom(stValore, ref oPar);
				}
				
				// For operators other than IN and NOT IN, the current editing value is given to
				// the zoom as its starting value; for list operators strIn is not preset here.
				if (!((Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]), "IN", false) == 0) || (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]), "NOT IN", false) == 0)))
				{
					NTSZOOM.strIn = CLN__STD.NTSCStr(((DevExpress.XtraGrid.Views.Grid.GridView) grvFilt).EditingValue);
				}
				
				object oParZoom = obj; NTSZOOM.ZoomStrIn(stZoom, oParent.DittaCorrente, ref oParZoom);
				
				// The cell is written only if the zoom's result differs from the editing value.
				// For IN or NOT IN the result is appended: a cell holding "A01" with the choice
				// "B02" becomes "A01;B02", while a blank cell just takes the result.
				if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(NTSZOOM.strIn, CLN__STD.NTSCStr(((DevExpress.XtraGrid.Views.Grid.GridView) grvFilt).EditingValue), false) != 0)
				{
					//se vado scegliere qualcosa di diverso da quello selezionato metto il valore del nuovo in lista
					if ((Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]), "IN", false) == 0) || (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(grvFilt.NTSGetCurrentDataRow()["xx_tipo"]), "NOT IN", false) == 0))
					{
						if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CLN__STD.NTSCStr(((DevExpress.XtraGrid.Views.Grid.GridView) grvFilt).EditingValue).Trim(), "", false) == 0)
						{
							grvFilt.SetFocusedValue(NTSZOOM.strIn);
						}
						else
						{
							grvFilt.SetFocusedValue(CLN__STD.NTSCStr(((DevExpress.XtraGrid.Views.Grid.GridView) grvFilt).EditingValue) + ";" + NTSZOOM.strIn);
						}
					}
					else
					{
						grvFilt.SetFocusedValue(NTSZOOM.strIn);
					}
				}
				
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				oThis = this;
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
				return;
			}
			
			
			return;
		}
		
		
		/// <summary>
		/// Opens a modal field picker fed with the loaded field list. A non-empty choice is written
		/// to xx_nome and focus moves on to the from-value column; an empty one leaves the row
		/// unchanged.
		/// </summary>
		public virtual void ZoomNomeCampi()
		{
			FRMXXNOMC frmModal;
			CLE__CLDP dp = new CLE__CLDP();
			string stErr;
			CLE__EVNT oEvnt;
			object oThis = this;
			try
			{
				dp.ctlPar1 = oCleFilt.dttCampiTabelle;
				frmModal = ((FRMXXNOMC) this.NTSNewFormModal("FRMXXNOMC"));
				oEvnt = null;
				// If the dialog fails to initialise, it is disposed and the row is left as it was.
				if (! frmModal.Init(ref oMenu, ref dp, oParent.DittaCorrente, ref oEvnt))
				{
					frmModal.Dispose();
					return;
				}
				frmModal.ShowDialog();
				if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(frmModal.strNomeCampo, "", false) != 0)
				{
					grvFilt.NTSGetCurrentDataRow()["xx_nome"] = frmModal.strNomeCampo;
					grvFilt.FocusedColumn = this.xx_valore;
				}
				frmModal.Dispose();
			}
			
			catch (System.Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				stErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
				return;
			}
			
			return;
		}
		/// <summary>
		/// Static, so it is shared by every instance; the constructor locks on it before adding.
		/// </summary>
		static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
		private System.ComponentModel.IContainer components;
		[System.Runtime.CompilerServices.AccessedThroughProperty("oParent")]
		private FRM__CHIL _oParent;
		public CLE__CLDP oCallParams;
		
		/// <summary>
		/// Created and initialised in NTSSetParam; every table, field, save and query call is
		/// delegated to it.
		/// </summary>
		public CLEXXFILT oCleFilt;
		/// <summary>
		/// Filled by the entity in PreparaDatiIniziali; rows whose xx_nome is "-" take no part in
		/// the generated queries.
		/// </summary>
		public System.Data.DataTable dttFilt;
		public System.Windows.Forms.BindingSource dcFilt;
		/// <summary>
		/// True while the filters are unlocked and the field column may be enabled; cmdBloccoFiltri
		/// toggles it.
		/// </summary>
		public bool bFiltriSbloccati;
		[System.Runtime.CompilerServices.AccessedThroughProperty("pnAll")]
		private NTSPanel _pnAll;
		[System.Runtime.CompilerServices.AccessedThroughProperty("grFilt")]
		private NTSGrid _grFilt;
		[System.Runtime.CompilerServices.AccessedThroughProperty("grvFilt")]
		private NTSGridView _grvFilt;
		[System.Runtime.CompilerServices.AccessedThroughProperty("xx_nome")]
		private NTSGridColumn _xx_nome;
		[System.Runtime.CompilerServices.AccessedThroughProperty("xx_tipo")]
		private NTSGridColumn _xx_tipo;
		[System.Runtime.CompilerServices.AccessedThroughProperty("xx_valore")]
		private NTSGridColumn _xx_valore;
		[System.Runtime.CompilerServices.AccessedThroughProperty("pnBottom")]
		private NTSPanel _pnBottom;
		[System.Runtime.CompilerServices.AccessedThroughProperty("lbInfo")]
		private NTSLabel _lbInfo;
		[System.Runtime.CompilerServices.AccessedThroughProperty("cmdBloccoFiltri")]
		private NTSButton _cmdBloccoFiltri;
		[System.Runtime.CompilerServices.AccessedThroughProperty("cmdSalvaFiltri")]
		private NTSButton _cmdSalvaFiltri;
		[System.Runtime.CompilerServices.AccessedThroughProperty("ckAncheValori")]
		private NTSCheckBox _ckAncheValori;
		[System.Runtime.CompilerServices.AccessedThroughProperty("xx_descampo")]
		private NTSGridColumn _xx_descampo;
		[System.Runtime.CompilerServices.AccessedThroughProperty("xx_valorea")]
		private NTSGridColumn _xx_valorea;
	}
}
