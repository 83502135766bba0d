// Stand-in for Aspose.Email's MailMessage, load and save options: reads eml and emlx with MimeKit and msg with
// MsgReader, and saves the mail as MHTML (its headers and body in one HTML page), only the members CyviRel.DocUtils calls.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using MimeKit;

namespace Aspose.Email
{
	public abstract class LoadOptions { }

	public class EmlLoadOptions : LoadOptions { }

	public class EmlxLoadOptions : LoadOptions { }

	public class MsgLoadOptions : LoadOptions { }

	public class SaveOptions
	{
		SaveOptions() { }

		public static SaveOptions DefaultMhtml { get; } = new SaveOptions();
	}

	public class MailMessage
	{
		MimeMessage _message;

		MailMessage(MimeMessage message)
		{
			_message = message;
		}

		/// <summary>
		/// Loads a mail in the format of the options; with no options the format is told from the content.
		/// </summary>
		public static MailMessage Load(Stream stream, LoadOptions options)
		{
			if (options == null)
				options = DetectFormat(stream);
			if (options is MsgLoadOptions)
				return new MailMessage(FromMsg(stream));
			if (options is EmlxLoadOptions)
				return new MailMessage(FromEmlx(stream));
			return new MailMessage(MimeMessage.Load(stream));
		}

		static LoadOptions DetectFormat(Stream stream)
		{
			var head = new byte[16];
			int read = stream.Read(head, 0, head.Length);
			stream.Seek(0, SeekOrigin.Begin);
			// An msg file is an OLE compound file; an emlx file starts with the message's length in bytes.
			if (read >= 8 && head.Take(8).SequenceEqual(new byte[] { 0xD0, 0xCF, 0x11, 0xE0, 0xA1, 0xB1, 0x1A, 0xE1 }))
				return new MsgLoadOptions();
			string firstLine = Encoding.ASCII.GetString(head, 0, read).Split('\n')[0].Trim();
			if (firstLine.Length > 0 && firstLine.Length < head.Length && firstLine.All(char.IsDigit))
				return new EmlxLoadOptions();
			return new EmlLoadOptions();
		}

		static MimeMessage FromEmlx(Stream stream)
		{
			var line = new StringBuilder();
			int b;
			while ((b = stream.ReadByte()) != -1 && b != '\n')
				line.Append((char)b);
			var content = new byte[int.Parse(line.ToString().Trim())];
			int offset = 0, n;
			while (offset < content.Length && (n = stream.Read(content, offset, content.Length - offset)) > 0)
				offset += n;
			return MimeMessage.Load(new MemoryStream(content, 0, offset));
		}

		static MimeMessage FromMsg(Stream stream)
		{
			using (var msg = new MsgReader.Outlook.Storage.Message(stream))
			{
				var message = new MimeMessage();
				if (msg.Sender != null)
					message.From.Add(new MailboxAddress(msg.Sender.DisplayName, msg.Sender.Email ?? ""));
				foreach (var recipient in msg.Recipients)
				{
					var address = new MailboxAddress(recipient.DisplayName, recipient.Email ?? "");
					if (recipient.Type == MsgReader.Outlook.RecipientType.Cc)
						message.Cc.Add(address);
					else if (recipient.Type == MsgReader.Outlook.RecipientType.To)
						message.To.Add(address);
				}
				message.Subject = msg.Subject ?? "";
				if (msg.SentOn.HasValue)
					message.Date = msg.SentOn.Value;
				var body = new BodyBuilder { TextBody = msg.BodyText, HtmlBody = msg.BodyHtml };
				message.Body = body.ToMessageBody();
				return message;
			}
		}

		/// <summary>
		/// Saves the mail as MHTML: one HTML page with the headers (From, Sent, To, Cc, Subject) above the body.
		/// </summary>
		public void Save(Stream stream, SaveOptions options)
		{
			var html = new StringBuilder("<html><body><table>");
			AddHeader(html, "From", _message.From.ToString());
			if (_message.Date != DateTimeOffset.MinValue)
				AddHeader(html, "Sent", _message.Date.ToString("f"));
			AddHeader(html, "To", _message.To.ToString());
			AddHeader(html, "Cc", _message.Cc.ToString());
			AddHeader(html, "Subject", _message.Subject);
			html.Append("</table><hr/>");
			if (_message.HtmlBody != null)
				html.Append(_message.HtmlBody);
			else
				foreach (string line in (_message.TextBody ?? "").Replace("\r\n", "\n").Split('\n'))
					html.Append("<p>").Append(WebUtility.HtmlEncode(line)).Append("</p>");
			html.Append("</body></html>");

			var page = new MimeMessage();
			page.Subject = _message.Subject;
			page.Body = new TextPart("html") { Text = html.ToString() };
			page.WriteTo(stream);
		}

		static void AddHeader(StringBuilder html, string name, string value)
		{
			if (!string.IsNullOrEmpty(value))
				html.AppendFormat("<tr><td><b>{0}:</b></td><td>{1}</td></tr>", name, WebUtility.HtmlEncode(value));
		}
	}
}
