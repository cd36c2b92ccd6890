/*
 * Turns a bound string into its trimmed text for a WPF binding, or into null for anything else,
 * and works in one direction only.
 */
namespace Raltalio.View.Converters {
    using System;
    using System.Windows.Data;

    public class IConv_ProfileImageURL_to_Image : IValueConverter {

        #region IValueConverter Members

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture) {
            try {
                if(value is string) {
                    // Whitespace-only strings count as empty, so "  " yields null rather than an
                    // empty string.
                    if(String.IsNullOrEmpty(value.ToString().Trim())) {
                        return null;
                    }
                    // Example: " a.png " becomes "a.png".
                    return value.ToString().Trim();
                }
                return null;
            }
            catch(Exception) {
                return null;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture) {
            // Converting back is not supported, so a binding that writes back ends up here.
            throw new System.NotSupportedException();
        }

        #endregion

    } //class IConv_ProfileImageURL_to_Image
} //namespace
