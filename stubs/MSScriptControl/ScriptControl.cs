// Stand-in for the Microsoft Script Control (msscript.ocx, COM ProgId "MSScriptControl.ScriptControl"),
// the VBScript engine that the product configurator (part 016, CLDCPCONP) drives through AddCode,
// Run and Eval. The COM object can't be had here. This plain stand-in keeps the variables and the
// Sub/Function procedures added to it and runs straight-line VBScript only: Dim, Const, assignments
// (Set x = CreateObject(...) creates a loaded class that carries that ProgId attribute), Exit
// Sub/Function, calls of its own procedures or of object methods, and expressions of numbers,
// strings, variables, + - * / \ Mod ^, &, comparisons, Not/And/Or/Xor and a few built-in
// functions, with the operators of Visual Basic. Any other statement (If, For, Select, On Error ...)
// raises an error that says so.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MSScriptControl
{
	/// <summary>The script control, as the interop assembly names its interface.</summary>
	public interface ScriptControl
	{
		string Language { get; set; }
		bool AllowUI { get; set; }
		int SitehWnd { get; set; }
		void AddCode(string Code);
		object Eval(string Expression);
		object Run(string ProcedureName, params object[] Parameters);
		void Reset();
	}

	[ProgId("MSScriptControl.ScriptControl")]
	public class ScriptControlClass : ScriptControl
	{
		sealed class Procedure { public string Name; public bool IsFunction; public List<string> Params = new List<string>(); public List<string> Body = new List<string>(); }
		sealed class Frame { public Dictionary<string, object> Locals = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase); public string FunctionName; public object Result; }
		sealed class ExitProcedure : Exception { }

		static readonly Regex ProcHead = new Regex(@"^(Public\s+|Private\s+)?(Sub|Function)\s+([A-Za-z_]\w*)\s*(\((.*)\))?$", RegexOptions.IgnoreCase);
		static readonly Regex ProcEnd = new Regex(@"^End\s+(Sub|Function)$", RegexOptions.IgnoreCase);
		static readonly Regex Assignment = new Regex(@"^(Set\s+|Const\s+)?([A-Za-z_]\w*)\s*=(.*)$", RegexOptions.IgnoreCase);
		static readonly Regex Unsupported = new Regex(@"^(If|ElseIf|Else|End|For|Next|Do|Loop|While|Wend|Select|Case|With|On|ReDim|Erase|Sub|Function|Class|Property|Randomize|Execute|ExecuteGlobal)\b", RegexOptions.IgnoreCase);

		readonly Dictionary<string, object> globals = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
		readonly Dictionary<string, Procedure> procedures = new Dictionary<string, Procedure>(StringComparer.OrdinalIgnoreCase);

		public string Language { get; set; } = "VBScript";
		public bool AllowUI { get; set; }
		public int SitehWnd { get; set; }

		/// <summary>Drops every variable and procedure added so far.</summary>
		public void Reset()
		{
			globals.Clear();
			procedures.Clear();
		}

		/// <summary>Keeps the procedures of Code and runs its other statements at once, as the control does.</summary>
		public void AddCode(string Code)
		{
			List<string> lines = LogicalLines(Code);
			for (int i = 0; i < lines.Count; i++)
			{
				Match m = ProcHead.Match(lines[i]);
				if (!m.Success)
				{
					Execute(lines[i], null);
					continue;
				}
				var p = new Procedure { Name = m.Groups[3].Value, IsFunction = m.Groups[2].Value.Equals("Function", StringComparison.OrdinalIgnoreCase) };
				foreach (string par in m.Groups[5].Value.Split(','))
				{
					string n = Regex.Replace(par.Trim(), @"^(ByVal|ByRef)\s+", "", RegexOptions.IgnoreCase).Replace("()", "").Trim();
					if (n != "") p.Params.Add(n);
				}
				for (i++; i < lines.Count && !ProcEnd.IsMatch(lines[i]); i++) p.Body.Add(lines[i]);
				if (i >= lines.Count) throw new InvalidOperationException("Expected 'End " + (p.IsFunction ? "Function" : "Sub") + "' after '" + p.Name + "'");
				procedures[p.Name] = p;
			}
		}

		/// <summary>The value of one expression; "=" compares.</summary>
		public object Eval(string Expression)
		{
			return new Parser(this, Expression, null).ParseWhole();
		}

		/// <summary>Runs a procedure added by AddCode with these arguments; a Function gives its result.</summary>
		public object Run(string ProcedureName, params object[] Parameters)
		{
			Procedure p;
			if (!procedures.TryGetValue(ProcedureName ?? "", out p)) throw new InvalidOperationException("Procedure not found: '" + ProcedureName + "'");
			return Call(p, Parameters ?? new object[0]);
		}

		object Call(Procedure p, IList<object> args)
		{
			var f = new Frame { FunctionName = p.IsFunction ? p.Name : null };
			for (int i = 0; i < p.Params.Count; i++) f.Locals[p.Params[i]] = i < args.Count ? args[i] : null;
			try
			{
				foreach (string stmt in p.Body) Execute(stmt, f);
			}
			catch (ExitProcedure) { }
			return f.Result;
		}

		/// <summary>Lines joined over " _" continuations, split at ":" and stripped of comments, blanks left out.</summary>
		static List<string> LogicalLines(string code)
		{
			var lst = new List<string>();
			string text = Regex.Replace(code ?? "", @"[ \t]_[ \t]*\r?\n", " ");
			foreach (string raw in text.Split(new[] { "\r\n", "\n", "\r" }, StringSplitOptions.None))
			{
				var sb = new StringBuilder();
				bool inString = false;
				foreach (char c in raw)
				{
					if (c == '"') inString = !inString;
					if (!inString && c == '\'') break;
					if (!inString && c == ':') { Add(lst, sb.ToString()); sb.Clear(); continue; }
					sb.Append(c);
				}
				Add(lst, sb.ToString());
			}
			return lst;
		}

		static void Add(List<string> lst, string stmt)
		{
			stmt = stmt.Trim();
			if (stmt != "" && !Regex.IsMatch(stmt, @"^Rem(\s|$)", RegexOptions.IgnoreCase) && !Regex.IsMatch(stmt, @"^Option\s+Explicit$", RegexOptions.IgnoreCase)) lst.Add(stmt);
		}

		void Execute(string stmt, Frame f)
		{
			Match m = Regex.Match(stmt, @"^Dim\s+(.+)$", RegexOptions.IgnoreCase);
			if (m.Success)
			{
				foreach (string n in m.Groups[1].Value.Split(','))
				{
					string name = Regex.Replace(n, @"\(.*\)", "").Trim();
					var scope = f == null ? globals : f.Locals;
					if (!scope.ContainsKey(name)) scope[name] = null;
				}
				return;
			}
			if (Regex.IsMatch(stmt, @"^Exit\s+(Sub|Function)$", RegexOptions.IgnoreCase))
			{
				if (f == null) throw new InvalidOperationException("'" + stmt + "' outside a procedure");
				throw new ExitProcedure();
			}
			m = Assignment.Match(stmt);
			if (m.Success)
			{
				Assign(m.Groups[2].Value, new Parser(this, m.Groups[3].Value, f).ParseWhole(), f);
				return;
			}
			if (Unsupported.IsMatch(stmt)) throw new NotSupportedException("The VBScript stand-in runs straight-line code only; not supported: '" + stmt + "'");
			m = Regex.Match(stmt, @"^Call\s+(.+)$", RegexOptions.IgnoreCase);
			new Parser(this, m.Success ? m.Groups[1].Value : stmt, f).ParseStatementCall();
		}

		void Assign(string name, object value, Frame f)
		{
			if (f != null)
			{
				if (f.FunctionName != null && name.Equals(f.FunctionName, StringComparison.OrdinalIgnoreCase)) { f.Result = value; return; }
				if (f.Locals.ContainsKey(name) || !globals.ContainsKey(name)) { f.Locals[name] = value; return; }
			}
			globals[name] = value;
		}

		bool Lookup(string name, Frame f, out object value)
		{
			if (f != null)
			{
				if (f.Locals.TryGetValue(name, out value)) return true;
				if (f.FunctionName != null && name.Equals(f.FunctionName, StringComparison.OrdinalIgnoreCase)) { value = f.Result; return true; }
			}
			return globals.TryGetValue(name, out value);
		}

		/// <summary>CreateObject: a class of the loaded assemblies that carries the ProgId attribute.</summary>
		static object CreateObject(string progId)
		{
			foreach (var asm in AppDomain.CurrentDomain.GetAssemblies())
			{
				Type[] types;
				try { types = asm.GetTypes(); } catch (System.Reflection.ReflectionTypeLoadException e) { types = e.Types; }
				foreach (Type t in types)
				{
					if (t == null || !t.IsClass || t.IsAbstract) continue;
					var attr = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute), false);
					if (attr != null && string.Equals(attr.Value, progId, StringComparison.OrdinalIgnoreCase)) return Activator.CreateInstance(t);
				}
			}
			throw new InvalidOperationException("ActiveX component can't create object: '" + progId + "'");
		}

		static object Builtin(string name, List<object> a)
		{
			switch (name.ToUpperInvariant())
			{
				case "LEN": return Strings.Len(Conversions.ToString(a[0]));
				case "LEFT": return Strings.Left(Conversions.ToString(a[0]), Conversions.ToInteger(a[1]));
				case "RIGHT": return Strings.Right(Conversions.ToString(a[0]), Conversions.ToInteger(a[1]));
				case "MID": return a.Count > 2 ? Strings.Mid(Conversions.ToString(a[0]), Conversions.ToInteger(a[1]), Conversions.ToInteger(a[2])) : Strings.Mid(Conversions.ToString(a[0]), Conversions.ToInteger(a[1]));
				case "UCASE": return Strings.UCase(Conversions.ToString(a[0]));
				case "LCASE": return Strings.LCase(Conversions.ToString(a[0]));
				case "TRIM": return Strings.Trim(Conversions.ToString(a[0]));
				case "INSTR": return a.Count > 2 ? Strings.InStr(Conversions.ToInteger(a[0]), Conversions.ToString(a[1]), Conversions.ToString(a[2])) : Strings.InStr(Conversions.ToString(a[0]), Conversions.ToString(a[1]));
				case "REPLACE": return Strings.Replace(Conversions.ToString(a[0]), Conversions.ToString(a[1]), Conversions.ToString(a[2]));
				case "CSTR": return Conversions.ToString(a[0]);
				case "CDBL": return Conversions.ToDouble(a[0]);
				case "CINT": return Conversions.ToShort(a[0]);
				case "CLNG": return Conversions.ToInteger(a[0]);
				case "CBOOL": return Conversions.ToBoolean(a[0]);
				case "INT": return Conversion.Int(a[0]);
				case "FIX": return Conversion.Fix(a[0]);
				case "ABS": return Math.Abs(Conversions.ToDouble(a[0]));
				case "SQR": return Math.Sqrt(Conversions.ToDouble(a[0]));
				case "ROUND": return Math.Round(Conversions.ToDouble(a[0]), a.Count > 1 ? Conversions.ToInteger(a[1]) : 0);
				case "ISEMPTY": return a[0] == null;
				case "ISNUMERIC": return Information.IsNumeric(a[0]);
				case "NOW": return DateTime.Now;
				case "DATE": return DateTime.Today;
				case "CREATEOBJECT": return CreateObject(Conversions.ToString(a[0]));
			}
			return NotFound;
		}

		static readonly object NotFound = new object();

		/// <summary>A recursive descent over one expression, or over a call statement.</summary>
		sealed class Parser
		{
			readonly ScriptControlClass engine;
			readonly Frame frame;
			readonly string s;
			int pos;

			public Parser(ScriptControlClass engine, string text, Frame frame)
			{
				this.engine = engine;
				this.s = text ?? "";
				this.frame = frame;
			}

			public object ParseWhole()
			{
				object v = ParseOr();
				SkipBlanks();
				if (pos < s.Length) throw Error("unexpected '" + s.Substring(pos) + "'");
				return v;
			}

			/// <summary>name args / obj.Method args / name(args): a call whose result is dropped.</summary>
			public void ParseStatementCall()
			{
				SkipBlanks();
				string name = Identifier();
				if (name == null) throw Error("statement expected");
				var members = new List<string>();
				while (Peek('.')) { pos++; members.Add(Identifier() ?? throw Error("member name expected")); }
				SkipBlanks();
				var args = new List<object>();
				if (pos < s.Length)
				{
					bool paren = Peek('(') && s.TrimEnd().EndsWith(")") && members.Count == 0;
					if (paren) pos++;
					args = ArgList(paren ? ')' : '\0');
					if (paren) Expect(')');
					SkipBlanks();
					if (pos < s.Length) throw Error("unexpected '" + s.Substring(pos) + "'");
				}
				if (members.Count == 0) { Resolve(name, args, true); return; }
				object target = Resolve(name, null, false);
				for (int i = 0; i < members.Count - 1; i++) target = NewLateBinding.LateGet(target, null, members[i], new object[0], null, null, null);
				NewLateBinding.LateCall(target, null, members[members.Count - 1], args.ToArray(), null, null, null, true);
			}

			object ParseOr()
			{
				object v = ParseAnd();
				for (;;)
				{
					if (Keyword("Or")) v = Operators.OrObject(v, ParseAnd());
					else if (Keyword("Xor")) v = Operators.XorObject(v, ParseAnd());
					else return v;
				}
			}

			object ParseAnd()
			{
				object v = ParseNot();
				while (Keyword("And")) v = Operators.AndObject(v, ParseNot());
				return v;
			}

			object ParseNot()
			{
				return Keyword("Not") ? Operators.NotObject(ParseNot()) : ParseCompare();
			}

			object ParseCompare()
			{
				object v = ParseConcat();
				for (;;)
				{
					SkipBlanks();
					if (Take("<>")) v = Operators.CompareObjectNotEqual(v, ParseConcat(), false);
					else if (Take("<=")) v = Operators.CompareObjectLessEqual(v, ParseConcat(), false);
					else if (Take(">=")) v = Operators.CompareObjectGreaterEqual(v, ParseConcat(), false);
					else if (Take("<")) v = Operators.CompareObjectLess(v, ParseConcat(), false);
					else if (Take(">")) v = Operators.CompareObjectGreater(v, ParseConcat(), false);
					else if (Take("=")) v = Operators.CompareObjectEqual(v, ParseConcat(), false);
					else if (Keyword("Is")) v = ReferenceEquals(v, ParseConcat());
					else return v;
				}
			}

			object ParseConcat()
			{
				object v = ParseAdd();
				while (Peek('&')) { pos++; v = Operators.ConcatenateObject(v, ParseAdd()); }
				return v;
			}

			object ParseAdd()
			{
				object v = ParseMod();
				for (;;)
				{
					if (Peek('+')) { pos++; v = Operators.AddObject(v, ParseMod()); }
					else if (Peek('-')) { pos++; v = Operators.SubtractObject(v, ParseMod()); }
					else return v;
				}
			}

			object ParseMod()
			{
				object v = ParseIntDiv();
				while (Keyword("Mod")) v = Operators.ModObject(v, ParseIntDiv());
				return v;
			}

			object ParseIntDiv()
			{
				object v = ParseMul();
				while (Peek('\\')) { pos++; v = Operators.IntDivideObject(v, ParseMul()); }
				return v;
			}

			object ParseMul()
			{
				object v = ParseUnary();
				for (;;)
				{
					if (Peek('*')) { pos++; v = Operators.MultiplyObject(v, ParseUnary()); }
					else if (Peek('/')) { pos++; v = Operators.DivideObject(v, ParseUnary()); }
					else return v;
				}
			}

			object ParseUnary()
			{
				if (Peek('-')) { pos++; return Operators.NegateObject(ParseUnary()); }
				if (Peek('+')) { pos++; return Operators.PlusObject(ParseUnary()); }
				return ParsePow();
			}

			object ParsePow()
			{
				object v = ParsePrimary();
				while (Peek('^'))
				{
					pos++;
					object r = Peek('-') ? ParseUnary() : ParsePrimary();
					v = Operators.ExponentObject(v, r);
				}
				return v;
			}

			object ParsePrimary()
			{
				SkipBlanks();
				if (pos >= s.Length) throw Error("value expected");
				char c = s[pos];
				if (c == '(')
				{
					pos++;
					object v = ParseOr();
					Expect(')');
					return v;
				}
				if (c == '"')
				{
					var sb = new StringBuilder();
					for (pos++; ; pos++)
					{
						if (pos >= s.Length) throw Error("unterminated string");
						if (s[pos] == '"')
						{
							if (pos + 1 < s.Length && s[pos + 1] == '"') { sb.Append('"'); pos++; continue; }
							pos++;
							return sb.ToString();
						}
						sb.Append(s[pos]);
					}
				}
				if (char.IsDigit(c) || (c == '.' && pos + 1 < s.Length && char.IsDigit(s[pos + 1])))
				{
					Match m = Regex.Match(s.Substring(pos), @"^\d*(\.\d+)?([eE][+-]?\d+)?");
					pos += m.Length;
					if (m.Groups[1].Success || m.Groups[2].Success) return double.Parse(m.Value, CultureInfo.InvariantCulture);
					long l = long.Parse(m.Value, CultureInfo.InvariantCulture);
					return l <= int.MaxValue ? (object)(int)l : (double)l;
				}
				string name = Identifier();
				if (name == null) throw Error("unexpected '" + c + "'");
				switch (name.ToUpperInvariant())
				{
					case "TRUE": return true;
					case "FALSE": return false;
					case "EMPTY": case "NOTHING": case "NULL": return null;
				}
				List<object> args = null;
				if (Peek('(')) { pos++; args = ArgList(')'); Expect(')'); }
				object val = Resolve(name, args, false);
				while (Peek('.'))
				{
					pos++;
					string member = Identifier() ?? throw Error("member name expected");
					List<object> margs = new List<object>();
					if (Peek('(')) { pos++; margs = ArgList(')'); Expect(')'); }
					val = NewLateBinding.LateGet(val, null, member, margs.ToArray(), null, null, null);
				}
				return val;
			}

			/// <summary>A variable, else a procedure of the engine, else a built-in function; an unknown name is Empty.</summary>
			object Resolve(string name, List<object> args, bool statement)
			{
				object v;
				if (args == null && !statement && engine.Lookup(name, frame, out v)) return v;
				Procedure p;
				if (engine.procedures.TryGetValue(name, out p)) return engine.Call(p, args ?? new List<object>());
				v = Builtin(name, args ?? new List<object>());
				if (!ReferenceEquals(v, NotFound)) return v;
				if (args == null && !statement) return null;
				throw new InvalidOperationException("Type mismatch: '" + name + "'");
			}

			List<object> ArgList(char close)
			{
				var lst = new List<object>();
				SkipBlanks();
				if (close != '\0' && Peek(close)) return lst;
				for (;;)
				{
					lst.Add(ParseOr());
					if (!Peek(',')) return lst;
					pos++;
				}
			}

			string Identifier()
			{
				SkipBlanks();
				Match m = Regex.Match(s.Substring(pos), @"^[A-Za-z_]\w*");
				if (!m.Success) return null;
				pos += m.Length;
				return m.Value;
			}

			bool Keyword(string kw)
			{
				SkipBlanks();
				if (string.Compare(s, pos, kw, 0, kw.Length, StringComparison.OrdinalIgnoreCase) != 0) return false;
				int end = pos + kw.Length;
				if (end < s.Length && (char.IsLetterOrDigit(s[end]) || s[end] == '_')) return false;
				pos = end;
				return true;
			}

			bool Take(string op)
			{
				if (string.CompareOrdinal(s, pos, op, 0, op.Length) != 0) return false;
				pos += op.Length;
				return true;
			}

			bool Peek(char c)
			{
				SkipBlanks();
				return pos < s.Length && s[pos] == c;
			}

			void Expect(char c)
			{
				if (!Peek(c)) throw Error("'" + c + "' expected");
				pos++;
			}

			void SkipBlanks()
			{
				while (pos < s.Length && char.IsWhiteSpace(s[pos])) pos++;
			}

			Exception Error(string what)
			{
				return new InvalidOperationException("Syntax error in '" + s + "': " + what);
			}
		}
	}
}
