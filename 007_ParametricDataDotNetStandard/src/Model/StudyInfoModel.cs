/*
 * Container for descriptive study data: names, a start time and duration, a source, a run log and
 * parameter description lists. Strings start empty, the time at DateTime.MinValue, the duration at
 * zero and the lists empty, so no property starts null.
 */
namespace ParametricDataDotNetStandard.Model
{
    using ParametricDataDotNetStandard.Generic;
    using System;
    using System.Collections.Generic;
    using System.Text;

    public class StudyInfoModel
    {
        public String StudyName { get; set; } = String.Empty;
        public String ModelName { get; set; } = String.Empty;
        public String ScenarioName { get; set; } = String.Empty;
        public DateTime StudyRunStartedTime { get; set; } = DateTime.MinValue;
        public TimeSpan StudyRunDuration { get; set; } = TimeSpan.Zero;
        public String StudySource { get; set; } = String.Empty;
        public List<String> RunLog { get; set; } = new List<string>();
        /// <summary>
        /// Nested like RawDataModel.IndependentParameterNames, an outer list of string lists, while
        /// the dependent descriptions form a flat list.
        /// </summary>
        public List<List<String>> IndependentInputParameterDescription { get; set; } = new List<List<string>>();
        public List<String> DependentInputParameterDescription { get; set; } = new List<string>();

        public StringBuilder GetFormattedStudyInformation()
        {
            return new StringBuilder();
        }
    }
}
