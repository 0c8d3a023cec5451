using System;
using System.Windows.Data;
using System.Windows.Markup;

namespace Viewer.Generic
{
    [ValueConversion(typeof(int), typeof(bool))]
    internal class IntToBoolConverter : MarkupExtension, IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // The parameter carries the option button's number as text. A non-string parameter
            // gives false, while a string that is not an integer makes int.Parse throw. The value
            // must be a boxed int, otherwise the cast throws.
            return (parameter is string asString) && int.Parse(asString) == (int)value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // A checked button sends its parameter back unchanged, and it stays a string. An int
            // target property therefore depends on the binding's own conversion of that string. A
            // button that becomes unchecked sends nothing, so it cannot undo its neighbour's choice.
            return (bool)value ? parameter : Binding.DoNothing;
        }

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
    }
}
