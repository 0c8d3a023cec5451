/*
 * Parses tab-separated text into a RawDataModel. The first row marks each column "In" or "Out",
 * the second names the columns, and later rows hold values up to the first row whose first cell is
 * blank. Parsing first collects each input column's distinct values and maps every input
 * combination to its outputs. It then validates, gathering every message in errors and returning
 * null if any was found. On success the outputs are laid out in a fixed order over the sorted
 * input values, so DependentData lines up with positions in the input grid.
 */
namespace ParametricDataDotNetStandard.Model
{
    using ParametricDataDotNetStandard.Generic;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;

    /// <summary>
    /// ImportFromString fills these lists so that IndependentData holds one collection per input
    /// column and DependentData holds one output row per input combination.
    /// </summary>
    public class RawDataModel
    {
        public List<string> IndependentCollectionNames { get; set; } = new List<string>();
        public List<List<string>> IndependentParameterNames { get; set; } = new List<List<string>>();
        public List<string> DependentParameterNames { get; set; } = new List<string>();
        public List<List<List<float>>> IndependentData { get; set; } = new List<List<List<float>>>();
        public List<List<float>> DependentData { get; set; } = new List<List<float>>();
        public List<bool> ConvergenceFlag { get; set; } = new List<bool>();
        public List<List<string>> Warnings { get; set; } = new List<List<string>>();

