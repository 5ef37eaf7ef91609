/*
 * Builds and adjusts rich text for DevExpress editors. ConvertToCompactSalesRtf turns plain text
 * into an RTF string: it runs NormalizeEncodingArtifacts first, then styles each line as raw field
 * markup, a blank line, a heading, a bullet or plain text, escaping the text through EscapeRtf.
 * ConvertActivityTokens rewrites [[ACTIVITY:type|text]] tokens into RTF hyperlink fields, and a
 * line holding such markup passes through ConvertToCompactSalesRtf unescaped. SetLineNumbers,
 * SetLineNumberColor and InitializeDocument configure a RichEditControl's line numbering, padding,
 * fonts and tab stops.
 */
using DevExpress.Office;
using DevExpress.Office.Utils;
using DevExpress.Portable;
using DevExpress.XtraReports.UI;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Native;
using System;
using System.Drawing;
using System.Text;
using System.Text.RegularExpressions;

namespace Gallanex.AI.helpers
{
    internal class RichTextHelpers
    {
        public static string ConvertToCompactSalesRtf(string text, string fontName = "Segoe UI", int fontSize = 12)
        {
            // Blank input yields a minimal empty RTF document with no font or color table.
            if (string.IsNullOrWhiteSpace(text))
                return @"{\rtf1\ansi }";

            // With the default 12 this gives \fs24 for body text and \fs28 for headings.
            int bodyFs = fontSize * 2;        // RTF font size is half-points
            int headingFs = (fontSize + 2) * 2;

            // Runs first so bullet characters have already become "- " and are caught by the
            // bullet rule below.
            text = NormalizeEncodingArtifacts(text);

            StringBuilder rtf = new StringBuilder();

            // There is a single font, \f0, and a color table whose first real entry is the dark
            // blue used as \cf1; \cf0 returns to the default color.
            rtf.Append(@"{\rtf1\ansi\deff0");

            // Font table
            rtf.Append(@"{\fonttbl{\f0\fswiss " + fontName + ";}}");

            // Color table
            rtf.Append(@"{\colortbl ;\red0\green70\blue140;\red0\green0\blue180;}");

            rtf.Append($@"\viewkind4\uc1\pard\f0\fs{bodyFs} ");

            // Both CRLF and LF split lines, and StringSplitOptions.None keeps empty entries, so
            // blank input lines become empty paragraphs.
            string[] lines = text.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);

            foreach (string rawLine in lines)
            {
                string line = rawLine.Trim();

                // Checked before every other rule: a line holding field markup, such as
                // ConvertActivityTokens output, is appended raw, since escaping its braces and
                // backslashes would make the markup show as text.
                if (line.Contains(@"{\field"))
                {
                    rtf.Append(line);
                    rtf.Append(@"\par ");
                    continue;
                }

                if (string.IsNullOrWhiteSpace(line))
                {
                    rtf.Append(@"\par ");
                    continue;
                }

                // Tested before the heading rule; an "Action Steps" line is colored and bold at
                // body size, with an empty paragraph before it.
                if (Regex.IsMatch(
                        line,
                        @"^Action\s+Steps",
                        RegexOptions.IgnoreCase))
                {
                    rtf.Append(@"\par ");
                    rtf.Append(@"\cf1\b ");
                    rtf.Append(EscapeRtf(line));
                    rtf.Append(@"\b0\cf0\par ");
                    continue;
                }

                // 1. Big section headings
                if (Regex.IsMatch(line, @"^\d+\.\s+[A-Z]"))
                {
                    // The pattern needs digits, a dot, whitespace and an uppercase letter: "2.
                    // Pipeline" becomes a heading, while "2. pipeline" or "2.Pipeline" falls
                    // through to plain text.
                    rtf.Append(@"\par ");
                    rtf.Append($@"\cf1\b\fs{headingFs} ");
                    rtf.Append(EscapeRtf(line));
                    // Color, bold and size are switched back after the heading text so the next
                    // lines return to body formatting.
                    rtf.Append($@"\cf0\b0\fs{bodyFs}\par ");
                    continue;
                }

                // 2. Bullets
                if (line.StartsWith("- "))
                {
                    // \pard resets paragraph formatting, so the 360-twip (quarter inch) indent
                    // starts here; the \pard after the bullet paragraph clears it for later lines.
                    rtf.Append(@"\pard\li360\bullet ");
                    // Only the two-character "- " marker is dropped; the rest of the line is
                    // escaped.
                    rtf.Append(EscapeRtf(line.Substring(2)));
                    rtf.Append(@"\par\pard ");
                    continue;
                }

                // 3. Plain text
                rtf.Append(EscapeRtf(line));
                rtf.Append(@"\par ");
            }

            rtf.Append("}");

