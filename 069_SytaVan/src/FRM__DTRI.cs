/*
 * A fixed-size dialog that collects a new reclassification type code and description, one of three
 * copy options, and a PDC code that is required only when the first option is not selected. The
 * caller must call Init, which builds the controls, and InitEntity, which supplies the shared
 * CLE__TRIC, before the form loads, because the Load handler reads oCleTric at once. Load marks
 * the operation as cancelled, sets up the controls and shows the old code and description. Each
 * option's CheckedChanged handler re-runs AbilitaPdc. cmdOk_Click checks the inputs against the
 * database and, only after the user confirms, writes the new code and description into oCleTric
 * and clears its cancelled flag, so any other way of closing leaves it cancelled.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;

namespace SytaVan
{
	public class FRM__DTRI : FRM__CHIL
	{
		private System.ComponentModel.IContainer components;

		private NTSPanel _pnPulsanti;

		private NTSButton _cmdAnnulla;

		private NTSButton _cmdOk;

		private NTSLabel _lbDescr;

		private NTSTextBoxNum _edCodtric;

		private NTSLabel _lbCodtric;

		private NTSPanel _pnControlli;

		private NTSTextBoxStr _edDestric;

		private NTSTextBoxStr _edPdc;

		private NTSLabel _lbPdc;

		private NTSRadioButton _opCopia3;

		private NTSRadioButton _opCopia2;

		private NTSRadioButton _opCopia1;

		/// <summary>
		/// Keeps the Param passed to Init; nothing else in this form reads or changes it.
		/// </summary>
		public CLE__CLDP oCallParams;

		/// <summary>
		/// The entity shared with the caller, set by InitEntity. The dialog's outcome goes back
		/// through its bAnnullato, nNewCodtric and strNewDestric fields, and the form reads
		/// nOldCodtric, strOldDestric and bAllowOperation from it.
		/// </summary>
		public CLE__TRIC oCleTric;

		/// <summary>
		/// Static list of weak references, one added by each constructor call, so the list itself
		/// never keeps a closed form alive.
		/// </summary>
		private static System.Collections.ArrayList __ENCList;

		public virtual NTSPanel pnPulsanti
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _pnPulsanti;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_pnPulsanti = value;
			}
		}

		/// <summary>
		/// Setters marked Synchronized lock the form instance while swapping the control. Setters
		/// that wire events detach the handler from the outgoing control before attaching it to the
		/// new one, so a replaced control stops raising events here and a handler is never attached
		/// twice to the same control.
		/// </summary>
		public virtual NTSButton cmdAnnulla
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _cmdAnnulla;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				if (_cmdAnnulla != null)
				{
					((System.Windows.Forms.Control)(object)_cmdAnnulla).Click -= new System.EventHandler(cmdAnnulla_Click);
				}
				_cmdAnnulla = value;
				if (_cmdAnnulla != null)
				{
					((System.Windows.Forms.Control)(object)_cmdAnnulla).Click += new System.EventHandler(cmdAnnulla_Click);
				}
			}
		}

		public virtual NTSButton cmdOk
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _cmdOk;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				if (_cmdOk != null)
				{
					((System.Windows.Forms.Control)(object)_cmdOk).Click -= new System.EventHandler(cmdOk_Click);
				}
				_cmdOk = value;
				if (_cmdOk != null)
				{
					((System.Windows.Forms.Control)(object)_cmdOk).Click += new System.EventHandler(cmdOk_Click);
				}
			}
		}

		public virtual NTSLabel lbDescr
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _lbDescr;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_lbDescr = value;
			}
		}

		public virtual NTSTextBoxNum edCodtric
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _edCodtric;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_edCodtric = value;
			}
		}

		public virtual NTSLabel lbCodtric
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _lbCodtric;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_lbCodtric = value;
			}
		}

		public virtual NTSPanel pnControlli
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _pnControlli;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_pnControlli = value;
			}
		}

		public virtual NTSTextBoxStr edDestric
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _edDestric;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_edDestric = value;
			}
		}

		public virtual NTSTextBoxStr edPdc
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _edPdc;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_edPdc = value;
			}
		}

		public virtual NTSLabel lbPdc
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _lbPdc;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_lbPdc = value;
			}
		}

		public virtual NTSRadioButton opCopia3
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _opCopia3;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				// The three option setters wire CheckedChanged in the same way, so every
				// assignment in InitializeComponent also hooks up the handler that keeps edPdc in
				// step with the chosen option.
				if (_opCopia3 != null)
				{
					((DevExpress.XtraEditors.CheckEdit)_opCopia3).CheckedChanged -= new System.EventHandler(opCopia3_CheckedChanged);
				}
				_opCopia3 = value;
				if (_opCopia3 != null)
				{
					((DevExpress.XtraEditors.CheckEdit)_opCopia3).CheckedChanged += new System.EventHandler(opCopia3_CheckedChanged);
				}
			}
		}

		public virtual NTSRadioButton opCopia2
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _opCopia2;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				if (_opCopia2 != null)
				{
					((DevExpress.XtraEditors.CheckEdit)_opCopia2).CheckedChanged -= new System.EventHandler(opCopia2_CheckedChanged);
				}
				_opCopia2 = value;
				if (_opCopia2 != null)
				{
					((DevExpress.XtraEditors.CheckEdit)_opCopia2).CheckedChanged += new System.EventHandler(opCopia2_CheckedChanged);
				}
			}
		}

		public virtual NTSRadioButton opCopia1
		{
			[System.Diagnostics.DebuggerNonUserCode]
			get
			{
				return _opCopia1;
			}
			[System.Diagnostics.DebuggerNonUserCode]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				if (_opCopia1 != null)
				{
					((DevExpress.XtraEditors.CheckEdit)_opCopia1).CheckedChanged -= new System.EventHandler(opCopia1_CheckedChanged);
				}
				_opCopia1 = value;
				if (_opCopia1 != null)
				{
					((DevExpress.XtraEditors.CheckEdit)_opCopia1).CheckedChanged += new System.EventHandler(opCopia1_CheckedChanged);
				}
			}
		}

		static FRM__DTRI()
		{
			SytaVan.FRM__DTRI.__ENCList = new System.Collections.ArrayList();
		}

		[System.Diagnostics.DebuggerNonUserCode]
		public FRM__DTRI() : base()
		{
			((System.Windows.Forms.Form)this).Load += new System.EventHandler(FRM__DTRI_Load);
			// Adding to the shared static list is guarded by a Monitor lock, so forms built on
			// different threads cannot corrupt it; the finally block releases the lock even if Add
			// throws.
			System.Collections.ArrayList obj = SytaVan.FRM__DTRI.__ENCList;
			System.Threading.Monitor.Enter(obj);
			try
			{
				SytaVan.FRM__DTRI.__ENCList.Add((object)new System.WeakReference((object)this));
			}
			finally
			{
				System.Threading.Monitor.Exit(obj);
			}
		}

		[System.Diagnostics.DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			// components is disposed only on an explicit Dispose (disposing true) and only when it
			// was assigned, which avoids a null dereference.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Must run before the form is shown. It stores the menu, application and parameters, then
		/// builds the controls. An empty Ditta falls back to the application's company.
		/// SharedControls is accepted but not used here. Always returns true.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.DefaultParameterValue("")] string Ditta, [System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;
			if (Operators.CompareString(Ditta, "", false) != 0)
			{
				DittaCorrente = Ditta;
			}
			else
			{
				DittaCorrente = oApp.Ditta;
			}
			GctlTipoDoc = "";
			InitializeComponent();
			((System.Windows.Forms.Form)this).MinimumSize = ((System.Windows.Forms.Control)this).Size;
			return true;
		}

		/// <summary>
		/// Creates every control, then sets its properties between BeginInit/SuspendLayout and
		/// EndInit/ResumeLayout, so layout and repository settings are applied once at the end
		/// rather than after each property. Assigning through the wrapping properties rather than
		/// the fields is what attaches the click and CheckedChanged handlers. opCopia1 starts
		/// checked (EditValue true), so on first load AbilitaPdc disables edPdc.
		/// </summary>
		private void InitializeComponent()
		{
			pnPulsanti = new NTSPanel();
			cmdAnnulla = new NTSButton();
			cmdOk = new NTSButton();
			lbDescr = new NTSLabel();
			edCodtric = new NTSTextBoxNum();
			lbCodtric = new NTSLabel();
			pnControlli = new NTSPanel();
			edDestric = new NTSTextBoxStr();
			edPdc = new NTSTextBoxStr();
			lbPdc = new NTSLabel();
			opCopia3 = new NTSRadioButton();
			opCopia2 = new NTSRadioButton();
			opCopia1 = new NTSRadioButton();
			((System.ComponentModel.ISupportInitialize)dttSmartArt).BeginInit();
			((System.ComponentModel.ISupportInitialize)(object)pnPulsanti).BeginInit();
			((System.Windows.Forms.Control)(object)pnPulsanti).SuspendLayout();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)(object)pnControlli).BeginInit();
			((System.Windows.Forms.Control)(object)pnControlli).SuspendLayout();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties).BeginInit();
			((System.Windows.Forms.Control)this).SuspendLayout();
			((DevExpress.XtraEditors.PanelControl)frmPopup).Appearance.BackColor = System.Drawing.SystemColors.Info;
			((DevExpress.XtraEditors.PanelControl)frmPopup).Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			((DevExpress.XtraEditors.PanelControl)frmPopup).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.PanelControl)frmPopup).Appearance.Options.UseImage = true;
			((DevExpress.XtraEditors.PanelControl)frmAuto).Appearance.BackColor = System.Drawing.Color.Black;
			((DevExpress.XtraEditors.PanelControl)frmAuto).Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			((DevExpress.XtraEditors.PanelControl)frmAuto).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.PanelControl)frmAuto).Appearance.Options.UseImage = true;
			((System.Windows.Forms.Control)(object)pnPulsanti).AllowDrop = true;
			((DevExpress.XtraEditors.PanelControl)(object)pnPulsanti).Appearance.BackColor = System.Drawing.Color.Transparent;
			((DevExpress.XtraEditors.PanelControl)(object)pnPulsanti).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.PanelControl)(object)pnPulsanti).BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			((System.Windows.Forms.Control)(object)pnPulsanti).Controls.Add((System.Windows.Forms.Control)(object)cmdAnnulla);
			((System.Windows.Forms.Control)(object)pnPulsanti).Controls.Add((System.Windows.Forms.Control)(object)cmdOk);
			((System.Windows.Forms.Control)(object)pnPulsanti).Cursor = System.Windows.Forms.Cursors.Default;
			pnPulsanti.Location = new System.Drawing.Point(674, 1);
			((System.Windows.Forms.Control)(object)pnPulsanti).Name = "pnPulsanti";
			pnPulsanti.NTSActiveTrasparency = true;
			pnPulsanti.Size = new System.Drawing.Size(150, 82);
			((System.Windows.Forms.Control)(object)pnPulsanti).TabIndex = 10;
			((DevExpress.XtraEditors.PanelControl)(object)pnPulsanti).Text = "NtsPanel1";
			cmdAnnulla.ImageText = "";
			cmdAnnulla.Location = new System.Drawing.Point(3, 43);
			((System.Windows.Forms.Control)(object)cmdAnnulla).Name = "cmdAnnulla";
			cmdAnnulla.NTSContextMenu = null;
			cmdAnnulla.Size = new System.Drawing.Size(139, 26);
			((System.Windows.Forms.Control)(object)cmdAnnulla).TabIndex = 3;
			((DevExpress.XtraEditors.SimpleButton)(object)cmdAnnulla).Text = "&Annulla";
			cmdOk.ImageText = "";
			cmdOk.Location = new System.Drawing.Point(3, 11);
			((System.Windows.Forms.Control)(object)cmdOk).Name = "cmdOk";
			cmdOk.NTSContextMenu = null;
			cmdOk.Size = new System.Drawing.Size(139, 26);
			((System.Windows.Forms.Control)(object)cmdOk).TabIndex = 4;
			((DevExpress.XtraEditors.SimpleButton)(object)cmdOk).Text = "&Conferma";
			((System.Windows.Forms.Control)(object)lbDescr).BackColor = System.Drawing.Color.Transparent;
			((System.Windows.Forms.Label)(object)lbDescr).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			lbDescr.Location = new System.Drawing.Point(12, 11);
			((System.Windows.Forms.Control)(object)lbDescr).Name = "lbDescr";
			lbDescr.NTSDbField = "";
			lbDescr.Size = new System.Drawing.Size(647, 20);
			((System.Windows.Forms.Control)(object)lbDescr).TabIndex = 52;
			lbDescr.Tooltip = "";
			((System.Windows.Forms.Label)(object)lbDescr).UseMnemonic = false;
			((System.Windows.Forms.Control)(object)edCodtric).Cursor = System.Windows.Forms.Cursors.Default;
			((DevExpress.XtraEditors.TextEdit)(object)edCodtric).EditValue = "0";
			edCodtric.Location = new System.Drawing.Point(161, 40);
			((System.Windows.Forms.Control)(object)edCodtric).Name = "edCodtric";
			((NTSTextBox)(object)edCodtric).NTSDbField = "";
			edCodtric.NTSFormat = "0";
			((NTSTextBox)(object)edCodtric).NTSForzaVisZoom = false;
			((NTSTextBox)(object)edCodtric).NTSOldValue = "0";
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).Appearance.BackColor = System.Drawing.Color.White;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).Appearance.Options.UseTextOptions = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).AppearanceDisabled.Options.UseForeColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).AutoHeight = false;
			((DevExpress.XtraEditors.Controls.EditorButtonCollection)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties.Buttons).AddRange((DevExpress.XtraEditors.Controls.EditorButton[])(object)new DevExpress.XtraEditors.Controls.EditorButton[1]
			{
				new DevExpress.XtraEditors.Controls.EditorButton()
			});
			((DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).MaxLength = 65536;
			((System.Windows.Forms.Control)(object)edCodtric).RightToLeft = System.Windows.Forms.RightToLeft.No;
			((NTSTextBox)(object)edCodtric).Size = new System.Drawing.Size(55, 20);
			((System.Windows.Forms.Control)(object)edCodtric).TabIndex = 53;
			edCodtric.TextDec = decimal.Zero;
			edCodtric.TextInt = 0;
			((System.Windows.Forms.Label)(object)lbCodtric).AutoSize = true;
			((System.Windows.Forms.Control)(object)lbCodtric).BackColor = System.Drawing.Color.Transparent;
			lbCodtric.Location = new System.Drawing.Point(9, 43);
			((System.Windows.Forms.Control)(object)lbCodtric).Name = "lbCodtric";
			lbCodtric.NTSDbField = "";
			lbCodtric.Size = new System.Drawing.Size(146, 13);
			((System.Windows.Forms.Control)(object)lbCodtric).TabIndex = 54;
			((System.Windows.Forms.Label)(object)lbCodtric).Text = "Nuovo tipo di riclassificazione";
			lbCodtric.Tooltip = "";
			((System.Windows.Forms.Label)(object)lbCodtric).UseMnemonic = false;
			((System.Windows.Forms.Control)(object)pnControlli).AllowDrop = true;
			((DevExpress.XtraEditors.PanelControl)(object)pnControlli).Appearance.BackColor = System.Drawing.Color.Transparent;
			((DevExpress.XtraEditors.PanelControl)(object)pnControlli).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.PanelControl)(object)pnControlli).BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)edPdc);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)lbPdc);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)opCopia3);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)opCopia2);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)opCopia1);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)edDestric);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)lbDescr);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)edCodtric);
			((System.Windows.Forms.Control)(object)pnControlli).Controls.Add((System.Windows.Forms.Control)(object)lbCodtric);
			((System.Windows.Forms.Control)(object)pnControlli).Cursor = System.Windows.Forms.Cursors.Default;
			pnControlli.Location = new System.Drawing.Point(0, 1);
			((System.Windows.Forms.Control)(object)pnControlli).Name = "pnControlli";
			pnControlli.NTSActiveTrasparency = true;
			pnControlli.Size = new System.Drawing.Size(668, 168);
			((System.Windows.Forms.Control)(object)pnControlli).TabIndex = 55;
			((DevExpress.XtraEditors.PanelControl)(object)pnControlli).Text = "NtsPanel1";
			((System.Windows.Forms.Control)(object)edDestric).Cursor = System.Windows.Forms.Cursors.Default;
			((DevExpress.XtraEditors.TextEdit)(object)edDestric).EditValue = " ";
			edDestric.Location = new System.Drawing.Point(222, 40);
			((System.Windows.Forms.Control)(object)edDestric).Name = "edDestric";
			((NTSTextBox)(object)edDestric).NTSDbField = "";
			((NTSTextBox)(object)edDestric).NTSForzaVisZoom = false;
			((NTSTextBox)(object)edDestric).NTSOldValue = " ";
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).Appearance.BackColor = System.Drawing.Color.White;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).AppearanceDisabled.Options.UseForeColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).AutoHeight = false;
			((DevExpress.XtraEditors.Controls.EditorButtonCollection)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties.Buttons).AddRange((DevExpress.XtraEditors.Controls.EditorButton[])(object)new DevExpress.XtraEditors.Controls.EditorButton[1]
			{
				new DevExpress.XtraEditors.Controls.EditorButton()
			});
			((DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).MaxLength = 1;
			((System.Windows.Forms.Control)(object)edDestric).RightToLeft = System.Windows.Forms.RightToLeft.No;
			((NTSTextBox)(object)edDestric).Size = new System.Drawing.Size(437, 20);
			((System.Windows.Forms.Control)(object)edDestric).TabIndex = 55;
			edDestric.TextStr = " ";
			((System.Windows.Forms.Control)(object)edPdc).Cursor = System.Windows.Forms.Cursors.Hand;
			((DevExpress.XtraEditors.TextEdit)(object)edPdc).EditValue = "";
			edPdc.Location = new System.Drawing.Point(160, 135);
			((System.Windows.Forms.Control)(object)edPdc).Name = "edPdc";
			((NTSTextBox)(object)edPdc).NTSDbField = "";
			((NTSTextBox)(object)edPdc).NTSForzaVisZoom = false;
			((NTSTextBox)(object)edPdc).NTSOldValue = "";
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties).AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties).AppearanceDisabled.Options.UseForeColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties).AutoHeight = false;
			((DevExpress.XtraEditors.Controls.EditorButtonCollection)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties.Buttons).AddRange((DevExpress.XtraEditors.Controls.EditorButton[])(object)new DevExpress.XtraEditors.Controls.EditorButton[1]
			{
				new DevExpress.XtraEditors.Controls.EditorButton()
			});
			((DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties).MaxLength = 65536;
			((System.Windows.Forms.Control)(object)edPdc).RightToLeft = System.Windows.Forms.RightToLeft.No;
			((NTSTextBox)(object)edPdc).Size = new System.Drawing.Size(206, 20);
			((System.Windows.Forms.Control)(object)edPdc).TabIndex = 509;
			edPdc.TextStr = "";
			((System.Windows.Forms.Label)(object)lbPdc).AutoSize = true;
			((System.Windows.Forms.Control)(object)lbPdc).BackColor = System.Drawing.Color.Transparent;
			lbPdc.Location = new System.Drawing.Point(11, 138);
			((System.Windows.Forms.Control)(object)lbPdc).Name = "lbPdc";
			lbPdc.NTSDbField = "";
			lbPdc.Size = new System.Drawing.Size(73, 13);
			((System.Windows.Forms.Control)(object)lbPdc).TabIndex = 508;
			((System.Windows.Forms.Label)(object)lbPdc).Text = "PDC di origine";
			lbPdc.Tooltip = "";
			((System.Windows.Forms.Label)(object)lbPdc).UseMnemonic = false;
			opCopia3.Location = new System.Drawing.Point(11, 111);
			((System.Windows.Forms.Control)(object)opCopia3).Name = "opCopia3";
			opCopia3.NTSCheckValue = "S";
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties).Appearance.BackColor = System.Drawing.Color.Transparent;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties).AutoHeight = false;
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties.Caption = "Copia i riferimenti da quelli RICLASSIFICATI del PDC sotto specificato";
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties.CheckStyle = (DevExpress.XtraEditors.Controls.CheckStyles)(-1);
			opCopia3.Size = new System.Drawing.Size(366, 17);
			((System.Windows.Forms.Control)(object)opCopia3).TabIndex = 507;
			opCopia2.Location = new System.Drawing.Point(12, 88);
			((System.Windows.Forms.Control)(object)opCopia2).Name = "opCopia2";
			opCopia2.NTSCheckValue = "S";
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties).Appearance.BackColor = System.Drawing.Color.Transparent;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties).AutoHeight = false;
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties.Caption = "Copia i riferimenti da quelli CEE del PDC sotto specificato";
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties.CheckStyle = (DevExpress.XtraEditors.Controls.CheckStyles)(-1);
			opCopia2.Size = new System.Drawing.Size(314, 17);
			((System.Windows.Forms.Control)(object)opCopia2).TabIndex = 506;
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).EditValue = true;
			opCopia1.Location = new System.Drawing.Point(12, 65);
			((System.Windows.Forms.Control)(object)opCopia1).Name = "opCopia1";
			opCopia1.NTSCheckValue = "S";
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties).Appearance.BackColor = System.Drawing.Color.Transparent;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.Repository.RepositoryItem)((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties).AutoHeight = false;
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties.Caption = "Copia i riferimenti da quelli contenuti nel riclassificato di partenza";
			((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties.CheckStyle = (DevExpress.XtraEditors.Controls.CheckStyles)(-1);
			opCopia1.Size = new System.Drawing.Size(341, 17);
			((System.Windows.Forms.Control)(object)opCopia1).TabIndex = 505;
			((System.Windows.Forms.Form)this).AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			((System.Windows.Forms.Form)this).ClientSize = new System.Drawing.Size(824, 170);
			((System.Windows.Forms.Form)this).Controls.Add((System.Windows.Forms.Control)(object)pnControlli);
			((System.Windows.Forms.Form)this).Controls.Add((System.Windows.Forms.Control)(object)pnPulsanti);
			((System.Windows.Forms.Control)this).Cursor = System.Windows.Forms.Cursors.Default;
			((System.Windows.Forms.Form)this).FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			((System.Windows.Forms.Form)this).MaximizeBox = false;
			((System.Windows.Forms.Form)this).MinimizeBox = false;
			((System.Windows.Forms.Control)this).Name = "FRM__DTRI";
			((System.Windows.Forms.Control)this).Text = "NUOVO TIPO DI RICLASSIFICAZIONE";
			((System.ComponentModel.ISupportInitialize)dttSmartArt).EndInit();
			((System.ComponentModel.ISupportInitialize)(object)pnPulsanti).EndInit();
			((System.Windows.Forms.Control)(object)pnPulsanti).ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.ButtonEdit)(object)edCodtric).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)(object)pnControlli).EndInit();
			((System.Windows.Forms.Control)(object)pnControlli).ResumeLayout(false);
			((System.Windows.Forms.Control)(object)pnControlli).PerformLayout();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.ButtonEdit)(object)edDestric).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.ButtonEdit)(object)edPdc).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.CheckEdit)(object)opCopia3).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.CheckEdit)(object)opCopia2).Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)((DevExpress.XtraEditors.CheckEdit)(object)opCopia1).Properties).EndInit();
			((System.Windows.Forms.Control)this).ResumeLayout(false);
		}

		/// <summary>
		/// Sets the runtime parameters of each control, including translated captions from oApp.Tr,
		/// lengths and lookup tables, then runs any script hooked to "InitControls". The
		/// InitControlsBeginEndInit calls bracket this setup; because exceptions are caught and
		/// logged inside, the closing call always runs.
		/// </summary>
		public virtual void InitControls()
		{
			InitControlsBeginEndInit(this, false);
			object oThis = this;
			try
			{
				// The numeric arguments to oApp.Tr identify the text to translate, and the string
				// is the fallback. The other NTSSetParam numbers are passed through unchanged to
				// the controls.
				edCodtric.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128230023057311727L, "Nuovo tipo di riclassificazione"), 293);
				edDestric.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128230023057467900L, "Descrizione"), 60, true);
				edPdc.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 130553318756744384L, "Codice PDC"), 217, true);
				// Each option gets its own value, "1", "2" or "3", which distinguishes the
				// selected copy mode.
				opCopia1.NTSSetParam(oMenu, oApp.Tr(ref oThis, 130553319937551411L, "Copia i riferimenti da quelli contenuti nel riclassificato di partenza"), "1");
				opCopia2.NTSSetParam(oMenu, oApp.Tr(ref oThis, 130553320145610018L, "Copia i riferimenti da quelli CEE del PDC sotto specificato"), "2");
				opCopia3.NTSSetParam(oMenu, oApp.Tr(ref oThis, 130553320169699816L, "Copia i riferimenti da quelli RICLASSIFICATI del PDC sotto specificato"), "3");
				((NTSTextBox)edCodtric).NTSSetParamZoom("");
				NTSScriptExec("InitControls", oThis, null);
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
			InitControlsBeginEndInit(this, true);
		}

		/// <summary>
		/// Each call adds another RemoteEvent subscription to GestisciEventiEntity, so call it once
		/// per entity. It must run before Load, because Load uses oCleTric without a null check.
		/// </summary>
		public virtual void InitEntity(ref CLE__TRIC cleTric)
		{
			oCleTric = cleTric;
			((CLE__BASN)oCleTric).RemoteEvent += GestisciEventiEntity;
		}

		public virtual void FRM__DTRI_Load(object sender, System.EventArgs e)
		{
			try
			{
				// Set first so the result reads as cancelled unless cmdOk_Click later clears it.
				// Closing with Annulla, the window's close box or an error during load all leave
				// it true.
				oCleTric.bAnnullato = true;
				InitControls();
				// Builds the heading from the entity's old values; for example, old code 3 and
				// description "Base" give "Duplicazione tipo riclassificazione: '3 - Base'".
				lbDescr.Text = "Duplicazione tipo riclassificazione: '" + oCleTric.nOldCodtric.ToString() + " - " + oCleTric.strOldDestric + "'";
				// Runs after InitControls so edPdc's enabled state matches the default option
				// before the rules and default values are applied.
				AbilitaPdc();
				GctlSetRoules();
				GctlApplicaDefaultValue(false);
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void cmdOk_Click(object sender, System.EventArgs e)
		{
			object oThis = this;
			try
			{
				// Commits the value of the control that still has focus, so the checks below see
				// what the user last typed.
				ValidaLastControl();
				string strTmp;
				System.Data.DataTable dttTmp;
				if (CLN__STD.NTSCInt((object)edCodtric.Text) == 0)
				{
					oApp.MsgBoxInfo(oApp.Tr(ref oThis, 129676580977513233L, "Attenzione!\r\nIndicare un codice riclassificazione valido."));
					return;
				}
				// Without bAllowOperation the codes 1 to 500 are reserved. For example, 250 is
				// rejected and 501 passes this check; with bAllowOperation set, any non-zero code
				// reaches the existence check.
				if (!oCleTric.bAllowOperation)
				{
					bool num = CLN__STD.NTSCInt((object)edCodtric.Text) >= 1 && CLN__STD.NTSCInt((object)edCodtric.Text) <= 500;
					if (num)
					{
						oApp.MsgBoxInfo(oApp.Tr(ref oThis, 129793929095486674L, "Attenzione!\r\nCodice Tipo riclassificazione non valido.\r\nE' consentito l'inserimento solo di quei codici NON compresi fra 1 e 500."));
						return;
					}
				}
				strTmp = "";
				dttTmp = null;
				// A true result means the code already exists in TABTRIC for the current company,
				// which is a duplicate, so creation stops.
				if (oMenu.ValCodiceDb(edCodtric.Text, DittaCorrente, "TABTRIC", "N", ref strTmp, ref dttTmp, "", "", ""))
				{
					oApp.MsgBoxInfo(oApp.Tr(ref oThis, 129793930243421992L, "Attenzione!\r\nCodice Tipo riclassificazione già esistente."));
					return;
				}
				if (Operators.CompareString(edDestric.Text.Trim(), "", false) == 0)
				{
					oApp.MsgBoxInfo(oApp.Tr(ref oThis, 129793932218022172L, "Attenzione!\r\nLa descrizione è obbligatoria."));
					return;
				}
				// The PDC code matters only for the second and third options. It must be non-blank
				// and exist in TABPCON, which is looked up with an empty company argument, unlike
				// the TABTRIC check above.
				if (!opCopia1.Checked)
				{
					if (Operators.CompareString(edPdc.Text.Trim(), "", false) == 0)
					{
						oApp.MsgBoxErr(oApp.Tr(ref oThis, 130553336196985555L, "Indicare il codice PDC di riferimento"));
						return;
					}
					strTmp = "";
					dttTmp = null;
					if (!oMenu.ValCodiceDb(edPdc.Text, "", "TABPCON", "S", ref strTmp, ref dttTmp, "", "", ""))
					{
						oApp.MsgBoxErr(oApp.Tr(ref oThis, 130553325052638802L, "Codice PDC di riferimento inesistente"));
						return;
					}
				}
				// Any answer other than No proceeds. Only here are the new values written and the
				// cancelled flag cleared before the form closes.
				if (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(ref oThis, 127791958958281250L, "Confermare la creazione del nuovo tipo riclassificazione?")) != System.Windows.Forms.DialogResult.No)
				{
					oCleTric.nNewCodtric = CLN__STD.NTSCInt((object)edCodtric.Text);
					oCleTric.strNewDestric = edDestric.Text;
					oCleTric.bAnnullato = false;
					((System.Windows.Forms.Form)this).Close();
				}
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void cmdAnnulla_Click(object sender, System.EventArgs e)
		{
			try
			{
				((System.Windows.Forms.Form)this).Close();
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// All three option handlers just re-evaluate AbilitaPdc, so the PDC box follows whichever
		/// option is checked after each change.
		/// </summary>
		public virtual void opCopia1_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				AbilitaPdc();
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void opCopia2_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				AbilitaPdc();
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void opCopia3_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				AbilitaPdc();
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// When opCopia1 is checked, edPdc is disabled directly. Otherwise the decision is handed
		/// to GctlSetVisEnab. Returns true on success, and false (the default) if an exception was
		/// caught and logged.
		/// </summary>
		public virtual bool AbilitaPdc()
		{
			bool result = default(bool);
			try
			{
				if (opCopia1.Checked)
				{
					((System.Windows.Forms.Control)(object)edPdc).Enabled = false;
				}
				else
				{
					GctlSetVisEnab(edPdc, false);
				}
				result = true;
			}
			catch (System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oErr = this;
				string text = CLN__STD.GestError(ex, ref oErr, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
			return result;
		}
	}
}
