/*
 * Collects the criteria for deleting orders and passes them to a business entity loaded at
 * runtime. The criteria are a date limit, an optional series, a year, an order-number range and
 * the document types to remove. Init must run before the form is shown: it picks the company,
 * builds the designer controls, loads the entity and subscribes to its events. Load then sets up
 * the editors and defaults the year. Esegui validates the input, asks for confirmation and runs
 * the entity with the run button disabled; the entity reports progress through
 * GestisciEventiEntity into lbOrdine. FormClosing reads that disabled button as a busy flag.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SytaVan;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.DXErrorProvider;
using DevExpress.XtraEditors.Repository;
using System.Drawing.Drawing2D;

namespace SytaVan
{
	public partial class FRMORCAOR_F : FRM__CHIL
	{
		/// <summary>
		/// Created in Init from the dynamically loaded library and null until then; the
		/// upper-number and year Validated handlers return early while it is null.
		/// </summary>
		public CLEORCAOR oCleCaor;
		public CLE__CLDP oCallParams;
		public string strCodagedaOld;
		public string strDescrdaOld;
		public string strCodageaOld;
		public string strDescraOld;

		/// <summary>
		/// Each constructed form adds a weak reference here, so the static list does not keep
		/// closed forms alive.
		/// </summary>
		private static ArrayList __ENCList = new ArrayList();

		/// <summary>
		/// Only wires Load and FormClosing and fixes the module values; controls are not built here
		/// but in Init.
		/// </summary>
		public FRMORCAOR_F()
		{
			this.Load += new EventHandler(this.FRMORCAOR_Load);
			this.FormClosing += new FormClosingEventHandler(this.FRMORCAOR_FormClosing);
			__ENCList.Add(new WeakReference(this));
			strCodagedaOld = "0";
			strDescrdaOld = "";
			strCodageaOld = "0";
			strDescraOld = "";
			Moduli_P = 2;
			ModuliExt_P = 2048;
			ModuliSup_P = 0;
			ModuliSupExt_P = 0;
			ModuliPtn_P = 0;
			ModuliPtnExt_P = 0;
		}

		/// <summary>
		/// Fixed at 2 by the constructor and exposed read-only through Moduli, like the other
		/// Moduli*_P fields.
		/// </summary>
		private int Moduli_P;

		public int Moduli
		{
			get
			{
				return Moduli_P;
			}
		}

		private int ModuliExt_P;

		public int ModuliExt
		{
			get
			{
				return ModuliExt_P;
			}
		}

		private int ModuliSup_P;

		public int ModuliSup
		{
			get
			{
				return ModuliSup_P;
			}
		}

		private int ModuliSupExt_P;

		public int ModuliSupExt
		{
			get
			{
				return ModuliSupExt_P;
			}
		}

		private int ModuliPtn_P;

		public int ModuliPtn
		{
			get
			{
				return ModuliPtn_P;
			}
		}

		private int ModuliPtnExt_P;

		public int ModuliPtnExt
		{
			get
			{
				return ModuliPtnExt_P;
			}
		}

		/// <summary>
		/// Returns false if the entity library cannot be loaded or the entity's own Init fails; an
		/// empty Ditta falls back to the application's current company.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")]string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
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
			// Runs here rather than in the constructor, so no control exists until Init has been
			// called. MinimumSize then takes the designed size, stopping the user from shrinking
			// the form below it.
			this.InitializeComponent();
			this.MinimumSize = this.Size;
			string text = "";
			object oDll = null;
			// On failure text holds the loader's error, which is shown between pipe characters.
			if (!CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORCAOR", "BEORCAOR", ref oDll, ref text, false, "", ""))
			{
				object oThis = this;
				oApp.MsgBoxErr(oApp.Tr(ref oThis, 128589409211093750L, "ERRORE in fase di creazione Entity:" + Conversions.ToString(Strings.Chr(13)) + Conversions.ToString(Strings.Chr(10)) + "|" + text + "|"));
				return false;
			}
			oCleCaor = (CLEORCAOR)oDll;
			bRemoting = Menu.Remoting("BNORCAOR", ref strRemoteServer, ref strRemotePort);
			oCleCaor.RemoteEvent += new NTSEventHandler(this.GestisciEventiEntity);
			// NTSScript goes through a local because a property cannot be passed by ref. The
			// entity may replace the script, so the local is written back afterwards.
			INT__SCRIPT oScript = NTSScript;
			bool bInit = oCleCaor.Init(ref oApp, ref oScript, ref oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort);
			NTSScript = oScript;
			if (!bInit)
			{
				return false;
			}
			return true;
		}

		public virtual void InitControls()
		{
			// Brackets all setup between the begin-init call (false) and the end-init call (true)
			// at the bottom; the inner catch does not rethrow, so the end call is always reached.
			this.InitControlsBeginEndInit(this, false);
			object oThis;
			try
			{
				try
				{
					tlbEsegui.GlyphPath = oApp.ChildImageDir + "\\elabora.gif";
					tlbGuida.GlyphPath = oApp.ChildImageDir + "\\help.gif";
					tlbEsci.GlyphPath = oApp.ChildImageDir + "\\exit.gif";
				}
				catch (Exception exc)
				{
					// A missing or unreadable glyph is ignored so the rest of the setup still
					// runs.
					ProjectData.SetProjectError(exc);
					ProjectData.ClearProjectError();
				}
				oThis = this;
				// Both number editors allow 9 digits in 0..999999999, matching the designer
				// defaults 0 and 999999999 that span every order.
				edAnumord.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624196256250000L, "a numero ordine"), "0", 9, 0, 999999999);
				oThis = this;
				edDatord.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624196304843750L, "Data ordine anteriore al:"), false);
				oThis = this;
				edDanumord.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624196327031250L, "da numero ordine"), "0", 9, 0, 999999999);
				oThis = this;
				// Year allows 4 digits in 0..2099; edAnno_Validated adds the 1900 lower bound for
				// non-zero values.
				edAnno.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624196367343750L, "anno"), "0", 4, 0, 2099);
				oThis = this;
				edSerie.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624196384531250L, "serie ordine"), CLN__STD.SerieMaxLen);
				oThis = this;
				ckSerie.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624196410468750L, "Considera serie ordine"), "S", "N");
				oThis = this;
				ckFattur.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624190583593750L, "Solo Impegni clienti, Ordini fornitori e Ordini di produzione riferiti a documenti già fatturati"), "S", "N");
				oThis = this;
				ckOrdfor.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624190583906250L, "Ordine fornitore"), "S", "N");
				oThis = this;
				ckPreven.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624190584218750L, "Preventivo"), "S", "N");
				oThis = this;
				ckImpcli.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128624190584375000L, "Impegno cliente"), "S", "N");
				// The script hook runs after the standard parameters so it can override them.
				NTSScriptExec("InitControls", this, null);
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}

			InitControlsBeginEndInit(this, true);

		}

		public override void GestisciEventiEntity(object sender, ref NTSEventArgs e)
		{
			try
			{
				// Only events raised by this form's own entity are handled; others are ignored.
				if (IsMyThrowRemoteEvent())
				{
					base.GestisciEventiEntity(RuntimeHelpers.GetObjectValue(sender), ref e);
					e.RetValue = "";
					if (Operators.CompareString(e.Message, "", false) != 0)
					{
						string left = e.TipoEvento;
						if (left != null && Operators.CompareString(left, "LABEL", false) == 0)
						{
							// Progress text arrives as LABEL events. Refresh and DoEvents repaint
							// the label during the long run, which otherwise would block painting.
							lbOrdine.Text = e.Message;
							this.Refresh();
							Application.DoEvents();
						}
					}
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void FRMORCAOR_Load(object sender, EventArgs e)
		{
			try
			{
				this.InitControls();
				// Defaults the year to the current one, which only narrows the selection; 0 would
				// mean any year.
				edAnno.Text = CLN__STD.NTSCStr(DateAndTime.Today.Year);
				this.GctlSetRoules();
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void FRMORCAOR_FormClosing(object sender, FormClosingEventArgs e)
		{
			try
			{
				// Esegui disables tlbEsegui for the length of a run, so a disabled button means
				// work is in progress and closing is refused.
				if (!tlbEsegui.Enabled)
				{
					e.Cancel = true;
					object oThis = this;
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128625652938125000L, "Attendere che l'esecuzione sia terminata"));
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void tlbEsegui_ItemClick(object sender, ItemClickEventArgs e)
		{
			try
			{
				Esegui();
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void tlbGuida_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Simulates F1 so help opens through the normal key handling.
			SendKeys.SendWait("{F1}");
		}

		public virtual void tlbEsci_ItemClick(object sender, ItemClickEventArgs e)
		{
			try
			{
				this.Close();
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void edDanumord_Validated(object sender, EventArgs e)
		{
			try
			{
				// The entity compares the from/to numbers; when it rejects the pair the lower
				// bound falls back to 0, its widest value.
				if (!oCleCaor.ControllaMaggioreNum(CLN__STD.NTSCInt(edDanumord.Text), CLN__STD.NTSCInt(edAnumord.Text)))
				{
					edDanumord.Text = "0";
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void edAnumord_Validated(object sender, EventArgs e)
		{
			try
			{
				if (oCleCaor == null)
				{
					return;
				}
				if (!(oCleCaor.ControllaMaggioreNum(CLN__STD.NTSCInt(edDanumord.Text), CLN__STD.NTSCInt(edAnumord.Text))))
				{
					// When the entity rejects the pair the upper bound falls back to 999999999,
					// the editor's maximum.
					edAnumord.Text = "999999999";
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void edAnno_Validated(object sender, EventArgs e)
		{
			try
			{
				if (oCleCaor == null)
				{
					return;
				}
				// 0 means any year and passes. Values 1..1899 are reset; for example, 1850 becomes
				// the current year and an error is shown.
				if (CLN__STD.NTSCInt(edAnno.Text) > 0 & CLN__STD.NTSCInt(edAnno.Text) < 1900)
				{
					edAnno.Text = CLN__STD.NTSCStr(DateAndTime.Today.Year);
					object oThis = this;
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128624229570781250L, "Il campo 'Anno' deve essere 0 (= qualsiasi) o compreso tra 1900 e 2099)"));
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void ckSerie_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				if (ckSerie.Checked)
				{
					edSerie.Enabled = true;
					edSerie.Focus();
				}
				else
				{
					// Clearing the series on uncheck keeps a stale value from reaching
					// ElaboraSerie.
					edSerie.Text = "";
					edSerie.Enabled = false;
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void ckFattur_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				if (ckFattur.Checked)
				{
					// Invoice-only mode excludes quotes, so the quote box is unchecked and locked;
					// unchecking the mode unlocks it without re-checking it.
					ckPreven.Enabled = false;
					ckPreven.Checked = false;
				}
				else
				{
					ckPreven.Enabled = true;
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void edSerie_Validated(object sender, EventArgs e)
		{
			string text = "";
			try
			{
				// The entity returns the series normalised to the allowed length; the text is
				// written back only when it changed, to avoid extra edit events.
				text = CLN__STD.TestSerieMaxLen(edSerie.Text, false);
				if (Operators.CompareString(text, edSerie.Text, false) != 0)
				{
					edSerie.Text = text;
				}
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				object oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void Esegui()
		{
			string text = "";
			string text2 = "";
			object oThis;

			text = edSerie.Text;
			try
			{
				// Commits any pending edit so the Validated handlers above have corrected the
				// values read below.
				ValidaLastControl();
				// Builds text2 from the selected document types. Slots with no box on this form
				// are always passed false, and a false result stops the run before any prompt.
				if (!oCleCaor.ComponiTestoDaCk(false, Conversions.ToBoolean(ckOrdfor.Checked), false, Conversions.ToBoolean(ckImpcli.Checked), false, false, Conversions.ToBoolean(ckPreven.Checked), ref text2))
				{
					return;
				}
				oThis = this;
				// The prompt defaults to No, so pressing Enter does not start the deletion.
				if (oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(ref oThis, 128624232824218750L, "ATTENZIONE! Saranno cancellati tutti gli ordini evasi selezionati, procedere?")) == DialogResult.No)
				{
					return;
				}
				tlbEsegui.Enabled = false;
				// Lets the entity adjust the series text according to whether the series box is
				// checked, before it is passed to Esegui.
				oCleCaor.ElaboraSerie(Conversions.ToBoolean(ckSerie.Checked), ref text);
				// The type flags go in the same slot order as ComponiTestoDaCk. The success
				// message appears only when the entity reports success, but the button and label
				// are reset either way.
				if (oCleCaor.Esegui(false, Conversions.ToBoolean(ckOrdfor.Checked), false, Conversions.ToBoolean(ckImpcli.Checked), false, false, Conversions.ToBoolean(ckPreven.Checked), Conversions.ToBoolean(ckFattur.Checked), CLN__STD.NTSCInt(edAnno.Text), edDatord.Text, CLN__STD.NTSCInt(edDanumord.Text), CLN__STD.NTSCInt(edAnumord.Text), text2, text))
				{
					oThis = this;
					oApp.MsgBoxInfo(oApp.Tr(ref oThis, 128625036835781250L, "Elaborazione Completata"));
				}
				tlbEsegui.Enabled = true;
				oThis = this;
				lbOrdine.Text = oApp.Tr(ref oThis, 129083620334643286L, "Nessuna operazione in corso.");
			}
			catch (Exception exc)
			{
				ProjectData.SetProjectError(exc);
				oThis = this;
				CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				// Re-enables the button after an error too; otherwise FormClosing would refuse to
				// close the form.
				tlbEsegui.Enabled = true;
				ProjectData.ClearProjectError();
			}
		}
	}
}
