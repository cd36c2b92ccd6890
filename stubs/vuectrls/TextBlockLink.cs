// Stand-in for the maker's control library vuectrls: TextBlockLink, the control Raltalio's
// ProfileView uses.
using System;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;

namespace Vue.Controls
{
    /// <summary>
    /// A TextBlock that shows LinkText with each http(s) address in it as a Hyperlink (its
    /// NavigateUri set). A click raises the bubbling Hyperlink.Click, with the Hyperlink as the
    /// original source; the control opens nothing itself.
    /// </summary>
    public class TextBlockLink : TextBlock
    {
        private static readonly Regex UrlPattern = new Regex(@"https?://[^\s""<>]+", RegexOptions.IgnoreCase);

        public static readonly DependencyProperty LinkTextProperty = DependencyProperty.Register("LinkText",
            typeof(string), typeof(TextBlockLink), new FrameworkPropertyMetadata(null, OnLinkTextChanged));

        public string LinkText
        {
            get { return (string)GetValue(LinkTextProperty); }
            set { SetValue(LinkTextProperty, value); }
        }

        private static void OnLinkTextChanged(DependencyObject target, DependencyPropertyChangedEventArgs e)
        {
            ((TextBlockLink)target).ShowLinkText((string)e.NewValue);
        }

        private void ShowLinkText(string text)
        {
            Inlines.Clear();
            if (string.IsNullOrEmpty(text))
                return;

            int start = 0;
            foreach (Match match in UrlPattern.Matches(text))
            {
                if (match.Index > start)
                    Inlines.Add(new Run(text.Substring(start, match.Index - start)));

                Uri uri;
                if (Uri.TryCreate(match.Value, UriKind.Absolute, out uri))
                    Inlines.Add(new Hyperlink(new Run(match.Value)) { NavigateUri = uri });
                else
                    Inlines.Add(new Run(match.Value));
                start = match.Index + match.Length;
            }
            if (start < text.Length)
                Inlines.Add(new Run(text.Substring(start)));
        }
    }
}
