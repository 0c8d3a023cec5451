using System;
using System.Collections.Generic;
using System.Linq;

namespace ParametricDataDotNetStandard.Test
{
    /// <summary>
    /// Steps through every combination of independent values, like an odometer.
    /// </summary>
    class Study
    {
        /// <summary>
        /// One entry per independent collection: the current value index, and how many values that
        /// collection has.
        /// </summary>
        private readonly List<int> _currentIndices;
        private readonly List<int> _valueCounts;

        public List<ParamIndependentCollection> Independents { get; private set; }
        public List<ParamDependent> Dependents { get; private set; }

        public float RunTimeLimit { get; set; }
        public string RunTimeLimitUnits { get; set; }

        internal ParametricDataDotNetStandard.Model.ParametricStudyModel Model
        {
            get;
            set;
        }

        /// <summary>
        /// Basic constructor that initializes only collections local to the class
        /// </summary>
        public Study()
        {
            _currentIndices = new List<int>();
            _valueCounts = new List<int>();
            Independents = new List<ParamIndependentCollection>();
            Dependents = new List<ParamDependent>();
        }

        /// <summary>
        /// Add an independent collection to simulation
        /// </summary>
        /// <param name="independent">Independent to add</param>
        public void AddIndependent(ParamIndependentCollection independent)
        {
            Independents.Add(independent);
        }

        /// <summary>
        /// Add a dependent to hook into simulation
        /// </summary>
        /// <param name="dependent">Dependent to add</param>
        public void AddDependent(ParamDependent dependent)
        {
            Dependents.Add(dependent);
        }

        /// <summary>
        /// Initialize internal state for this simulation based on inserted data
        /// </summary>
        internal void SetupToRun()
        {
            _currentIndices.Clear();
            _valueCounts.Clear();
            Model = new ParametricDataDotNetStandard.Model.ParametricStudyModel();

            if (Independents.Count == 0)
            {
                throw new InvalidOperationException("Attempted to start parametric run with no independents");
            }

            int oldChildCount = 0;
            foreach (var independent in Independents)
            {
                if (independent.Children.Count == 0)
                {
                    throw new InvalidOperationException("An independent with no children exists");
                }
                var childValues = new List<List<float>>();
                var childNames = new List<string>();
                for (int i = 0, num = independent.Children.Count - 1; i <= num; i++)
                {
                    var child = independent.Children[i];
                    // Values are computed here, so changes to a distribution before this call take
                    // effect.
                    child.Distribution.SetValuesFromDistribution();
                    childValues.Add(child.Distribution.Values);
                    childNames.Add(child.Name);
                    if (i == 0)
                    {
                        // The first child sets the count, and every sibling must match it, so all
                        // children share one index.
                        oldChildCount = independent.Children[0].Distribution.Values.Count;
                    }
                    else if (oldChildCount != child.Distribution.Values.Count)
                    {
                        throw new InvalidOperationException("A child independent with a count differing from its siblings exists");
                    }
                }
                Model.RawData.IndependentParameterNames.Add(childNames);
                Model.RawData.IndependentCollectionNames.Add(independent.Name);
                Model.RawData.IndependentData.Add(childValues);
                _currentIndices.Add(0);
                // Collections may differ in count; only siblings within one collection must match.
                _valueCounts.Add(oldChildCount);
            }

            foreach (var dependent in Dependents)
            {
                Model.RawData.DependentParameterNames.Add(dependent.Name);
            }
        }

        /// <summary>
        /// Returns value of specified child within specified independent for current run through
        /// </summary>
        /// <param name="independentIndex">Independent to check against</param>
        /// <param name="childIndex">Child of independent</param>
        /// <returns>Value of child for current run through</returns>
        internal float GetCurrentIndependentValue(int independentIndex, int childIndex)
        {
            // Every child in a collection uses that collection's current index.
            return Independents[independentIndex].Children[childIndex].Distribution.Values[_currentIndices[independentIndex]];
        }

        /// <summary>
        /// This method updates this study's internal state based on current index and spacing constraints
        /// </summary>
        /// <returns>Was it able to successfully increment?</returns>
        public bool IncrementIndices()
        {
            // The last collection varies fastest. When it overflows, it wraps to 0 and the one
            // before it advances; for example, with counts 50,50,20,5, [0,0,0,4] becomes
            // [0,0,1,0]. Returns false when index 0 is already at its last value.
            for (var i = _currentIndices.Count - 1; i >= 0; i--)
            {
                if (_currentIndices[i] < _valueCounts[i] - 1)
                {
                    _currentIndices[i]++;
                    return true;
                }
                else if (i == 0)
                {
                    return false;
                }
                else
                {
                    _currentIndices[i] = 0;
                }
            }
            // Reached only when there are no collections, because the i == 0 branch always returns
            // otherwise.
            throw new InvalidOperationException("Parametric index increment fell through loop unexpectedly");
        }
    }
}
