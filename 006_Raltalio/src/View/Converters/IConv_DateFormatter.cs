/*
 * Turns a bound date into relative text. Under a minute gives seconds, then minutes and hours up
 * to a day, and older dates give a clock time with month and day, adding the year when it differs
 * from the current one.
 */
using System;
using System.Windows.Data;

namespace Raltalio.View.Converters
{
    public class IConv_DateFormatter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                DateTime date = System.Convert.ToDateTime(value);
                // A date later than now also lands here, because its difference is negative.
                if (DateTime.Now.Subtract(date).TotalSeconds < 60)
                {
                    return Math.Round(DateTime.Now.Subtract(date).TotalSeconds) + " secconds ago";
                }
                else if (((DateTime.Now.Subtract(date)).TotalMinutes) == 1)
                {
                    return Math.Round(DateTime.Now.Subtract(date).TotalMinutes) + " minute ago";
                }
                else if ((DateTime.Now.Subtract(date).TotalMinutes) > 1 & ((((DateTime.Now.Subtract(date)).TotalMinutes)) < 60))
                {
                    return Math.Round(DateTime.Now.Subtract(date).TotalMinutes) + " minutes ago";
                }
                else if (((DateTime.Now.Subtract(date)).TotalHours) == 1)
                {
                    return Math.Round(DateTime.Now.Subtract(date).TotalHours) + " hour ago";
                }
                else if ((DateTime.Now.Subtract(date).TotalHours) > 1 & ((((DateTime.Now.Subtract(date)).TotalHours)) < 24))
                {
                    return Math.Round(DateTime.Now.Subtract(date).TotalHours) + " hours ago";
                }
                else if ((DateTime.Now.Subtract(date).TotalHours) > 24)
                {
                    if (DateTime.Now.Year == date.Year)
                        return date.ToString("hh:mm tt MMM d");
                    else
                        return date.ToString("hh:mm tt MMM d yyyy");
                }
                else
                    return date.ToString("hh:mm tt MMM d yyyy");
            }
            else
                return "";
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException("Not supported");
        }
    }
}
