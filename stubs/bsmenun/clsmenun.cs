// Stand-in for the legacy (VB6) menu server bsmenun.exe (COM, ProgId bsmenun.clsmenun). There is no
// VB6 here: a legacy program "server.class" is the class of the loaded assemblies (or of
// "server.dll" beside this one) whose ProgId attribute is "server.class"; the menu creates it,
// keeps it in its list of open programs and closes it. Only the members CLE__GESC calls.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;

namespace bsmenun
{
	[ProgId("bsmenun.clsmenun")]
	public class clsmenun
	{
		static readonly object lck = new object();
		static clsMenu started; // one legacy menu at a time, as one bsmenun.exe per session
		clsMenu menu;

		/// <summary>Starts the menu for a .NET host ("*NET*" parameters); False when another menu is running.</summary>
		public bool InitMenuVB6(string strParam)
		{
			lock (lck)
			{
				if (started != null && started != menu) return false;
				menu = new clsMenu();
				if (!menu.Initialize(strParam)) { menu = null; return false; }
				menu.START();
				started = menu;
				return true;
			}
		}

		public clsMenu GetMenu() { return menu; }

		public void CloseMenu()
		{
			lock (lck)
			{
				if (menu == null) return;
				menu.Chiudi();
				if (started == menu) started = null;
				menu = null;
			}
		}
	}

	/// <summary>The menu object: its open legacy programs by "SERVER.CLASSE".</summary>
	public class clsMenu
	{
		readonly List<string> children = new List<string>();
		readonly Dictionary<string, object> objects = new Dictionary<string, object>();
		object menuNet;
		string param;
		bool running;
		int modalDepth;

		public bool Initialize(string strParam)
		{
			if (strParam == null || !strParam.StartsWith("*NET*", StringComparison.OrdinalIgnoreCase)) return false;
			param = strParam.Substring(5);
			return true;
		}

		public void START() { running = true; }

		public bool SetMenuNet(object oMenuNet)
		{
			if (!running || oMenuNet == null) return false;
			menuNet = oMenuNet;
			return true;
		}

		/// <summary>The menu shows no window of its own here.</summary>
		public int NetGetMenuHwnd() { return 0; }

		/// <summary>True while a modal legacy program is running.</summary>
		public bool NetTestChildModal() { return modalDepth > 0; }

		public bool NetEseguiChildNew(string strServer, string strClasse, ref string strParam, bool bModal)
		{
			string key = Chiave(strServer, strClasse);
			Type t = TrovaProgramma(strServer + "." + strClasse);
			if (t == null) return false;
			object o = Activator.CreateInstance(t);
			if (bModal)
			{
				// A modal program ends before the call returns.
				modalDepth++;
				try { Esegui(o, strParam); } finally { modalDepth--; }
				(o as IDisposable)?.Dispose();
				return true;
			}
			Esegui(o, strParam);
			children.Add(key);
			objects[key] = o;
			return true;
		}

		public bool ShowChildDittNew(string strCodditt, string strServer, string strClasse, string strNomeProgr, int nModal, string strParam, ref object vReturn)
		{
			string p = strParam;
			return NetEseguiChildNew(strServer, strClasse, ref p, nModal != 0);
		}

		/// <summary>Brings open program number nIndex (1-based) to the front; VB6 error 5 when it isn't open.</summary>
		public void NetPassaA2(int nIndex, string strServer, string strClasse)
		{
			string key = Chiave(strServer, strClasse);
			if (nIndex < 1 || nIndex > children.Count || children[nIndex - 1] != key)
				throw new COMException("Il programma " + key + " non è aperto", unchecked((int)0x800A0005));
		}

		public void NetCloseChild(string strServer, string strClasse)
		{
			string key = Chiave(strServer, strClasse);
			if (children.Remove(key))
			{
				object o;
				if (objects.TryGetValue(key, out o)) (o as IDisposable)?.Dispose();
				objects.Remove(key);
			}
		}

		internal void Chiudi()
		{
			foreach (string key in children.ToArray()) NetCloseChild(key.Split('.')[0], key.Split('.')[1]);
			running = false;
			menuNet = null;
		}

		static string Chiave(string strServer, string strClasse)
		{
			return (strServer + "." + strClasse).ToUpperInvariant().Replace("-", "_");
		}

		static void Esegui(object o, string strParam)
		{
			MethodInfo m = o.GetType().GetMethod("Esegui", new[] { typeof(string) });
			if (m != null) m.Invoke(o, new object[] { strParam });
		}

		static Type TrovaProgramma(string progId)
		{
			Type t = Trova(progId, AppDomain.CurrentDomain.GetAssemblies());
			if (t != null) return t;
			string dir = Path.GetDirectoryName(typeof(clsMenu).Assembly.Location);
			string file = Path.Combine(dir, progId.Substring(0, progId.IndexOf('.')) + ".dll");
			return File.Exists(file) ? Trova(progId, new[] { Assembly.LoadFrom(file) }) : null;
		}

		static Type Trova(string progId, Assembly[] asms)
		{
			foreach (Assembly asm in asms)
			{
				Type[] types;
				try { types = asm.GetTypes(); } catch (ReflectionTypeLoadException e) { types = e.Types; }
				foreach (Type t in types)
				{
					if (t == null || !t.IsClass || t.IsAbstract) continue;
					var a = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute), false);
					if (a != null && string.Equals(a.Value, progId, StringComparison.OrdinalIgnoreCase)) return t;
				}
			}
			return null;
		}
	}
}
