/*
 * Turns any enum's values into value-and-label pairs for WPF bindings. The converter takes the
 * bound enum, reads its runtime type and asks the helper for every defined value. Each value comes
 * back with its Description attribute text, or with its name where no attribute is set.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Data;
using System.Windows.Markup;

namespace Viewer.Generic
{
    internal static class EnumHelper
    {
        public static string Description(this Enum value)
        {
            // GetField finds no field when ToString yields a number or a comma-joined flag
            // combination, such as "3" for an undefined value. In that case ?. and as give null,
            // and the method falls back to ToString.
            DescriptionAttribute attribute = value.GetType()
                .GetField(value.ToString())
                ?.GetCustomAttribute(typeof(DescriptionAttribute), false) as DescriptionAttribute;

            return attribute == null ? value.ToString() : attribute.Description;
        }
        public static IEnumerable<ValueDescription> GetAllValuesAndDescriptions(Type t)
        {
            // nameof(t) yields the literal t, so the message reads "t must be an enum type".
            if (!t.IsEnum)
                throw new ArgumentException(string.Format("{0} must be an enum type", nameof(t)));

            return Enum.GetValues(t).Cast<Enum>().Select(
              (e) => new ValueDescription() { Value = e, Description = e.Description() }
             ).ToList();
        }
    }

    public class ValueDescription
    {
        public required object Value { get; set; }
        public required object Description { get; set; }
    }

    [System.Windows.Data.ValueConversion(typeof(Enum), typeof(IEnumerable<ValueDescription>))]
    internal class EnumToCollectionConverter : MarkupExtension, IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return value != null
                ? EnumHelper.GetAllValuesAndDescriptions(value.GetType())
                : null;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return null;
        }

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
    }
}
