// Stand-in for the Windows Fax Service client (COM FAXCOMEXLib), no COM: the local fax service
// ("" or this machine's name) queues each submitted fax in its outbox folder,
// <temp>/FaxOutbox: the document is copied there as <job id><extension> with <job id>.fax, the
// job's fields (recipient, subject, priority, receipt). A remote fax server can't be reached.
// Only the members that the program calls.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace FAXCOMEXLib
{
	public enum FAX_PRIORITY_TYPE_ENUM { fptLOW = 0, fptNORMAL = 1, fptHIGH = 2 }
	public enum FAX_RECEIPT_TYPE_ENUM { frtNONE = 0, frtMAIL = 1, frtMSGBOX = 4 }

	public class FaxServer
	{
		internal string outbox;

		/// <summary>The outbox of the local fax service.</summary>
		public static string OutboxFolder { get { return Path.Combine(Path.GetTempPath(), "FaxOutbox"); } }

		public void Connect(string bstrServerName)
		{
			string nome = (bstrServerName ?? "").TrimStart('\\');
			if (nome != "" && !string.Equals(nome, Environment.MachineName, StringComparison.OrdinalIgnoreCase) && nome != "localhost")
				throw new COMException("The fax server '" + bstrServerName + "' cannot be reached.", unchecked((int)0x800706BA));
			Directory.CreateDirectory(OutboxFolder);
			outbox = OutboxFolder;
		}

		public void Disconnect() { outbox = null; }
	}

	public class FaxRecipient
	{
		public string FaxNumber { get; set; }
		public string Name { get; set; }
	}

	public class FaxRecipients
	{
		internal readonly List<FaxRecipient> list = new List<FaxRecipient>();
		public int Count { get { return list.Count; } }
		public FaxRecipient Add(string bstrFaxNumber, string bstrRecipientName = "")
		{
			var r = new FaxRecipient { FaxNumber = bstrFaxNumber, Name = bstrRecipientName };
			list.Add(r);
			return r;
		}
	}

	public class FaxDocument
	{
		public FAX_PRIORITY_TYPE_ENUM Priority { get; set; } = FAX_PRIORITY_TYPE_ENUM.fptNORMAL;
		public string Body { get; set; }
		public string Subject { get; set; }
		public string DocumentName { get; set; }
		public FAX_RECEIPT_TYPE_ENUM ReceiptType { get; set; }
		public string ReceiptAddress { get; set; }
		public bool AttachFaxToReceipt { get; set; }
		public FaxRecipients Recipients { get; } = new FaxRecipients();

		/// <summary>Queues one job per recipient on the connected server; the job ids.</summary>
		public object ConnectedSubmit(FaxServer pFaxServer)
		{
			if (pFaxServer == null || pFaxServer.outbox == null) throw new COMException("The fax server is not connected.", unchecked((int)0x80070006));
			if (Recipients.Count == 0) throw new COMException("The fax has no recipient.", unchecked((int)0x80070057));
			if (string.IsNullOrEmpty(Body) || !File.Exists(Body)) throw new COMException("The fax body '" + Body + "' was not found.", unchecked((int)0x80070002));
			var ids = new List<string>();
			foreach (FaxRecipient r in Recipients.list)
			{
				string id = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff") + "_" + Guid.NewGuid().ToString("N").Substring(0, 8);
				File.Copy(Body, Path.Combine(pFaxServer.outbox, id + Path.GetExtension(Body)));
				var sb = new StringBuilder();
				sb.AppendLine("FaxNumber=" + r.FaxNumber).AppendLine("RecipientName=" + r.Name).AppendLine("Subject=" + Subject)
				  .AppendLine("DocumentName=" + DocumentName).AppendLine("Priority=" + Priority).AppendLine("ReceiptType=" + ReceiptType)
				  .AppendLine("ReceiptAddress=" + ReceiptAddress).AppendLine("AttachFaxToReceipt=" + AttachFaxToReceipt).AppendLine("Body=" + id + Path.GetExtension(Body));
				File.WriteAllText(Path.Combine(pFaxServer.outbox, id + ".fax"), sb.ToString());
				ids.Add(id);
			}
			return ids.ToArray();
		}
	}
}
