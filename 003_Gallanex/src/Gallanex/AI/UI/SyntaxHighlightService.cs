/*
 * Colours C# text in a DevExpress RichEditControl. Execute tokenizes the editor text with the
 * DevExpress code parser and gives each categorized token a colour. It then adds whole-word
 * matches of three keyword sets wherever no parser token already overlaps them. Parser positions
 * are line and offset pairs, turned into document offsets through paragraph starts. All tokens are
 * sorted by start and applied inside one batched update, and any failure while applying is
 * reported in a message box rather than rethrown.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.CodeParser;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.XtraRichEdit.Services;
namespace Gallanex.AI.UI
{
    public class SyntaxHighlightService : ISyntaxHighlightService
    {
        private readonly RichEditControl editor;
        /// <summary>
        /// Several entries also appear in the method or type sets, which are checked first when
        /// colouring, so only foreach, Script and Impact end up DeepPink.
        /// </summary>
        private readonly HashSet<string> customKeywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "foreach", "SetValue", "GetValue", "GetValueOpp","Script", "Impact","DateTime"
        };
        private readonly HashSet<string> methodKeywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "GetValue", "GetValueOpp", "GetValueActivity", "SetValue", "TryParse", "Show", "Start"
        };
        private readonly HashSet<string> typeKeywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "DateTime", "Convert", "MessageBox", "Process", "Environment"
        };
        public SyntaxHighlightService(RichEditControl editor)
        {
            this.editor = editor;
        }

        public void ForceExecute()
        {
            Execute();
        }
        public void Execute()
        {
            string code = editor.Text;
            // Empty or whitespace-only text returns before parsing and leaves the document
            // untouched.
            if (string.IsNullOrWhiteSpace(code))
                return;

            TokenCollection tokens = ParseCSharp(code);
            ApplyHighlighting(tokens);
        }

        private TokenCollection ParseCSharp(string code)
        {
            if (string.IsNullOrEmpty(code))
                return null;

            // The helper is chosen by the ".cs" extension; a null helper or null tokens means no
            // highlighting is applied.
            ITokenCategoryHelper helper = TokenCategoryHelperFactory.CreateHelperForFileExtensions(".cs");
            if (helper == null)
                return null;

            return helper.GetTokens(code);
        }
        private void ApplyHighlighting(TokenCollection tokens)
        {
            if (tokens == null || tokens.Count == 0)
                return;

            Document document = editor.Document;
            // The update is ended in the finally block, so the editor leaves batch mode even when
            // highlighting throws.
            document.BeginUpdate();

            try
            {
                List<SyntaxHighlightToken> syntaxTokens = new List<SyntaxHighlightToken>();
                int documentLength = document.Range.End.ToInt();

                foreach (Token baseToken in tokens)
                {
                    // Tokens without a category carry no colour and are dropped.
                    CategorizedToken token = baseToken as CategorizedToken;
                    if (token == null)
                        continue;

                    SyntaxHighlightProperties properties = GetHighlightProperties(token);
                    SyntaxHighlightToken syntaxToken = CreateHighlightToken(baseToken, properties);

                    if (syntaxToken == null)
                        continue;

                    // These bounds checks drop tokens outside the text, e.g. a token starting at
                    // 95 with length 10 in a 100-character document, since 105 > 100.
                    if (syntaxToken.Start < 0)
                        continue;

                    if (!(syntaxToken.Length > 0))
                        continue;

                    if (syntaxToken.Start + syntaxToken.Length > documentLength)
                        continue;

                    syntaxTokens.Add(syntaxToken);
                }

                // Keyword matches are added after the parser tokens so their overlap test can see
                // those tokens.
                AddCustomKeywordHighlightingSafe(document, syntaxTokens);

                // Keyword tokens were appended after the parser tokens, so the combined list is
                // reordered by start offset.
                syntaxTokens.Sort((a, b) => a.Start.CompareTo(b.Start));

                document.ApplySyntaxHighlight(syntaxTokens);
            }
            catch
            {
                MessageBox.Show("An error occurred while applying syntax highlighting. Please ensure your code is valid and try again.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                document.EndUpdate();
            }
        }
        private void AddCustomKeywordHighlightingSafe(Document document, List<SyntaxHighlightToken> syntaxTokens)
        {
            int documentLength = document.Range.End.ToInt();

            // A word listed in two sets is searched twice, but its second match overlaps the first
            // one added and is skipped.
            foreach (string keyword in customKeywords.Concat(methodKeywords).Concat(typeKeywords))
            {
                DocumentRange[] ranges = document.FindAll(keyword, SearchOptions.WholeWord);

                foreach (DocumentRange range in ranges)
                {
                    int start = range.Start.ToInt();
                    int length = range.Length;

                    if (!(length > 0))
                        continue;

                    if (start < 0)
                        continue;

                    if (start + length > documentLength)
                        continue;

                    // Half-open interval test: an existing token at 10 with length 5 and a match
                    // at 14 with length 3 overlap, because 14 < 15 and 17 > 10.
                    bool alreadyHighlighted = syntaxTokens.Exists(t =>
                        start < t.Start + t.Length && start + length > t.Start);

                    if (alreadyHighlighted)
                        continue;

                    SyntaxHighlightProperties properties = new SyntaxHighlightProperties();

                    // The method set is checked before the type set, and the custom set is the
                    // fallback, which decides the colour for words listed in more than one set.
                    if (methodKeywords.Contains(keyword))
                    {
                        properties.ForeColor = Color.DarkCyan;
                    }
                    else if (typeKeywords.Contains(keyword))
                    {
                        properties.ForeColor = Color.Blue;
                    }
                    else
                    {
                        properties.ForeColor = Color.DeepPink;
                    }

                    syntaxTokens.Add(new SyntaxHighlightToken(start, length, properties));
                }
            }
        }
        private SyntaxHighlightProperties GetHighlightProperties(CategorizedToken token)
        {
            SyntaxHighlightProperties properties = new SyntaxHighlightProperties();

            // Numbers and every other category share black.
            switch (token.Category)
            {
                case TokenCategory.Keyword:
                    properties.ForeColor = Color.FromArgb(0, 0, 255);
                    break;

                case TokenCategory.String:
                    properties.ForeColor = Color.FromArgb(163, 21, 21);
                    break;

                case TokenCategory.Comment:
                    properties.ForeColor = Color.FromArgb(0, 128, 0);
                    break;

                case TokenCategory.Identifier:
                    properties.ForeColor = Color.FromArgb(43, 145, 175);
                    break;

                case TokenCategory.Number:
                    properties.ForeColor = Color.Black;
                    break;

                default:
                    properties.ForeColor = Color.Black;
                    break;
            }

            return properties;
        }

        private SyntaxHighlightToken CreateHighlightToken(Token token, SyntaxHighlightProperties properties)
        {
            ParagraphCollection paragraphs = this.editor.Document.Paragraphs;

            // Parser lines are 1-based, hence the "- 1" index; a line beyond the paragraph count
            // yields no token.
            if (paragraphs.Count < token.Range.Start.Line)
                return null;

            int startOffset = DocumentHelper.GetParagraphStart(paragraphs[token.Range.Start.Line - 1]) + token.Range.Start.Offset - 1;

            int endOffset;
            // Both branches compute the end the same way, from the end line's own paragraph start.
            if (token.Range.End.Line != token.Range.Start.Line)
            {
                endOffset = DocumentHelper.GetParagraphStart(paragraphs[token.Range.End.Line - 1]) + token.Range.End.Offset - 1;
            }
            else
            {
                endOffset = DocumentHelper.GetParagraphStart(paragraphs[token.Range.End.Line - 1]) + token.Range.End.Offset - 1;
            }

            // Zero-length or reversed ranges are discarded, and the caller skips the null.
            if (endOffset <= startOffset)
                return null;

            return new SyntaxHighlightToken(startOffset, endOffset - startOffset, properties);
        }
    }
}
