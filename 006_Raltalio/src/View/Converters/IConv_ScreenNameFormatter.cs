/*
 * Value converter that shows a screen name with a leading "@", e.g. "abc" becomes "@abc"; null
 * becomes an empty string.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace Raltalio.View.Converters {
    public class IConv_ScreenNameFormatter : IValueConverter {

        #region IValueConverter Members

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture) {
            if (value != null)
                return string.Format("@{0}", (string)value);
            else
                return "";
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture) {
            // One-way binding only; converting back throws.
            throw new NotImplementedException();
        }
        #endregion
    }
}
