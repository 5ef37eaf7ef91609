/*
 * Cleans free text into narrower forms: StripNonNumeric keeps just the characters of a signed
 * decimal number, and StripInvalidCharacters removes or replaces punctuation plus every character
 * the platform rejects in file names or paths. Both are stateless and return an empty string for
 * null; Value.ConvertToNumber and Value.ConvertToDecimal pass text through StripNonNumeric before
 * converting it.
 */
using System;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Text;
using System.Windows.Forms;
using Act.Shared.Collections;
using System.Net.Http.Headers;
using Act.UI;

namespace Gallanex.AI.Common;
public static class HelpersStrings
{
    /// <summary>
    /// Strips all non-numeric characters except one leading minus sign and one decimal separator.
    /// Returns an empty string if input is null or whitespace.
    /// </summary>
    public static string StripNonNumeric(string input)
    {
        // Whitespace-only input returns empty without being scanned.
        if (string.IsNullOrWhiteSpace(input))
            return string.Empty;

        var sb = new StringBuilder(input.Length);
        // Set once the single separator is kept; any later '.' or ',' is dropped, so "1.2.3"
        // becomes "1.23".
        bool hasDecimal = false;

        for (int i = 0; i < input.Length; i++)
        {
            char c = input[i];

            // Allow digits
            if (char.IsDigit(c))
            {
                sb.Append(c);
                continue;
            }

            // Allow one negative sign at the start
            if (c == '-' && sb.Length == 0)
            {
                // The minus is kept only while nothing has been kept yet, so "a-5" gives "-5" but
                // "5-3" gives "53".
                sb.Append(c);
                continue;
            }

            // Allow decimal point or comma
            if ((c == '.' || c == ',') && !hasDecimal)
            {
                // The separator is kept as typed, '.' or ',', not converted to either one.
                sb.Append(c);
                hasDecimal = true;
                continue;
            }
        }

        // Every other character, letters and spaces included, fell through without being appended,
        // so "12.5 kg" returns "12.5".
        return sb.ToString();
    }

    public static string StripInvalidCharacters(String text)
    {
        if (text == null) return string.Empty;
        return StripInvalidCharacters(text, string.Empty);
    }
    public static string StripInvalidCharacters(String text, String replacementCharacter)
    {
        if (text == null) return string.Empty;
        // A null replacement acts as empty, so characters are removed rather than replaced.
        if (replacementCharacter == null) replacementCharacter = string.Empty;
        // Each Replace returns a new string; with replacement "_", "a.b-c" becomes "a_b_c".
        var returnStr = text;
        returnStr = returnStr.Replace("/", replacementCharacter);
        returnStr = returnStr.Replace(@"\", replacementCharacter);
        returnStr = returnStr.Replace(":", replacementCharacter);
        returnStr = returnStr.Replace("?", replacementCharacter);
        returnStr = returnStr.Replace("'", replacementCharacter);
        returnStr = returnStr.Replace(">", replacementCharacter);
        returnStr = returnStr.Replace("<", replacementCharacter);
        returnStr = returnStr.Replace("|", replacementCharacter);
        returnStr = returnStr.Replace("~", replacementCharacter);
        returnStr = returnStr.Replace("!", replacementCharacter);
        returnStr = returnStr.Replace("@", replacementCharacter);
        returnStr = returnStr.Replace("#", replacementCharacter);
        returnStr = returnStr.Replace("$", replacementCharacter);
        returnStr = returnStr.Replace("%", replacementCharacter);
        returnStr = returnStr.Replace("^", replacementCharacter);
        returnStr = returnStr.Replace("&", replacementCharacter);
        returnStr = returnStr.Replace("*", replacementCharacter);
        returnStr = returnStr.Replace("(", replacementCharacter);
        returnStr = returnStr.Replace(")", replacementCharacter);
        returnStr = returnStr.Replace("+", replacementCharacter);
        returnStr = returnStr.Replace("-", replacementCharacter);
        returnStr = returnStr.Replace("`", replacementCharacter);
        returnStr = returnStr.Replace("=", replacementCharacter);
        returnStr = returnStr.Replace(",", replacementCharacter);
        returnStr = returnStr.Replace(".", replacementCharacter);
        returnStr = returnStr.Replace("|", replacementCharacter);
        // Beyond the fixed list, every character the platform reports as invalid in file names,
        // then in paths, is replaced too, which covers control characters.
        foreach (char invalidChar in Path.GetInvalidFileNameChars())
        {
            returnStr = returnStr.Replace(invalidChar.ToString(), replacementCharacter);
        }
        foreach (char invalidChar in Path.GetInvalidPathChars())
        {
            returnStr = returnStr.Replace(invalidChar.ToString(), replacementCharacter);
        }
        return returnStr;
    }
}
