using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace WeldeNorHelper.Helper
{
    /// <summary>Text on the clipboard (WinForms clipboard, so it works from any STA thread of the host).</summary>
    public static class ClipBoardHelper
    {
        /// <summary>The clipboard's text; "" when it holds none.</summary>
        public static string GetTextFromClipboard()
        {
            try
            {
                return Clipboard.ContainsText() ? Clipboard.GetText() ?? "" : "";
            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>Puts sMessage on the clipboard; an empty message clears it.</summary>
        public static void CopyMessageToClipboard(string sMessage)
        {
            if (string.IsNullOrEmpty(sMessage))
                Clipboard.Clear();
            else
                Clipboard.SetText(sMessage);
        }
    }

    /// <summary>The entries of a pad's comment attribute: the text split at commas, each trimmed, empty ones left out.</summary>
    public class CommentAttrib : IEnumerable<string>
    {
        private readonly List<string> _entries;

        public CommentAttrib(string commentText)
        {
            _entries = (commentText ?? "").Split(',').Select(s => s.Trim()).Where(s => s.Length > 0).ToList();
        }

        public IEnumerator<string> GetEnumerator() => _entries.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public static class StringExtensions
    {
        public static bool ISNullOrEmpty(this string s) => string.IsNullOrEmpty(s);
    }
}
