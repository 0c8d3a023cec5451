/*
 * Lists an object's public properties by reflection, one tab-indented ".Name: value" line each,
 * and puts the items of any non-string enumerable property on tab-prefixed lines after it. The
 * nesting depth lives in static fields shared by every caller.
 */
namespace ParametricDataDotNetStandard.Generic
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Text;

    internal static class PropertyPrinter
    {
        static int s_depth = 0, s_depth_last = 0;

        /// <summary>
        /// Returns both counters to zero, the state a top-level call starts from.
        /// </summary>
        internal static void Reset()
        {
            s_depth = 0;
            s_depth_last = 0;
        }

        internal static String AllPropsToString(Type type, object obj)
        {
            StringBuilder result = new StringBuilder();
            foreach (var property in type.GetProperties())
            {
                if (s_depth > s_depth_last)
                {
                    result.AppendLine();
                }

                s_depth_last = s_depth;
                // Depth stays raised while the value is formatted into the line below, so a value
                // whose ToString calls back into this method gets one more tab and a leading blank
                // line; it drops again after each property.
                s_depth++;

                result.AppendLine(new string('\t', s_depth - 1) + "." + property.Name + ": " + property.GetValue(obj));

                if (typeof(IEnumerable).IsAssignableFrom(property.PropertyType) && property.PropertyType != typeof(String))
                {
                    foreach (var item in (IEnumerable)property.GetValue(obj))
                    {
                        result.AppendLine("\t" + item);
                    }
                }
                s_depth--;
            }
            return result.ToString();
        }
    }
}
