/*
 * Holds a data table of raw results for display. The parameterless constructor leaves it empty,
 * and the model constructor replaces it with the table the study model builds.
 */
using Viewer.Generic;
using ParametricDataDotNetStandard.Model;
using System.Data;

namespace Viewer.ViewModel;

internal class RawResultsViewModel : ViewModelBase
{
    public RawResultsViewModel()
    {
        DataTable = new DataTable();
    }

    public RawResultsViewModel(ParametricStudyModel parametricStudyModel) : this()
    {
        DataTable = parametricStudyModel.GetRawResultsDataTable();
    }

    public DataTable DataTable { get; set; }
}
