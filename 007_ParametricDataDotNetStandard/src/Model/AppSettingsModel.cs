using ParametricDataDotNetStandard.Generic;

namespace ParametricDataDotNetStandard.Model
{
    /// <summary>
    /// Class to hold current application-wide settings, loaded once at startup
    /// </summary>
    public class AppSettingsModel
    {
        /// <summary>
        /// Does user want dark mode enabled?
        /// </summary>
        public bool UseDarkMode { get; set; }

        /// <summary>
        /// Controls main screen explorer visibility
        /// </summary>
        public bool ShowExplorerPanel { get; set; } = true;

        /// <summary>
        /// Controls main screen local variables panel visibility
        /// </summary>
        public bool ShowVariablesPanel { get; set; } = true;

        /// <summary>
        /// Controls display of console and extra logging for development
        /// </summary>
        public bool ShowDevInfo { get; set; }

        /// <summary>
        /// Override string to display text
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Prints every property, so a newly added setting appears without changing this
            // method.
            return PropertyPrinter.AllPropsToString(typeof(AppSettingsModel), this);
        }
    }
}
