/*
 * Tests drive the converter as a separate process through ConverterRun, which writes its settings,
 * starts it and reads the PMXML output back as a P6Project. The first argument of Convert is the
 * XERtoXML setting. "0" gives the mapped output, "1" the PM file without mapping, and a blank
 * value converts the first project. Each test wraps its own ConverterRun in a using block, so
 * Dispose runs even when an assertion throws. The assertions check the project id, activity ids,
 * the Text1 to Text5 values, WBS nodes, baseline dates and the FileConverterDone setting.
 */
using System.Diagnostics;
using System.IO;
using System.Linq;
using BrasaFen;
using Xunit;
using P6Activity = BrasaFen.MPCP6Xml.P6Activity;
using P6Project = BrasaFen.MPCP6Xml.P6Project;

namespace Converter.Tests
{
    // The converter runs as its own process; its PMXML is read back with 008's own reader, ReadP6Xml.
    public class ConverterTests
    {
        /// <summary>
        /// Single throws if the id is absent or appears twice, so each lookup also asserts that the
        /// activity occurs exactly once.
        /// </summary>
        private static P6Activity Activity(P6Project project, string id) => project.Activities.Single(a => a.Id == id);

        /// <summary>
        /// Reads Text1 through Text5 in order, so index 0 holds Text1 and index 1 holds Text2.
        /// </summary>
        private static string[] Texts(P6Project project, P6Activity activity) =>
            Enumerable.Range(1, 5).Select(n => MPCP6Xml.GetP6TaskValue(project, activity, "Text" + n)).ToArray();

        [Fact]
        public void ConvertsTheChosenXerProjectToPmxml()
        {
            using (var run = new ConverterRun())
            {
                P6Project project = run.Convert("0", "101");

                Assert.Equal("", project.LoadError);
                Assert.Equal("ALPHA", project.ProjectId);
                Assert.Equal(new[] { "A1000", "A1010", "A1020", "A1030", "A1040" }, project.Activities.Select(a => a.Id).OrderBy(id => id));
                P6Activity layout = Activity(project, "A1010");
                Assert.Equal("Layout", layout.Name);
                Assert.Equal("Engineer", MPCP6Xml.GetP6TaskValue(project, layout, "Primary Resource"));
                Assert.Equal(new[] { "A1010", "TT_Rsrc", "TK_Active", "101", "7001" }, Texts(project, layout));
                // The missing-file test checks that a failed run leaves this setting null instead.
                Assert.Equal("1", run.Setting("FileConverterDone"));
            }
        }

        [Fact]
        public void AMissingInputFileShowsTheErrorAndLeavesTheConversionUndone()
        {
            using (var run = new ConverterRun())
            {
                // The settings point at a file that is never created, so the converter cannot read
                // its input.
                run.WriteSettings(Path.Combine(run.Folder, "missing.xer"), "0", "101");
                using (Process process = run.Start())
                {
                    // xdotool search treats the name as a regular expression, and ^ and $ require
                    // the whole title to match. --sync blocks until such a window is visible.
                    string window = ConverterRun.XDoTool("search --sync --onlyvisible --name ^MilestonesProfessional$");
                    // The process is still running while its error window is open, so it waits for
                    // the window to be dismissed.
                    Assert.False(process.HasExited);
                    // Search can print several window ids, one per line, so only the first is
                    // focused before Return is sent.
                    ConverterRun.XDoTool("windowfocus --sync " + window.Split('\n')[0] + " key Return");
                    // WaitForExit returns false after 30 seconds without exit, which fails the
                    // assertion.
                    Assert.True(process.WaitForExit(30000));
                }
                Assert.Null(run.Setting("FileConverterDone"));
                // A failed run must leave no output file behind.
                Assert.False(File.Exists(run.Output));
            }
        }

        // A blank XERtoXML stops the settings from being read further, so the project id is not read
        // and the first project of the file is converted.
        [Fact]
        public void WithoutAProjectIdTheFirstProjectIsConverted()
        {
            using (var run = new ConverterRun())
            {
                P6Project project = run.Convert("", "101");

                // BETA with its single activity B1000 shows that the project id setting was not
                // used.
                Assert.Equal("BETA", project.ProjectId);
                Assert.Equal(new[] { "B1000" }, project.Activities.Select(a => a.Id));
            }
        }

        [Fact]
        public void MapsTypeStatusProjectAndResourceIntoTextFieldsAndPlannedDatesIntoTheBaseline()
        {
            using (var run = new ConverterRun())
            {
                P6Project project = run.Convert("0", "101");

                Assert.Equal(new[] { "A1000", "TT_Task", "TK_Complete", "101", "" }, Texts(project, Activity(project, "A1000")));
                Assert.Equal(new[] { "A1020", "TT_Mile", "TK_NotStart", "101", "" }, Texts(project, Activity(project, "A1020")));
                // Index 1 is Text2, the task type.
                Assert.Equal("TT_FinMile", Texts(project, Activity(project, "A1030"))[1]);
                Assert.Equal("TT_LOE", Texts(project, Activity(project, "A1040"))[1]);

                // WBS rows are summary tasks: WBS nodes, not activities, and no text fields.
                Assert.Equal(new[] { "BLD", "DES", "SUB" }, project.WbsItems.Values.Select(w => w.Code).OrderBy(c => c));
                Assert.All(project.WbsItems.Values, w => Assert.Empty(w.Udfs));

                // The baseline of each activity is its planned dates, not its current ones.
                P6Activity handover = Activity(project, "A1030");
                Assert.True(handover.HasBaselineFinish);
                Assert.Equal(handover.PlannedFinish, handover.BaselineFinish);
                // Checking that FinishDate differs makes a baseline copied from the current finish
                // date fail the test.
                Assert.NotEqual(handover.FinishDate, handover.BaselineFinish);
            }
        }

        // XERtoXML 1 writes the PM file without the field mapping.
        [Fact]
        public void ThePmFileOutputCarriesNoMappedFields()
        {
            using (var run = new ConverterRun())
            {
                P6Project project = run.Convert("1", "101");

                // The same five activities are written as in the mapped run, but with no UDF types
                // and no baseline.
                Assert.Equal(5, project.Activities.Count);
                Assert.Empty(project.UdfTypes);
                Assert.False(project.HasBaseline);
                Assert.Equal("1", run.Setting("FileConverterDone"));
            }
        }
    }
}
