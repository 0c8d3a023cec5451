/// EXAMPLE/TEST CODE FOLLOWS
using System;
using System.Collections.Generic;
using System.Linq;

namespace ParametricDataDotNetStandard.Test
{
    /// <summary>
    /// Builds one shared test study from a sample function and uses it to fill chart models; every
    /// public method here reuses and changes the same cached study in s_testStudy.
    /// </summary>
    public static class ExampleData
    {
        /// <summary>
        /// Created lazily by the first public call and kept for the rest of the process, so charts
        /// and indices set by one method are still there for the next until that method clears or
        /// resets them.
        /// </summary>
        private static Study s_testStudy;

        /// <summary>
        /// Sets up four independents and four dependents, runs SampleFunction once for every
        /// combination of independent values, stores one row of dependent outputs per run, then
        /// processes the raw data.
        /// </summary>
        private static void RunTestStudy()
        {
            //Create a few independents with a few choices each
            var independent0 =
                new ParamIndependent("Alpha")
                {
                    Applied = true,
                    Distribution = new Distribution
                    {
                        DistributionType = Distribution.Distributions.StartEndCountPoints,
                        StartAt = -4,
                        EndAt = 4,
                        NumberOfPoints = 50
                    },
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 0 }
                };
            // Each collection holds one child, so its value count in the study equals that child's
            // point count (50 here).
            var independentCollection0 = new ParamIndependentCollection()
            {
                Name = "Alpha",
                Children = new List<ParamIndependent>()
                {
                    independent0,
                }
            };
            // With a growth rate of 1.1 over 50 points, the gaps widen toward the end. For
            // example, the first gap is 8 / (1.1^49 - 1) ≈ 8 / 105.7 ≈ 0.076, and each later gap
            // is 1.1 times the one before it.
            var independent1 =
                new ParamIndependent("Bravo")
                {
                    Applied = true,
                    Distribution = new Distribution
                    {
                        DistributionType = Distribution.Distributions.Geometric,
                        StartAt = -4,
                        EndAt = 4,
                        NumberOfPoints = 50,
                        GrowthRate = 1.1f
                    },
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 1 }
                };
            var independentCollection1 = new ParamIndependentCollection()
            {
                Name = "Bravo",
                Children = new List<ParamIndependent>()
                {
                    independent1,
                }
            };
            // Runs from 0 to 2 in 20 points, a step of 2/19 ≈ 0.105.
            var independent2 =
                new ParamIndependent("Charlie")
                {
                    Applied = true,
                    Distribution = new Distribution
                    {
                        DistributionType = Distribution.Distributions.StartEndCountPoints,
                        StartAt = 0,
                        EndAt = 2,
                        NumberOfPoints = 20
                    },
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 2 }
                };
            var independentCollection2 = new ParamIndependentCollection()
            {
                Name = "Charlie",
                Children = new List<ParamIndependent>()
                {
                    independent2,
                }
            };
            // Gives 0, 0.25, 0.5, 0.75 and 1.
            var independent3 =
                new ParamIndependent("Delta")
                {
                    Applied = true,
                    Distribution = new Distribution
                    {
                        DistributionType = Distribution.Distributions.StartEndCountPoints,
                        StartAt = 0,
                        EndAt = 1,
                        NumberOfPoints = 5
                    },
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 3 }
                };
            var independentCollection3 = new ParamIndependentCollection()
            {
                Name = "Delta",
                Children = new List<ParamIndependent>()
                {
                    independent3,
                }
            };


            //Create a few dependents to hook
            var dependent0 =
                new ParamDependent("Tango")
                {
                    Applied = true,
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 0 }
                };
            // Dependent ParameterIds 0 to 3 are cast straight to GetParams in the loop below, so
            // each id must match a case in SampleFunction.GetValue or that call throws.
            var dependent1 =
                new ParamDependent("Uniform")
                {
                    Applied = true,
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 1 }
                };
            var dependent2 =
                new ParamDependent("Victor")
                {
                    Applied = true,
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 2 }
                };
            var dependent3 =
                new ParamDependent("Whiskey")
                {
                    Applied = true,
                    APIParameter = new ApiParameter { ObjectTag = -1, ParameterId = 3 }
                };

            // SetupToRun must follow every Add call. It copies the current independents and
            // dependents into a new Model.RawData and sizes the index counters, so anything added
            // later would not be run. It throws if there are no independents or if a collection is
            // empty.
            s_testStudy = new Study();
            s_testStudy.AddIndependent(independentCollection0);
            s_testStudy.AddIndependent(independentCollection1);
            s_testStudy.AddIndependent(independentCollection2);
            s_testStudy.AddIndependent(independentCollection3);
            s_testStudy.AddDependent(dependent0);
            s_testStudy.AddDependent(dependent1);
            s_testStudy.AddDependent(dependent2);
            s_testStudy.AddDependent(dependent3);
            s_testStudy.SetupToRun();

            // These starting values are replaced on the first pass, because all four independents
            // are applied and ParameterIds 0 to 3 cover all four inputs.
            var sampleFunction = new SampleFunction(-4, -4, 0, 0);
            // A do-while runs the body for the starting all-zero indices before the first
            // increment. IncrementIndices advances the last independent fastest and returns false
            // after the final combination, so there are 50 × 50 × 20 × 5 = 250,000 passes.
            do
            {
                for (int i = 0; i < s_testStudy.Independents.Count; i++)
                {
                    for (int j = 0; j < s_testStudy.Independents[i].Children.Count; j++)
                    {
                        ParamIndependent independent = s_testStudy.Independents[i].Children[j];
                        if (independent.Applied)
                        {
                            // Looks up child j's value at collection i's current index, so all
                            // children of one collection move together.
                            var independentValue = s_testStudy.GetCurrentIndependentValue(i, j);
                            // ParameterId is cast to SetParams; ChangeValue ignores a value that
                            // matches none of its cases.
                            sampleFunction.ChangeValue((SetParams)independent.APIParameter.ParameterId, independentValue);
                        }
                    }
                }
                // Must run after every input for this pass is set, because GetValue only returns
                // what the last Calculate stored.
                sampleFunction.Calculate();

                // Values are added in Dependents order, so column k of each row lines up with
                // DependentParameterNames[k], which SetupToRun filled in the same order.
                var entry = new List<float>();
                for(var i = 0; i < s_testStudy.Dependents.Count; ++i)
                {
                    ParamDependent dependent = s_testStudy.Dependents[i];
                    float dependentValue = sampleFunction.GetValue((GetParams)dependent.APIParameter.ParameterId);
                    entry.Add(dependentValue);
                }
                // Rows are appended in index order, so row n is the nth combination of the
                // increment sequence.
                s_testStudy.Model.RawData.DependentData.Add(entry);
            } while (s_testStudy.IncrementIndices());

            // Called once, after all 250,000 rows exist.
            s_testStudy.Model.ProcessData();

            s_testStudy.Model.StudyInfo.StudyName = "Test Study";
            s_testStudy.Model.StudyInfo.StudySource = "Generated";
            s_testStudy.Model.StudyInfo.ScenarioName = "Scenario Name";
            s_testStudy.Model.StudyInfo.StudyRunStartedTime = DateTime.Now;
        }

        /// <summary>
        /// Left-aligns the text in a 25-character column; longer text is not cut short.
        /// </summary>
        public static string FormatCol(string input)
        {
            return string.Format("{0,-25}", input);
        }
        /// <summary>
        /// Yields the list's items lazily in order; changing the list while it is being enumerated
        /// makes the List enumerator throw.
        /// </summary>
        static IEnumerable<T> OptionsGen<T>(List<T> options)
        {
            foreach (var option in options)
            {
                yield return option;
            }
        }
        /// <summary>
        /// Yields every combination that takes one option from each list, with the first list
        /// changing slowest. For example, [[a,b],[1,2]] gives [a,1], [a,2], [b,1], [b,2]. An empty
        /// list at any position means nothing is produced, and each combination is a new list.
        /// </summary>
        static IEnumerable<List<object>> OptionsGenerator(int start, List<List<object>> enumerables)
        {
            // Past the last list, yield one empty list so each level above can put its option in
            // front of it; without this nothing would ever be produced.
            if (start == enumerables.Count)
            {
                yield return new List<object>();
                yield break;
            }
            foreach (var option in enumerables[start])
            {
                foreach (var x in OptionsGenerator(start + 1, enumerables))
                {
                    var newList = new List<object>() { option };
                    newList.AddRange(x);
                    yield return newList;
                }
            }
        }
         /* This method was used to generate charts for the test report. Don't change and don't delete. */
        public static void TestGen()
        {
            // Building the study runs 250,000 evaluations, so it happens only on the first call.
            if (s_testStudy == null)
            {
                RunTestStudy();
            }
            // CreateDirectory does nothing if the folder already exists, so repeated runs write
            // into the same place.
            var folder = System.IO.Path.Combine(AppContext.BaseDirectory, "Test Charts");
            System.IO.Directory.CreateDirectory(folder);
            s_testStudy.Model.ChartData.Clear();

            // Resets the four current indices, one per independent in the order they were added.
            // Each value stays below that independent's point count (50, 50, 20, 5).
            s_testStudy.Model.CurrentIndIndices[0] = 20;
            s_testStudy.Model.CurrentIndIndices[1] = 30;
            s_testStudy.Model.CurrentIndIndices[2] = 10;
            s_testStudy.Model.CurrentIndIndices[3] = 0;

            var headers = new List<string>() { FormatCol("TEST #"), FormatCol("SERIES TYPE") };

            var seriesTypesOptions = new List<object>();
            // Enum.GetValues returns members in order of their underlying value, and that order
            // sets which series type's tests run first.
            foreach (ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes type in Enum.GetValues(typeof(ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes)))
            {
                seriesTypesOptions.Add(type);
            }

            headers.Add(FormatCol("X AXES"));
            // Each option is a list of axes, and each axis is a list of independent indices. For
            // example, {{0},{1,2}} means one axis for Alpha and one for Bravo/Charlie.
            var xAxisesOptions = new List<object>()
            {
                new List<List<int>>()
                {
                    new List<int>(){ 0 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0, 1 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0 },
                    new List<int>(){ 1 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0 },
                    new List<int>(){ 1, 2 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0, 1 },
                    new List<int>(){ 2 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0, 1 },
                    new List<int>(){ 2, 3 }
                },
            };

            headers.Add(FormatCol("Y AXES"));
            // The same shapes as the X options, but the indices point into the dependent names.
            var yAxisesOptions = new List<object>()
            {
                new List<List<int>>()
                {
                    new List<int>(){ 0 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0, 1 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0 },
                    new List<int>(){ 1 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0 },
                    new List<int>(){ 1, 2 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0, 1 },
                    new List<int>(){ 2 }
                },
                new List<List<int>>()
                {
                    new List<int>(){ 0, 1 },
                    new List<int>(){ 2, 3 }
                },
            };

            headers.Add(FormatCol("Z DATA SOURCE INDEX"));
            var zDataSourceIndexOptions = new List<object> { 1 };

            headers.Add(FormatCol("USE PROJECTION"));
            var useProjectionOptions = new List<object> { true, false };
            headers.Add(FormatCol("PROJECTION DATA INDEX"));
            var projectDataIndexOptions = new List<object> { 2 };

            headers.Add(FormatCol("BUBBLE DATA INDEX"));
            var bubbleDataIndexOptions = new List<object> { -1, 3 };

            headers.Add(FormatCol("USE COLOR"));
            var useColorOptions = new List<object> { true, false };
            headers.Add(FormatCol("COLOR DATA INDEX"));
            var colorDataIndexOptions = new List<object> { 2 };

            headers.Add(FormatCol("STACK SERIES"));
            var seriesStackOptions = new List<object> { true, false };

            // Both values are passed to the checks below; maxVarIndex is also the upper bound of
            // the projection search and equals the highest independent index (3).
            int layers = 3;
            int maxVarIndex = 3;
            // The list order fixes the meaning of combo[0] to combo[9] below. The total is (series
            // type count) × 6 × 6 × 1 × 2 × 1 × 2 × 2 × 1 × 2 = 576 combinations per series type.
            var allOptions = new List<List<object>>()
            {
                seriesTypesOptions,
                xAxisesOptions,
                yAxisesOptions,
                zDataSourceIndexOptions,
                useProjectionOptions,
                projectDataIndexOptions,
                bubbleDataIndexOptions,
                useColorOptions,
                colorDataIndexOptions,
                seriesStackOptions
            };

            int testNumber = 0;
            var currentSeriesType = ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes.Line;
            // Series type is the first list, so it changes slowest, and all combinations for one
            // type arrive together; the file writing below relies on that grouping.
            foreach (var combo in OptionsGenerator(0, allOptions))
            {
                var seriesType = (ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes)combo[0];
                var tryXCombine = combo[1] as List<List<int>>;
                var tryYCombine = combo[2] as List<List<int>>;
                var zDataSourceIndex = (int)combo[3];
                var useProjection = (bool)combo[4];
                int projectionDataSourceIndex = (int)combo[5];
                var bubbleSizeIndex = (int)combo[6];
                var useColormap = (bool)combo[7];
                var colormapDataIndex = (int)combo[8];
                var seriesStack = (bool)combo[9];

                // When the type changes, the charts collected for the previous type are written to
                // their own file, then charts and indices are reset for the new type.
                if (seriesType != currentSeriesType)
                {
                    ParametricDataDotNetStandard.Generic.FileIO.WriteObjectAsJsonToFilePath(s_testStudy.Model, System.IO.Path.Combine(folder, "TEST_" + ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypeInfos[currentSeriesType].Name + "Charts.parametric"), true);
                    s_testStudy.Model.ChartData.Clear();
                    s_testStudy.Model.CurrentIndIndices[0] = 20;
                    s_testStudy.Model.CurrentIndIndices[1] = 30;
                    s_testStudy.Model.CurrentIndIndices[2] = 10;
                    s_testStudy.Model.CurrentIndIndices[3] = 0;
                    currentSeriesType = seriesType;
                }

                var creationTryX = new List<ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper>();
                foreach (var innerX in tryXCombine)
                {
                    // Turns axis indices into a display name. For example, {0,1} becomes
                    // "Alpha/Bravo", taken from the collection names SetupToRun recorded.
                    var names = innerX.Select(item => s_testStudy.Model.RawData.IndependentCollectionNames[item]).ToList();
                    creationTryX.Add(new ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper(string.Join("/", names), innerX));
                }

                var creationTryYDisplayNames = new List<ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper>();
                foreach (var innerY in tryYCombine)
                {
                    // For example, {1,2} becomes "Uniform/Victor".
                    var names = innerY.Select(item => s_testStudy.Model.RawData.DependentParameterNames[item]).ToList();
                    creationTryYDisplayNames.Add(new ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper(string.Join("/", names), innerY));
                }

                var outputCheck = new List<string>();
                // Tries projection indices 0 to 3 and keeps the first one that leaves the check
                // list empty. If none passes, the index from the combination (2) is kept. The list
                // is cleared before each try, so earlier results do not carry over.
                if (useProjection)
                {
                    for (int projIndex = 0; projIndex <= maxVarIndex; ++projIndex)
                    {
                        outputCheck.Clear();
                        ParametricDataDotNetStandard.Model.ParametricStudyModel.ProjectionChecks(seriesType, creationTryX, new List<int> { zDataSourceIndex }, projIndex, useProjection, maxVarIndex, outputCheck);
                        if (outputCheck.Count == 0)
                        {
                            projectionDataSourceIndex = projIndex;
                            break;
                        }
                    }
                }

                {
                    // Builds one text row with cells in the same order as the headers list. For
                    // example, the X cell for {{0},{1,2}} reads "0+1,2".
                    var innerRow = new List<string>();
                    innerRow.Add(FormatCol(testNumber.ToString()));
                    innerRow.Add(FormatCol(string.Join(",", new string[] { ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypeInfos[seriesType].Name })));
                    innerRow.Add(FormatCol(string.Join(",", new string[] { string.Join("+", tryXCombine.Select(x => string.Join(",", x))) })));
                    innerRow.Add(FormatCol(string.Join(",", new string[] { string.Join("+", tryYCombine.Select(x => string.Join(",", x))) })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { zDataSourceIndex })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { useProjection })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { projectionDataSourceIndex })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { bubbleSizeIndex })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { useColormap })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { colormapDataIndex })));
                    innerRow.Add(FormatCol(string.Join(",", new object[] { seriesStack })));

                    // Clearing first ensures entries from the projection search above do not count
                    // against this combination.
                    outputCheck.Clear();

                    // All checks add to the one list, so a chart is created only when none of them
                    // adds anything.
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.UniformDataCheck(s_testStudy.Model, seriesType, creationTryX, new List<int> { zDataSourceIndex }, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.XIndependentsChecks(seriesType, true, creationTryX, maxVarIndex, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.ZIndependentChecks(seriesType, creationTryX, new List<int> { zDataSourceIndex }, maxVarIndex, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.ProjectionChecks(seriesType, creationTryX, new List<int> { zDataSourceIndex }, projectionDataSourceIndex, useProjection, maxVarIndex, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.YDependentsChecks(seriesType, true, creationTryYDisplayNames, layers, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.BubbleSizeChecks(seriesType, bubbleSizeIndex, layers, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.ColormapChecks(seriesType, colormapDataIndex, useColormap, layers, outputCheck);
                    ParametricDataDotNetStandard.Model.ParametricStudyModel.SeriesStackingChecks(seriesType, seriesStack, outputCheck);
                    if (outputCheck.Count == 0)
                    {
                        // The z index is wrapped in a one-item list to match the parameter type
                        // the checks above also receive.
                        var newChart = s_testStudy.Model.CreateNewChartOrAddToExistingChart(seriesType, creationTryX, creationTryYDisplayNames, true, -1, new List<int> { zDataSourceIndex }, bubbleSizeIndex, useColormap, colormapDataIndex, useProjection, projectionDataSourceIndex, seriesStack);
                        s_testStudy.Model.AddChart(newChart);
                        // Counts only accepted combinations, so test numbers have no gaps.
                        testNumber++;
                    }
                }
            }
            // The last group is never written inside the loop, because no later type change
            // triggers it. It belongs to the last series type in seriesTypesOptions, since the
            // generator visits types in that order.
            ParametricDataDotNetStandard.Generic.FileIO.WriteObjectAsJsonToFilePath(s_testStudy.Model, System.IO.Path.Combine(folder, "TEST_" + ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypeInfos[(ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes)seriesTypesOptions.Last()].Name + "Charts.parametric"), true);
            s_testStudy.Model.ChartData.Clear();
            s_testStudy.Model.CurrentIndIndices[0] = 20;
            s_testStudy.Model.CurrentIndIndices[1] = 30;
            s_testStudy.Model.CurrentIndIndices[2] = 10;
            s_testStudy.Model.CurrentIndIndices[3] = 0;
        }

        /// <summary>
        /// Returns the shared model with its charts replaced by one Line chart: independent 0
        /// (Alpha) on X and dependent 0 (Tango) on Y. Later calls clear this same instance.
        /// </summary>
        public static ParametricDataDotNetStandard.Model.ParametricStudyModel BuildChartLineTests() /* This method was used to generate charts for the test report. Don't change and don't delete. */
        {
            if (s_testStudy == null)
            {
                RunTestStudy();
            }
            s_testStudy.Model.ChartData.Clear();
            s_testStudy.Model.CurrentIndIndices[0] = 20;
            s_testStudy.Model.CurrentIndIndices[1] = 30;
            s_testStudy.Model.CurrentIndIndices[2] = 10;
            s_testStudy.Model.CurrentIndIndices[3] = 0;
            s_testStudy.Model.AddChart(s_testStudy.Model.CreateNewChartOrAddToExistingChart(ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes.Line, new List<ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper>() { new ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper("New X Axis", new List<int>() { 0 }) }, new List<ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper>() { new ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper("New Y Axis", new List<int>() { 0 }) }, true, -1, null, -1, false, -1, false, -1, false));
            s_testStudy.Model.StudyInfo.StudyName = "Test Study";
            s_testStudy.Model.StudyInfo.StudySource = "Generated";
            s_testStudy.Model.StudyInfo.ScenarioName = "Scenario Name";
            s_testStudy.Model.StudyInfo.StudyRunStartedTime = DateTime.Now;
            return s_testStudy.Model;
        }
        /// <summary>
        /// Returns the shared model with all charts cleared and the indices and study info reset;
        /// no chart is added.
        /// </summary>
        public static ParametricDataDotNetStandard.Model.ParametricStudyModel BuildChartColumnTests() /* This method was used to generate charts for the test report. Don't change and don't delete. */
        {
            if (s_testStudy == null)
            {
                RunTestStudy();
            }
            s_testStudy.Model.ChartData.Clear();
            s_testStudy.Model.CurrentIndIndices[0] = 20;
            s_testStudy.Model.CurrentIndIndices[1] = 30;
            s_testStudy.Model.CurrentIndIndices[2] = 10;
            s_testStudy.Model.CurrentIndIndices[3] = 0;

            s_testStudy.Model.StudyInfo.StudyName = "Test Study";
            s_testStudy.Model.StudyInfo.StudySource = "Generated";
            s_testStudy.Model.StudyInfo.ScenarioName = "Scenario Name";
            s_testStudy.Model.StudyInfo.StudyRunStartedTime = DateTime.Now;

            return s_testStudy.Model;
        }
    }
}
