// Stand-in for the HylaFAX client COM server (ProgId WHFC.OleSrv), no COM: SendFax sends a
// document (PostScript, PDF, TIFF) to the HylaFAX server named, as HylaFAX clients do, by the
// FAXSERVER variable (host or host:port, port 4559), over the HylaFAX client protocol: USER,
// passive STOT of the document, JNEW, JPARM DIALSTRING/DOCUMENT, JSUBM. The result is the job
// number, or -1 (no server, or the server refused), -2 (a fax number without digits), -4 (the
// document was not found). Only the member that the program calls.
using System;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;

namespace WHFC
{
	[ProgId("WHFC.OleSrv")]
	public class OleSrv
	{
		public int SendFax(string FileName, string FaxNumber, bool ShowDialog)
		{
			if (!File.Exists(FileName)) return -4;
			string num = new string((FaxNumber ?? "").Where(c => char.IsDigit(c) || c == '+').ToArray());
			if (!num.Any(char.IsDigit)) return -2;
			string srv = Environment.GetEnvironmentVariable("FAXSERVER");
			if (string.IsNullOrEmpty(srv)) return -1;
			string host = srv; int port = 4559;
			int k = srv.LastIndexOf(':');
			if (k > 0) { host = srv.Substring(0, k); port = int.Parse(srv.Substring(k + 1)); }
			try
			{
				using (var c = new TcpClient(host, port))
				using (var s = c.GetStream())
				{
					var r = new StreamReader(s, Encoding.ASCII);
					Func<string> risposta = () => { string l; do { l = r.ReadLine() ?? "599 closed"; } while (l.Length > 3 && l[3] == '-'); return l; };
					Func<string, string> cmd = x => { byte[] b = Encoding.ASCII.GetBytes(x + "\r\n"); s.Write(b, 0, b.Length); return risposta(); };
					if (!risposta().StartsWith("2")) return -1;
					string u = cmd("USER " + Environment.UserName);
					if (u.StartsWith("3")) u = cmd("PASS ");
					if (!u.StartsWith("2") || !cmd("TYPE I").StartsWith("2")) return -1;
					Match pasv = Regex.Match(cmd("PASV"), @"(\d+),(\d+),(\d+),(\d+),(\d+),(\d+)");
					if (!pasv.Success) return -1;
					string dataHost = string.Join(".", Enumerable.Range(1, 4).Select(i => pasv.Groups[i].Value));
					int dataPort = int.Parse(pasv.Groups[5].Value) * 256 + int.Parse(pasv.Groups[6].Value);
					string tmp;
					using (var d = new TcpClient(dataHost, dataPort))
					{
						string st = cmd("STOT");
						if (!st.StartsWith("1")) return -1;
						using (var ds = d.GetStream()) { byte[] doc = File.ReadAllBytes(FileName); ds.Write(doc, 0, doc.Length); }
					}
					Match m = Regex.Match(risposta(), @"FILE:\s*(\S+?)\)?\s*$");
					if (!m.Success) return -1;
					tmp = m.Groups[1].Value;
					Match job = Regex.Match(cmd("JNEW"), @"jobid:\s*(\d+)");
					if (!job.Success) return -1;
					if (!cmd("JPARM DIALSTRING \"" + num + "\"").StartsWith("2")) return -1;
					if (!cmd("JPARM DOCUMENT " + tmp).StartsWith("2")) return -1;
					if (!cmd("JSUBM").StartsWith("2")) return -1;
					cmd("QUIT");
					return int.Parse(job.Groups[1].Value);
				}
			}
			catch (IOException) { return -1; }
			catch (SocketException) { return -1; }
		}
	}
}