            return rtf.ToString();
        }
        /// <summary>
        /// Escapes first, then wraps currency amounts, dates, month-year pairs, percentages, counts
        /// of the listed record kinds and the listed keywords in \b ... \b0. The escaping comes
        /// first so these inserted control words are not escaped themselves; "$1,250.00" comes out
        /// as "\b $1,250.00\b0".
        /// </summary>
        private static string FormatSpecialContent(string text)
        {
            text = EscapeRtf(text);

            // Currency
            text = Regex.Replace(
                text,
                @"\$\d[\d,]*(\.\d+)?",
                m => @"\b " + m.Value + @"\b0");

            // Dates
            text = Regex.Replace(
                text,
                @"\b\d{1,2}/\d{1,2}/\d{2,4}\b",
                m => @"\b " + m.Value + @"\b0");

            // Month + Year
            text = Regex.Replace(
                text,
                @"\b(January|February|March|April|May|June|July|August|September|October|November|December)\s+\d{4}\b",
                m => @"\b " + m.Value + @"\b0",
                RegexOptions.IgnoreCase);

            // Percentages
            text = Regex.Replace(
                text,
                @"\b\d+(\.\d+)?%",
                m => @"\b " + m.Value + @"\b0");

            // CRM counts
            text = Regex.Replace(
                text,
                @"\b\d+\s+(opportunities|deals|contacts|meetings|calls)\b",
                m => @"\b " + m.Value + @"\b0",
                RegexOptions.IgnoreCase);

            // Risk words
            text = Regex.Replace(
                text,
                @"\b(stalled|risk|inactive|pipeline|revenue|opportunity|engagement)\b",
                m => @"\b " + m.Value + @"\b0",
                RegexOptions.IgnoreCase);

            return text;
        }
        /// <summary>
        /// Maps a fixed list of character sequences to ASCII punctuation (hyphen, apostrophe,
        /// double quote, three dots), turns bullet characters into "- " and non-breaking spaces
        /// into spaces, and removes zero-width characters. Each replacement runs on the result of
        /// the one before it, and null or empty input is returned unchanged.
        /// </summary>
        public static string NormalizeEncodingArtifacts(string text)
        {
            if (string.IsNullOrEmpty(text))
                return text;

            text = text
                .Replace("â€“", "-")
                .Replace("â€”", "-")
                .Replace("â€™", "'")
                .Replace("’", "'")
                .Replace("‘", "'")
                .Replace("“", "\"")
                .Replace("”", "\"");
            return text
                .Replace("â€™", "'")
                .Replace("â€˜", "'")
                .Replace("’", "'")
                .Replace("‘", "'")
                .Replace("â€œ", "\"")
                .Replace("â€�", "\"")
                .Replace("“", "\"")
                .Replace("”", "\"")
                .Replace("â€“", "-")
                .Replace("â€”", "-")
                .Replace("–", "-")
                .Replace("—", "-")
                .Replace("â€¦", "...")
                .Replace("…", "...")
                .Replace("Â", "")
                .Replace("\u00A0", " ") // non-breaking space
                .Replace("•", "- ")
                .Replace("\u200B", "")
                .Replace("\u200C", "")
                .Replace("\u200D", "");
        }

        /// <summary>
        /// Backslash and braces are escaped and non-ASCII characters become \u escapes; backslash
        /// must go first or the escapes added for braces would be doubled.
        /// </summary>
        private static string EscapeRtf(string value)
        {
            // Null or empty input gives an empty string.
            if (string.IsNullOrEmpty(value))
                return "";

            string escaped = value
                .Replace("\\", "\\\\")
                .Replace("{", "\\{")
                .Replace("}", "\\}");

            StringBuilder sb = new StringBuilder(escaped.Length);
            foreach (char c in escaped)
            {
                if (c > 127)
                    sb.Append(@"\u").Append(unchecked((short)c)).Append('?');
                else
                    sb.Append(c);
            }
            return sb.ToString();
        }

