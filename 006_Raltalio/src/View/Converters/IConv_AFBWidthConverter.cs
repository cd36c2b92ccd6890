/*
 * Narrows a bound width by a fixed 25 units for one-way bindings: a value of 200 becomes 175.
 */
using System;
using System.Windows.Data;

namespace Raltalio.View.Converters
{
	class IConv_AFBWidthConverter : IValueConverter
	{
		#region IValueConverter Members

		public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{
			// The value must be a boxed double, or the cast throws.
			return ((Double)value) - 25;
		}

		public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{
			throw new NotImplementedException();
		}

		#endregion
	}
}
