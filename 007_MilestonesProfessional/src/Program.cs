/*
 * Converts a schedule file with MPXJ, taking the input path, output path and two integer options
 * from stored application settings under "milestones"/"cyvovex". Main runs ConvertFile and shows
 * any exception's description in a message box. XER input bound for PMXML first goes through
 * MapFields, which writes activity codes and IDs into text fields and copies planned dates into
 * the baseline. After a write returns, the "FileConverterDone" setting is saved as "1".
 */
using System;
using System.Globalization;
using MPXJ.Net;
using MPXJ.Net.Proxy;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MilestonesProfessional;

internal static class Program
{
    [STAThread]
    public static void Main()
    {
        try
        {
            ConvertFile();
        }
        catch (Exception exception1)
        {
            ProjectData.SetProjectError(exception1);
            Interaction.MsgBox(Information.Err().Description, MsgBoxStyle.OkOnly, null);
            ProjectData.ClearProjectError();
        }
    }

    public static void ConvertFile()
    {
        string inputFilePath = "";
        string outputFilePath = "";
        int xerProjId = 0;
        int xerOut = 0;
        // Fixes the culture to en-US, so number and date formatting during conversion does not
        // follow the machine's locale.
        CultureInfo.CurrentCulture = new CultureInfo("en-US");

        // A failing read is swallowed: settings read before it keep their values, the rest stay ""
        // or 0. For example, an empty "XERtoXML" makes ToInteger throw, so xerProjId also stays 0.
        try
        {
            inputFilePath = Interaction.GetSetting(
                "milestones", "cyvovex", "FileConverterIn", "");
            outputFilePath = Interaction.GetSetting(
                "milestones", "cyvovex", "FileConverterOut", "");
            xerOut = Conversions.ToInteger(Interaction.GetSetting(
                "milestones", "cyvovex", "XERtoXML", ""));
            xerProjId = Conversions.ToInteger(Interaction.GetSetting(
                "milestones", "cyvovex", "FileConverterInXERProjID", ""));
        }
        catch (Exception exception1)
        {
            ProjectData.SetProjectError(exception1);
            ProjectData.ClearProjectError();
        }

        var readerProxy = new UniversalProjectReader()
            .GetProjectReaderProxy(inputFilePath);
        var xerReader = readerProxy.ProjectReader as PrimaveraXERFileReader;
        bool isXER = xerReader != null;

        // A project ID of 0 means none was chosen, so the XER reader keeps its default project
        // choice.
        if (xerReader != null && xerProjId != 0)
        {
            xerReader.ProjectID = xerProjId;
        }

        var project = readerProxy.Read();

        if (isXER && xerOut == 0)
        {
            MapFields(project);
        }

        // When xerOut is 0 the output is PMXML; any nonzero value selects the Primavera PM writer
        // with baselines included.
        if (xerOut == 0)
        {
            new UniversalProjectWriter(FileFormat.PMXML)
                .Write(project, outputFilePath);

            Interaction.SaveSetting(
                "milestones", "cyvovex", "FileConverterDone", "1");
        }

        if (xerOut != 0)
        {
            var pmWriter = new PrimaveraPMFileWriter
            {
                WriteBaselines = true
            };
            pmWriter.Write(project, outputFilePath);

            Interaction.SaveSetting(
                "milestones", "cyvovex", "FileConverterDone", "1");
        }
    }

    public static void MapFields(ProjectFile project)
    {
        int? projectId = project.ProjectProperties.UniqueID;

        foreach (Task task in project.Tasks!)
        {
            // Summary tasks are left untouched; each other task gets text fields 1 to 5 filled.
            if (!task.Summary)
            {
                task.SetText(1, task.ActivityID!);
                task.SetText(2, Conversions.ToString(
                    GetActivityType(task.ActivityType!.Value)));
                task.SetText(3, GetStatusCode(
                    task.ActivityStatus!.Value));
                task.SetText(4, Conversions.ToString(
                    projectId.Value));
                task.SetText(5, Conversions.ToString(
                    task.PrimaryResourceUniqueID.HasValue
                        ? (object)task.PrimaryResourceUniqueID.Value
                        : string.Empty));

                // The baseline takes the planned dates, so they are written as the baseline in the
                // PMXML output.
                task.BaselineStart = task.PlannedStart;
                task.BaselineFinish = task.PlannedFinish;
            }
        }
    }

    public static string GetStatusCode(ActivityStatus status)
    {
        // Any status other than not started or in progress maps to the complete code.
        return status switch
        {
            ActivityStatus.NotStarted => "TK_NotStart",
            ActivityStatus.InProgress => "TK_Active",
            _ => "TK_Complete"
        };
    }

    public static object GetActivityType(ActivityType type)
    {
        // Any activity type not listed here falls through to the resource-dependent code.
        return type switch
        {
            ActivityType.TaskDependent => "TT_Task",
            ActivityType.LevelOfEffort => "TT_LOE",
            ActivityType.StartMilestone => "TT_Mile",
            ActivityType.FinishMilestone => "TT_FinMile",
            ActivityType.WbsSummary => "TT_WBS",
            _ => "TT_Rsrc"
        };
    }
}
