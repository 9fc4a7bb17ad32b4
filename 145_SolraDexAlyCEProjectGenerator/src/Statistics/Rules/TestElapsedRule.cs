/*
 * Builds one series of execution times in seconds for each test case carrying a
 * "PerformanceSensitive" trait. Suites are walked in the order given, and each suite's position is
 * the X value. A series is keyed by test name plus full class name and created the first time that
 * key appears. It records the first and last X at which the test was seen. Each new series
 * receives a randomly chosen known color.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Security.Cryptography;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    public class TestElapsedRule : IStatisticsRule<int, double>
    {
        public IEnumerable<Series<int, double>> CreateSeries(TestSuite[] testSuites)
        {
            var graphData = new Dictionary<string, Series<int, double>>();

            int x = 0;
            foreach (var testSuite in testSuites)
            {
                // Only test cases whose detail has a trait named exactly "PerformanceSensitive"
                // are charted.
                var relevantTests = testSuite.Projects.SelectMany(p => p.TestCases.Where(tc => tc.Detail.Traits.Any(t => t.Name == "PerformanceSensitive"))).ToArray();

                foreach (var testCase in relevantTests)
                {
                    string testKey = CreateTestKey(testCase);

                    Series<int, double> serie;
                    // The same test in later suites adds its points to the existing series rather
                    // than starting a new one.
                    if (!graphData.TryGetValue(testKey, out serie))
                    {
                        serie = InitializeSerie(testCase.Name);
                        graphData.Add(testKey, serie);
                    }

                    serie.AddPoint(new GraphPoint<int, double>(x, testCase.ExecutionTime.TotalSeconds));
                    serie.XAxisMaxValue = x;

                    // The -1 set in InitializeSerie marks a series that has no points yet.
                    // Example: a test first seen in suite 2 and last in suite 4 ends with min 2
                    // and max 4.
                    if (serie.XAxisMinValue == -1)
                    {
                        serie.XAxisMinValue = x;
                    }
                }

                x++;
            }

            // The dictionary's values are returned in a lazy projection, so each enumeration reads
            // the current dictionary.
            return graphData.Select(kvp => kvp.Value);
        }

        private string CreateTestKey(TestCase testCase)
        {
            return string.Format("{0}-{1}",testCase.Name, testCase.Detail.FullClassName);
        }

        private Color GetRandomColor()
        {
            Array values = Enum.GetValues(typeof(KnownColor));
            return System.Drawing.Color.FromKnownColor((KnownColor)values.GetValue(GetRandomNumber(values.Length)));
        }

        private int GetRandomNumber(int maxValue)
        {
            // Create a byte array to hold the random value.
            RandomNumberGenerator rng = RandomNumberGenerator.Create();
            byte[] randombytes = new byte[4];

            // Fill the array with a random value.
            rng.GetBytes(randombytes);

            // Convert the bytes to an int value.
            int randomvalue = BitConverter.ToInt32(randombytes, 0);

            // The remainder lies strictly between -maxValue and maxValue, so Abs gives a valid
            // index; for example, -7 % 5 is -2, which becomes 2.
            return Math.Abs(randomvalue % maxValue);
        }

        private Series<int, double> InitializeSerie(string testName)
        {
            // The label keeps only the text before the first underscore, so different test keys
            // can end up with the same description.
            testName = testName.Split('_')[0];

            Color serieColor = GetRandomColor();

            return new Series<int, double>
                   {
                       XAxisMinValue = -1,
                       Description = testName,
                       Color = serieColor
                   };
        }
    }
}
