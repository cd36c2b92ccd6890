/*
 * Computes a follower-to-following ratio from a master_twitters record, rounded to two decimals; a
 * null value gives 0.
 */
using System;
using System.Windows.Data;
using Raltalio.DAL;

namespace Raltalio.View.Converters
{
    /// <summary>
    /// Convert objToconvert.FollowerCount / objToconvert.FollowingCount
    /// </summary>
    public class IConv_TScore : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                master_twitters contentToConvert = value as master_twitters;

                // Both counts must have values. Zero following gives Infinity, or NaN when both
                // counts are zero, and either becomes 0. For example, 300 followers over 120
                // following gives 2.5.
                double tscore = (double)contentToConvert.followers_count.Value / (double)contentToConvert.following_count.Value;
                if (double.IsInfinity(tscore) | double.IsNaN(tscore) | double.IsNegativeInfinity(tscore))
                {
                    tscore = 0;
                }

                return Math.Round(tscore, 2);
            }
            else
                return 0;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
