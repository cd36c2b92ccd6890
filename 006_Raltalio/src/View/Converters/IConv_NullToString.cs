/*
 * Binds null as an empty string and trims any other value. That value must be a string, because a
 * non-string value becomes null through the as cast.
 */
using System;
using System.Windows.Data;

namespace Raltalio.View.Converters
{
    public class IConv_NullToString : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value == null)
                return "";
            else
            {
                return (value as string).Trim();
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