        public static RawDataModel ImportFromString(string input, out List<string> errors)
        {
            errors = new List<string>();

            // Splitting on '\n' and trimming '\r' accepts both LF and CRLF endings; a trailing
            // newline leaves a final row with one empty cell.
            List<string[]> inputRows = new List<string[]>(input.Split('\n')
                .Select(row => row.Trim('\n', '\r').Split('\t')));

            Dictionary<int, SortedSet<float>> inputSources = new Dictionary<int, SortedSet<float>>();
            Dictionary<string, List<float>> dependentDataSets = new Dictionary<string, List<float>>();
            List<string> headingRow = new List<string>();
            List<string> nameRow = new List<string>();
            bool hasDuplicateInputSets = false;

            if (inputRows.Count < 3 || inputRows[0].Length < 2)
            {
                errors.Add("At least 3 data rows (type header, name, and data), and 2 data columns (input and output) are required.");
                return null;
            }

            for (int r = 0; r < inputRows.Count; r++)
            {
                // This runs before the column-count test, so a trailing empty line or any row with
                // a blank first cell ends the data without an error, and rows after it are
                // ignored; rows 0 and 1 are never cut off here.
                if (r > 1 && string.IsNullOrWhiteSpace(inputRows[r][0]))
                    break;
                
                string inputComboHash = "";
                List<float> inputValues = new List<float>();
                List<float> outputValues = new List<float>();

                // Every row is read with the heading row's column count, so a shorter later row
                // is reported as an error.
                if (inputRows[r].Length < inputRows[0].Length)
                {
                    errors.Add("All rows must have as many columns as the first row.");
                    return null;
                }

                // Only as many columns as the heading row has are read; extra cells in later rows
                // are ignored.
                for (int c = 0; c < inputRows[0].Length; c++)
                {
                    if (r == 0)
                    {
                        headingRow.Add(inputRows[r][c].Trim());

                        if (string.Equals(headingRow[c].Trim(), "In", StringComparison.InvariantCultureIgnoreCase))
                        {
                            // Keyed by column index, so each input column gets its own set of
                            // distinct values.
                            inputSources.Add(c, new SortedSet<float>());
                        }
                    }
                    else if (r == 1)
                    {
                        nameRow.Add(inputRows[r][c].Trim());
                    }
                    else
                    {
                        //non-numeric values are replaced with NaN
                        if (!float.TryParse(inputRows[r][c], out float val))
                        {
                            // TryParse uses the current culture; NaN compares equal to itself
                            // under the default float comparer, so all unparseable cells in a
                            // column count as one distinct value.
                            val = float.NaN;
                        }

                        if (string.Equals(headingRow[c].Trim(), "In", StringComparison.InvariantCultureIgnoreCase))
                        {
                            inputSources[c].Add(val); //sorted set containing the unique values for each input column
                            inputValues.Add(val);
                        }
                        else if (string.Equals(headingRow[c].Trim(), "Out", StringComparison.InvariantCultureIgnoreCase))
                        {
                            // Columns marked neither way are skipped here and reported after the
                            // loop.
                            outputValues.Add(val);
                        }
                    }
                }

                // For example, input cells 1 and 2.5 give "1;2.5"; the same join over the sorted
                // values rebuilds these keys during assembly below.
                inputComboHash = string.Join(";", inputValues); //unique key for each combination of input values

                if (r > 1)
                {
                    // Only the first row for a combination keeps its outputs; later duplicates are
                    // dropped and only flagged.
                    if (dependentDataSets.ContainsKey(inputComboHash))
                    {
                        hasDuplicateInputSets = true;
                    }
                    else
                        dependentDataSets.Add(inputComboHash, outputValues);
                }    
            }

            // Headings were trimmed when stored, so " in " also counts as a marker.
            if (!headingRow.Contains("In", StringComparer.InvariantCultureIgnoreCase) ||
                !headingRow.Contains("Out", StringComparer.InvariantCultureIgnoreCase))
            {
                errors.Add(string.Format("There must be at least one column marked '{0}' and one column marked '{1}'.", "In", "Out"));
            }

            //gets the number of elements that should be in the dependentDataSets dictionary based on the set number of values in each independent column
            int numExpectedSets = 1;
            // For example, inputs with 3 and 4 distinct values need 12 rows; with no input column
            // the product stays 1.
            foreach (SortedSet<float> data in inputSources.Values)
            {
                numExpectedSets = numExpectedSets * data.Count;
            }

            for (int c = 0; c < inputRows[0].Length; c++)
            {
                if (!string.Equals(headingRow[c].Trim(), "In", StringComparison.InvariantCultureIgnoreCase)
                    && !string.Equals(headingRow[c].Trim(), "Out", StringComparison.InvariantCultureIgnoreCase))
                {
                    errors.Add(string.Format("All columns must be marked with '{0}' or '{1}' in the first row.", "In", "Out"));
                }

                if (string.IsNullOrWhiteSpace(nameRow[c]))
                {
                    errors.Add("A name must be supplied for all columns in the second row.");
                }
            }

            // Every stored key is built from values in these sets, so it can only be one of the
            // numExpectedSets combinations, and matching counts mean the grid is complete;
            // duplicates alone add this message only when nothing else was reported.
            if ((numExpectedSets != dependentDataSets.Count) || (hasDuplicateInputSets && (errors.Count == 0)))
            {
                errors.Add("All input combinations must be represented with no duplicates.");
            }

            if (errors.Count > 0)
            {
                return null;
            }

            RawDataModel output = new RawDataModel();

            // Validation passed, so every column not marked "In" is an "Out" column.
            for (int c = 0; c < headingRow.Count; c++)
            {
                if (string.Equals(headingRow[c].Trim(), "In", StringComparison.InvariantCultureIgnoreCase))
                {
                    output.IndependentCollectionNames.Add(nameRow[c]);
                    // Each input column becomes a collection holding a single parameter of the
                    // same name.
                    List<string> independentVariables = new List<string> { nameRow[c] };
                    output.IndependentParameterNames.Add(independentVariables);
                }
                else
                {
                    output.DependentParameterNames.Add(nameRow[c]);
                }
            }

            foreach (SortedSet<float> values in inputSources.Values)
            {
                // Each collection gets one list: that column's distinct values in ascending order.
                List<List<float>> independentData = new List<List<float>> { values.ToList() };
                output.IndependentData.Add(independentData);
            }

            List<int> lookups = Enumerable.Repeat(0, inputSources.Count).ToList();
            // Keys and values come from the same dictionary, so position j in lookups refers to
            // input column inputColumns[j].
            List<int> inputColumns = inputSources.Keys.ToList();

            // Walks the grid like an odometer with the last input column changing fastest: inputs
            // {1,2} and {10,20,30} give (1,10), (1,20), (1,30), (2,10), (2,20), (2,30), and
            // DependentData row i is the output row of the i-th combination.
            for (int i = 0; i < numExpectedSets; i++)
            {
                List<float> combo = new List<float>();
                for (int j = 0; j < inputSources.Count; j++)
                {
                    int lookup = lookups[j];
                    float val = inputSources[inputColumns[j]].ToList()[lookup];
                    combo.Add(val);
                }

                string lookupVal = string.Join(";", combo);
                // This lookup can't miss, because the count check proved that every combination is
                // present.
                output.DependentData.Add(dependentDataSets[lookupVal]);

                for (int j = inputSources.Count - 1; j >= 0; j--)
                {
                    if (lookups[j] < inputSources[inputColumns[j]].Count - 1) //"backtracking" logic that enumerates all combinations of independent inputs
                    {
                        lookups[j]++;
                        break;
                    }
                    else if (j == 0) //if we've reached the end of the list, break out of the loop early if we've looped over all values
                    {
                        break;
                    }
                    else //reset the count for that list of values and roll back to the start
                    {
                        lookups[j] = 0;
                        continue;
                    }
                }
            }
            return output;
        }
        public StringBuilder GetFormattedRawDataInformation()
        {
            return new StringBuilder();
        }
    }
}
