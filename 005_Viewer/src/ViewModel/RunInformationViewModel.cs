/*
 * Holds the run setup information of a parametric study as plain text for display, and keeps an
 * empty string when there is no study.
 */
using ParametricDataDotNetStandard.Model;
using Viewer.Generic;

namespace Viewer.ViewModel
{
    internal class RunInformationViewModel : ViewModelBase
    {
        public string Text { get; set; }

        public RunInformationViewModel()
        {
            Text = "";
        }

        public RunInformationViewModel(ParametricStudyModel parametricStudyModel) : this()
        {
            // A null model gives an empty string rather than a null, so bindings always get a
            // string.
            Text = parametricStudyModel == null ? "" : parametricStudyModel.GetFormattedRunSetupInformation().ToString();
        }
    }
}
