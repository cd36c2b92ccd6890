/*
 * Turns bound text into the number of characters left under a 140-character limit. It is for
 * one-way display: converting back throws NotSupportedException.
 */
using System;
using System.Windows.Data;

namespace Raltalio.View.Converters
{
    /// <summary>
    /// IVC = IValueConverter; Used to convert value on the fly
    /// </summary>
    internal class IConv_TweetCount : IValueConverter
    {
        #region IValueConverter Members
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            string txtTweetStatusText = System.Convert.ToString(value).Trim();
            // Length is counted after trimming, so "hi  " counts 2 and gives 138. Null input
            // becomes an empty string and gives 140. Text longer than 140 gives a negative number.
            int word_remaining = 140 - txtTweetStatusText.Length;
            return word_remaining;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException("Not Supported");
        }
        #endregion

    }
}