        public static string ConvertActivityTokens(string text)
        {
            return Regex.Replace(
                text,
                @"\[\[ACTIVITY:(.*?)\|(.*?)\]\]",
                m =>
                {
                    string type = m.Groups[1].Value.Trim();
                    string display = m.Groups[2].Value.Trim();

                    string url = $"impact://activity?type={type}";

                    return @"{\field{\*\fldinst HYPERLINK """ + url + @"""}{\fldrslt " + display + @"}}";
                },
                RegexOptions.IgnoreCase);
        }
        /// <summary>
        /// Configures numbering on the first section only, switches line-number display in three
        /// views and sets the left padding from the number of digits in the paragraph count.
        /// </summary>
        public static void SetLineNumbers(RichEditControl richEdit, bool enabled)
        {
            // Measure the line numbering distance in inches.
            richEdit.Document.Unit = DocumentUnit.Inch;

            // The document's Unit is left as Inch after this method returns, so later numeric
            // measurements on this document are read in inches.
            Section section = richEdit.Document.Sections[0];

            // Configure line numbering model
            section.LineNumbering.RestartType = LineNumberingRestart.NewSection;
            section.LineNumbering.Start = 1;
            section.LineNumbering.CountBy = 1;
            // 0.15 is read in inches because of the unit set above.
            section.LineNumbering.Distance = 0.15f;

            // Keep all line numbers visible
            richEdit.Views.SimpleView.AllowDisplayLineNumbers = enabled;
            richEdit.Views.DraftView.AllowDisplayLineNumbers = enabled; // optional
            richEdit.Views.PrintLayoutView.AllowDisplayLineNumbers = enabled; // optional

            richEdit.Views.SimpleView.WordWrap = true;

            // Reserve dynamic space for line numbers
            if (!enabled)
            {
                // When disabled, only the simple view's padding is reset; the draft view keeps
                // whatever padding it had.
                richEdit.Views.SimpleView.Padding = new PortablePadding(10, 4, 0, 0);
            }
            else
            {
                // Paragraphs are counted, not wrapped display lines: 150 paragraphs give 3 digits
                // and padding 55, and a count of 0 gives one digit and 40.
                int lineCount = richEdit.Document.Paragraphs.Count;
                int digitCount = lineCount.ToString().Length;

                int padding;

                if (digitCount <= 2)
                    padding = 40;           // 1–99 lines
                else if (digitCount == 3)
                    padding = 55;           // 100–999
                else if (digitCount == 4)
                    padding = 70;           // 1000–9999
                else
                    padding = 85;           // 10,000+

                richEdit.Views.SimpleView.Padding = new PortablePadding(padding, 4, 0, 0);
                richEdit.Views.DraftView.Padding = new PortablePadding(padding, 4, 0, 0);

                // Apply readable styling
                SetLineNumberColor(richEdit);
            }


        }
        /// <summary>
        /// Sets a light blue on the "Line Number" character style when the document defines that
        /// style; otherwise nothing changes.
        /// </summary>
        public static void SetLineNumberColor(RichEditControl richEdit)
        {
            var style = richEdit.Document.CharacterStyles["Line Number"];
            if (style != null)
            {
                style.ForeColor = Color.FromArgb(150, 190, 255);
            }
        }

        /// <summary>
        /// All changes are made between BeginUpdate and EndUpdate, with EndUpdate in finally so an
        /// exception never leaves the document in update mode.
        /// </summary>
        public static void InitializeDocument(RichEditControl RichEditScript)
        {
            Document doc = RichEditScript.Document;
            doc.BeginUpdate();
            try
            {
                // Control default (used when text is displayed in the control UI)
                RichEditScript.Appearance.Text.Font = new Font("Segoe UI", 10f, FontStyle.Regular, GraphicsUnit.World);
                RichEditScript.Appearance.Text.Options.UseFont = true;
                RichEditScript.Options.Behavior.FontSource = RichEditBaseValueSource.Document;

                // Default document formatting (applies to text displayed that is NOT styled via character styles)
                RichEditScript.Document.DefaultCharacterProperties.FontName = "Arial";
                // doc is this same Document, so the Tahoma settings a few statements later
                // overwrite these and the document default ends up Tahoma at 10.
                RichEditScript.Document.DefaultCharacterProperties.FontSize = 10f;

                // Also set the document-level default (hard default)
                doc.DefaultCharacterProperties.FontName = "Tahoma";
                doc.DefaultCharacterProperties.FontSize = 10f;

                RichEditScript.Appearance.Text.Font = new Font("Segoe UI", 10f, FontStyle.Regular, GraphicsUnit.World);
                // The first section's page is set to 100 inches wide.
                doc.Sections[0].Page.Width = Units.InchesToDocumentsF(100f);
                doc.Sections[0].LineNumbering.CountBy = 1;
                doc.Sections[0].LineNumbering.RestartType = LineNumberingRestart.Continuous;
                // The width of four spaces in the default font sets the tab interval in the
                // document's current unit: if it measures 0.3, the 30 stops fall at 0.3, 0.6 and
                // so on up to 9.0.
                SizeF size = RichEditScript.MeasureSingleLineString("    ", doc.DefaultCharacterProperties);
                // Tab stops go on the first paragraph only; EndUpdateTabs runs in finally so the
                // collection is applied even if adding a stop fails.
                TabInfoCollection tabStops = doc.Paragraphs[0].BeginUpdateTabs(true);
                try
                {
                    for (int i = 1; i <= 30; i++)
                    {
                        TabInfo tab = new TabInfo();
                        tab.Position = i * size.Width;
                        tabStops.Add(tab);
                    }
                }
                finally
                {
                    doc.Paragraphs[0].EndUpdateTabs(tabStops);
                }
            }
            finally
            {
                doc.EndUpdate();
            }
        }

    }
}
