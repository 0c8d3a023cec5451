/*
 * Plain container of float and bool lists, three levels deep for the per-point entries and flat
 * for the rest. Every list starts empty, not null.
 */
namespace ParametricDataDotNetStandard.Model
{
    using System.Collections.Generic;

    public class ProcessedDataModel
    {
        public List<List<List<float>>> DependentMinimumsPerIndependentPoint { get; set; } = new List<List<List<float>>>();
        public List<List<List<float>>> DependentMaximumsPerIndependentPoint { get; set; } = new List<List<List<float>>>();
        public List<float> DependentMinimums { get; set; } = new List<float>();
        public List<float> DependentMaximums { get; set; } = new List<float>();
        public List<float> IndependentMinimums { get; set; } = new List<float>();
        public List<float> IndependentMaximums { get; set; } = new List<float>();
        public List<bool> IndependentIsUniform { get; set; } = new List<bool>();
    }
}
