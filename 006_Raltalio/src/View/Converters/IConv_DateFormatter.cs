using System;
using System.Windows.Data;

namespace Raltalio.View.Converters
{
    public class IConv_DateFormatter : IValueConverter
    {
        /// <summary>
        /// Turns a timestamp into relative text. Under 60 seconds uses seconds, minutes under an
        /// hour, hours under a day, and otherwise a date.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                DateTime propertyInfo = System.Convert.ToDateTime(value);
                var dt2 = DateTime.Now;
                DateTime dt1 = propertyInfo;
                // Negative spans, meaning future times, fall into the seconds branch and produce a
                // negative count.
                TimeSpan rONumOfDays = dt2.Subtract(dt1);

                if (rONumOfDays.TotalSeconds < 60)
                {
                    var dt2a = DateTime.Now;
                    DateTime dt1a = propertyInfo;
                    TimeSpan rONumOfDaysa = dt2a.Subtract(dt1a);
                    return Math.Round(rONumOfDaysa.TotalSeconds) + " secconds ago";
                }
                else if (((DateTime.Now.Subtract(propertyInfo)).TotalMinutes) == 1)
                {
                    var dt2b = DateTime.Now;
                    DateTime dt1b = propertyInfo;
                    TimeSpan rONumOfDaysb = dt2b.Subtract(dt1b);
                    return Math.Round(rONumOfDaysb.TotalMinutes) + " minute ago";
                }
                else if ((DateTime.Now.Subtract(propertyInfo).TotalMinutes) > 1 & ((((DateTime.Now.Subtract(propertyInfo)).TotalMinutes)) < 60))
                {
                    var dt2c = DateTime.Now;
                    DateTime dt1c = propertyInfo;
                    TimeSpan rONumOfDaysc = dt2c.Subtract(dt1c);
                    return Math.Round(rONumOfDaysc.TotalMinutes) + " minutes ago";
                }
                else if (((DateTime.Now.Subtract(propertyInfo)).TotalHours) == 1)
                {
                    var dt2d = DateTime.Now;
                    DateTime dt1d = propertyInfo;
                    TimeSpan rONumOfDaysd = dt2d.Subtract(dt1d);
                    return Math.Round(rONumOfDaysd.TotalHours) + " hour ago";
                }
                else if ((DateTime.Now.Subtract(propertyInfo).TotalHours) > 1 & ((((DateTime.Now.Subtract(propertyInfo)).TotalHours)) < 24))
                {
                    var dt2e = DateTime.Now;
                    DateTime dt1e = propertyInfo;
                    TimeSpan rONumOfDayse = dt2e.Subtract(dt1e);
                    return Math.Round(rONumOfDayse.TotalHours) + " hours ago";
                }
                else if ((DateTime.Now.Subtract(propertyInfo).TotalHours) > 24)
                {
                    // The year is left out for dates within the current year.
                    if (DateTime.Now.Year == propertyInfo.Year)
                        return propertyInfo.ToString("hh:mm tt MMM d");
                    else
                        return propertyInfo.ToString("hh:mm tt MMM d yyyy");
                }
                else
                    return propertyInfo.ToString("hh:mm tt MMM d yyyy");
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
