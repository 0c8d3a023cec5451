using System.Collections.Generic;

namespace ParametricDataDotNetStandard.Test
{
    /// <summary>
    /// Independent container specialized for this simulation
    /// </summary>
    internal class ParamIndependent : ParamDependent
    {
        /// <summary>
        /// Set before SetupToRun, which fills its Values.
        /// </summary>
        public Distribution Distribution { get; set; }

        public ParamIndependent() { }
        public ParamIndependent(string name) : base(name) { }
    }

    /// <summary>
    /// Linkage between study variable and particular variable inside target code
    /// </summary>
    internal class ParamIndependentCollection
    {
        public string Name { get; set; }
        /// <summary>
        /// All children must have the same number of values; SetupToRun enforces this.
        /// </summary>
        public List<ParamIndependent> Children { get; set; }

        public ParamIndependentCollection()
        {
            Children = new List<ParamIndependent>();
        }
    }

    /// <summary>
    /// This instantiation isn't needed for this example, however it can be extended to a double (or more) stored value to address multiple fields if needed
    /// </summary>
    internal class ApiParameter
    {
        internal int ObjectTag { get; set; }
        /// <summary>
        /// Used as the integer value of SetParams or GetParams when it is cast in ExampleData.
        /// </summary>
        internal int ParameterId { get; set; }
    }

    /// <summary>
    /// Provides mechanism for distributing independent values over range
    /// </summary>
    internal class Distribution
    {
        public enum Distributions
        {
            StartEndCountPoints,
            Geometric
        }

        internal Distributions DistributionType { get; set; }
        internal float StartAt { get; set; }
        internal float EndAt { get; set; }
        internal int NumberOfPoints { get; set; }
        internal float GrowthRate { get; set; }
        internal List<float> Values { get; set; }

        /// <summary>
        /// An unlisted DistributionType leaves Values unchanged.
        /// </summary>
        internal void SetValuesFromDistribution()
        {
            switch (DistributionType)
            {
                case Distributions.StartEndCountPoints:
                    Values = Common.GenerateEven(StartAt, EndAt, NumberOfPoints);
                    break;
                case Distributions.Geometric:
                    Values = Common.GenerateGeometric(StartAt, EndAt, NumberOfPoints, GrowthRate);
                    break;
            }

           
        }
    }
   /// <summary>
   /// Helper class
   /// </summary>
    internal static class Common
    {
        /// <summary>
        /// Gets a list of values distributed evenly over a range
        /// </summary>
        /// <param name="start">Minumum value</param>
        /// <param name="final">Ending value</param>
        /// <param name="count">How many values to return</param>
        /// <returns></returns>
        internal static List<float> GenerateEven(float start, float final, int count)
        {
            List<float> returnValues = new List<float>();

            // The step between points. For example, -4 to 4 in 50 points gives 8/49 ≈ 0.163. A
            // count of 1 uses a step of 0.
            float numberDifference = count > 1 ? (final - start) / (count - 1) : 0f;

            for (int i = 0, maxRow = count - 1; i <= maxRow; i++)
            {
                returnValues.Add(start + (i * numberDifference));
            }

            return returnValues;
        }

        /// <summary>
        /// This method returns a range of valued distributed over a range, by an increasing rate based on growth
        /// </summary>
        /// <param name="start">Minumum value</param>
        /// <param name="final">Ending value</param>
        /// <param name="count">How many values to return</param>
        /// <param name="rate">For each value after the first, the multiplier to increase distribution</param>
        /// <returns></returns>
        internal static List<float> GenerateGeometric(float start, float final, int count, float rate)
        {
            List<float> returnValues = new List<float>();
            if (rate == 1)
            {
                // A rate of exactly 1 would make the denominator below zero, so it falls back to
                // even spacing; a count of 1 uses a step of 0.
                float numberDifference = count > 1 ? (final - start) / (count - 1) : 0f;
                for (var i = 0; i < count; i++)
                {
                    returnValues.Add(start + (i * numberDifference));
                }
            }
            else
            {
                var a = 1f;
                // Offsets follow k·(rateⁱ − 1), so the first value is start and the last is final.
                // For -4 to 4 with 50 points at 1.1: j = 1.1⁴⁹ ≈ 106.7 and k = 8/105.7 ≈ 0.0757,
                // so the second value is about -3.992.
                var j = (float)System.Math.Pow(rate, count - 1);
                var k = count > 1 ? (final - start) / (j - a) : 0f;
                var ratePower = a;
                for (var i = 0; i < count; i++)
                {
                    returnValues.Add(start + k * (ratePower - a));
                    // Multiplies step by step instead of calling Pow each time. Rounding can leave
                    // the last value slightly off final.
                    ratePower *= rate;
                }
            }

            return returnValues;
        }
    }
}
