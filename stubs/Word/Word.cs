// Stand-in for Microsoft Word's automation object "Word.Application", the host program that
// ShiJuan.ShiJuan drives through CreateObject to write exam papers. It holds only the members
// ShiJuan calls and writes the document as RTF. Documents.Add starts from the template when the
// template is an RTF file; inserted files that are RTF or text go in as they are.
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;

namespace Word
{
    [ProgId("Word.Application")]
    public class Application
    {
        internal Document Active;
        public Application() { Documents = new Documents(this); Selection = new Selection(this); }
        public bool Visible { get; set; }
        public Documents Documents { get; }
        public Selection Selection { get; }
        public void Quit() { Active = null; }
    }

    public class Documents
    {
        readonly Application app;
        internal Documents(Application app) { this.app = app; }
        /// <summary>
        /// Each Add replaces the single active document that Selection writes into, whereas Word's
        /// Documents collection keeps every added document open.
        /// </summary>
        public Document Add(string Template) { return app.Active = new Document(Template); }
    }

    public class Document
    {
        // RTF is 7-bit text; Latin-1 keeps any other bytes of inserted RTF as they were.
        internal static readonly Encoding Latin1 = Encoding.GetEncoding(28591);
        internal readonly StringBuilder Body = new StringBuilder();
        readonly string head;
        internal Document(string template)
        {
            string t = File.ReadAllText(template, Latin1).TrimEnd();
            head = t.StartsWith(@"{\rtf") ? t.Substring(0, t.Length - 1) : @"{\rtf1\ansi\deff0";
        }
        public void SaveAs(string FileName) { File.WriteAllText(FileName, head + Body + "}", Latin1); }
        public void Close() { }
    }

    public class Font
    {
        public float Size { get; set; } = 12;
        public int Bold { get; set; }
    }

    public class ParagraphFormat
    {
        public int Alignment { get; set; } // 0 left, 1 centre, 2 right
    }

    public class Selection
    {
        readonly Application app;
        bool paragraphStart = true;
        internal Selection(Application app) { this.app = app; }
        public Font Font { get; } = new Font();
        public ParagraphFormat ParagraphFormat { get; } = new ParagraphFormat();
        StringBuilder Out { get { return app.Active.Body; } }

        public void TypeText(string Text)
        {
            Start();
            Out.Append('{').Append(Font.Bold != 0 ? @"\b" : "").Append(@"\fs").Append((int)(Font.Size * 2)).Append(' ').Append(Escape(Text)).Append('}');
        }

        public void TypeParagraph() { Out.Append("\\par\r\n"); paragraphStart = true; }

        /// <summary>
        /// The Type argument is ignored and every break is a page break, whereas Word inserts the
        /// kind of break that Type names, such as a column or section break.
        /// </summary>
        public void InsertBreak(int Type) { Out.Append("\\page\r\n"); paragraphStart = true; }

        public void InsertFile(string FileName)
        {
            byte[] data = File.ReadAllBytes(FileName);
            string rtf = Document.Latin1.GetString(data);
            if (rtf.StartsWith(@"{\rtf"))
            {
                Start();
                Out.Append('{').Append(Regex.Replace(rtf.Substring(1, rtf.LastIndexOf('}') - 1), @"^\\rtf\d*", "")).Append('}');
            }
            else if (Array.IndexOf(data, (byte)0) < 0)
                TypeText(new StreamReader(new MemoryStream(data), Encoding.UTF8, true).ReadToEnd());
            else
                TypeText("[此文档既非 RTF 也非文本，未插入]");
        }

        void Start()
        {
            if (!paragraphStart) return;
            Out.Append(@"\pard").Append(ParagraphFormat.Alignment == 1 ? @"\qc" : ParagraphFormat.Alignment == 2 ? @"\qr" : "").Append(' ');
            paragraphStart = false;
        }

        static string Escape(string text)
        {
            var sb = new StringBuilder();
            foreach (char c in text)
            {
                if (c == '\\' || c == '{' || c == '}') sb.Append('\\').Append(c);
                else if (c == '\n') sb.Append(@"\line ");
                else if (c == '\t') sb.Append(@"\tab ");
                else if (c == '\r') continue;
                else if (c > 127) sb.Append(@"\u").Append((short)c).Append('?');
                else sb.Append(c);
            }
            return sb.ToString();
        }
    }
}
