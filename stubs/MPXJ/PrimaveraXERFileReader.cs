// Stand-in for MPXJ.Net (not the MPXJ library): reads a Primavera XER export. An XER file is text: an
// ERMHDR line, then tables, each a "%T<tab>name" line, a "%F" line of column names and "%R" rows of
// tab-separated values. One project is read: the one whose proj_id is ProjectID, else the first.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace MPXJ.Net
{
    public sealed class PrimaveraXERFileReader : IProjectReader
    {
        private static readonly string[] DateFormats = { "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd" };

        /// <summary>The proj_id of the project to read; 0 reads the first project of the file.</summary>
        public int ProjectID { get; set; }

        /// <summary>
        /// Only the PROJECT, PROJWBS, TASK, RSRC and TASKPRED tables are used here, though every
        /// table in the file is parsed. The MPXJ reader also reads calendars and resource
        /// assignments (TASKRSRC), among other tables, so a project read through this stub has
        /// neither.
        /// </summary>
        public ProjectFile Read(string fileName)
        {
            Dictionary<string, List<Dictionary<string, string>>> tables = ReadTables(fileName);
            List<Dictionary<string, string>> projects = Rows(tables, "PROJECT");
            if (projects.Count == 0)
                throw new InvalidDataException("The XER file holds no project: " + fileName);
            Dictionary<string, string> chosen = ProjectID == 0
                ? projects[0]
                : projects.FirstOrDefault(row => Int(row, "proj_id") == ProjectID);
            if (chosen == null)
                throw new InvalidDataException("Project " + ProjectID + " is not in the XER file " + fileName);

            var project = new ProjectFile();
            string projectKey = Value(chosen, "proj_id");
            project.ProjectProperties.UniqueID = Int(chosen, "proj_id");
            project.ProjectProperties.ProjectID = Value(chosen, "proj_short_name");
            project.ProjectProperties.Name = project.ProjectProperties.ProjectID;
            project.ProjectProperties.StatusDate = Date(chosen, "last_recalc_date");
            project.ProjectProperties.PlannedStart = Date(chosen, "plan_start_date");

            ReadWbs(project, Rows(tables, "PROJWBS").Where(row => Value(row, "proj_id") == projectKey).ToList(), out Dictionary<string, Task> wbsTasks);
            foreach (Dictionary<string, string> row in Rows(tables, "TASK").Where(row => Value(row, "proj_id") == projectKey))
                project.Tasks.Add(ReadActivity(row, wbsTasks));

            foreach (Dictionary<string, string> row in Rows(tables, "RSRC"))
                project.Resources.Add(new Resource { UniqueID = Int(row, "rsrc_id") ?? 0, ResourceID = Value(row, "rsrc_short_name"), Name = Value(row, "rsrc_name") });

            var activityIds = new HashSet<int>(project.Tasks.Where(t => !t.Summary && t.UniqueID.HasValue).Select(t => t.UniqueID.Value));
            foreach (Dictionary<string, string> row in Rows(tables, "TASKPRED"))
            {
                int? successor = Int(row, "task_id"), predecessor = Int(row, "pred_task_id");
                if (successor.HasValue && predecessor.HasValue && activityIds.Contains(successor.Value) && activityIds.Contains(predecessor.Value))
                {
                    project.Relations.Add(new Relation
                    {
                        PredecessorUniqueID = predecessor.Value,
                        SuccessorUniqueID = successor.Value,
                        Type = RelationType(Value(row, "pred_type")),
                        LagHours = Double(row, "lag_hr_cnt"),
                    });
                }
            }
            return project;
        }

        // The project's own node (proj_node_flag Y) names the project; every other WBS row becomes a
        // summary task, added parents first in seq_num order.
        private static void ReadWbs(ProjectFile project, List<Dictionary<string, string>> rows, out Dictionary<string, Task> wbsTasks)
        {
            wbsTasks = new Dictionary<string, Task>();
            var byParent = new Dictionary<string, List<Dictionary<string, string>>>();
            var ids = new HashSet<string>(rows.Select(row => Value(row, "wbs_id")));
            string projectNode = null;
            foreach (Dictionary<string, string> row in rows.OrderBy(row => Int(row, "seq_num") ?? 0))
            {
                if (Value(row, "proj_node_flag") == "Y")
                {
                    projectNode = Value(row, "wbs_id");
                    project.ProjectProperties.Name = Value(row, "wbs_name");
                    continue;
                }
                string parent = Value(row, "parent_wbs_id");
                if (!ids.Contains(parent))
                    parent = "";
                if (!byParent.ContainsKey(parent))
                    byParent[parent] = new List<Dictionary<string, string>>();
                byParent[parent].Add(row);
            }
            if (projectNode != null)
                AddWbsChildren(project, byParent, projectNode, null, wbsTasks);
            AddWbsChildren(project, byParent, "", null, wbsTasks);
        }

        private static void AddWbsChildren(ProjectFile project, Dictionary<string, List<Dictionary<string, string>>> byParent,
            string parentKey, Task parent, Dictionary<string, Task> wbsTasks)
        {
            if (!byParent.TryGetValue(parentKey, out List<Dictionary<string, string>> children))
                return;
            foreach (Dictionary<string, string> row in children)
            {
                string key = Value(row, "wbs_id");
                if (wbsTasks.ContainsKey(key))
                    continue;
                var task = new Task
                {
                    UniqueID = Int(row, "wbs_id"),
                    ParentTask = parent,
                    Summary = true,
                    ActivityID = Value(row, "wbs_short_name"),
                    Name = Value(row, "wbs_name"),
                    SequenceNumber = Int(row, "seq_num") ?? 0,
                    ActivityType = ActivityType.WbsSummary,
                };
                wbsTasks[key] = task;
                project.Tasks.Add(task);
                AddWbsChildren(project, byParent, key, task, wbsTasks);
            }
        }

        private static Task ReadActivity(Dictionary<string, string> row, Dictionary<string, Task> wbsTasks)
        {
            wbsTasks.TryGetValue(Value(row, "wbs_id"), out Task parent);
            var task = new Task
            {
                UniqueID = Int(row, "task_id"),
                ParentTask = parent,
                ActivityID = Value(row, "task_code"),
                Name = Value(row, "task_name"),
                ActivityType = ActivityTypeOf(Value(row, "task_type")),
                ActivityStatus = StatusOf(Value(row, "status_code")),
                PrimaryResourceUniqueID = Int(row, "rsrc_id"),
                PlannedStart = Date(row, "target_start_date"),
                PlannedFinish = Date(row, "target_end_date"),
                ActualStart = Date(row, "act_start_date"),
                ActualFinish = Date(row, "act_end_date"),
                RemainingEarlyStart = Date(row, "restart_date"),
                RemainingEarlyFinish = Date(row, "reend_date"),
            };
            task.Start = task.ActualStart ?? Date(row, "early_start_date") ?? task.RemainingEarlyStart ?? task.PlannedStart;
            task.Finish = task.ActualFinish ?? Date(row, "early_end_date") ?? task.RemainingEarlyFinish ?? task.PlannedFinish;
            return task;
        }

        // An unknown or blank type reads as task dependent, P6's default type.
        private static ActivityType ActivityTypeOf(string code)
        {
            switch (code)
            {
                case "TT_Rsrc": return ActivityType.ResourceDependent;
                case "TT_LOE": return ActivityType.LevelOfEffort;
                case "TT_Mile": return ActivityType.StartMilestone;
                case "TT_FinMile": return ActivityType.FinishMilestone;
                case "TT_WBS": return ActivityType.WbsSummary;
                default: return ActivityType.TaskDependent;
            }
        }

        private static ActivityStatus StatusOf(string code)
        {
            switch (code)
            {
                case "TK_Active": return ActivityStatus.InProgress;
                case "TK_Complete": return ActivityStatus.Completed;
                default: return ActivityStatus.NotStarted;
            }
        }

        private static string RelationType(string code)
        {
            switch (code)
            {
                case "PR_SS": return "Start to Start";
                case "PR_FF": return "Finish to Finish";
                case "PR_SF": return "Start to Finish";
                default: return "Finish to Start";
            }
        }

        // Windows-1252 unless a byte order mark says otherwise.
        private static Dictionary<string, List<Dictionary<string, string>>> ReadTables(string fileName)
        {
            var tables = new Dictionary<string, List<Dictionary<string, string>>>(StringComparer.OrdinalIgnoreCase);
            List<Dictionary<string, string>> rows = null;
            string[] fields = new string[0];
            using (var reader = new StreamReader(fileName, Encoding.GetEncoding(1252), true))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    string[] parts = line.Split('\t');
                    switch (parts[0])
                    {
                        case "%T":
                            rows = new List<Dictionary<string, string>>();
                            tables[parts.Length > 1 ? parts[1].Trim() : ""] = rows;
                            fields = new string[0];
                            break;
                        case "%F":
                            fields = parts.Skip(1).Select(f => f.Trim()).ToArray();
                            break;
                        case "%R":
                            if (rows == null)
                                break;
                            var row = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                            for (int i = 0; i < fields.Length; i++)
                                row[fields[i]] = i + 1 < parts.Length ? parts[i + 1] : "";
                            rows.Add(row);
                            break;
                    }
                }
            }
            return tables;
        }

        private static List<Dictionary<string, string>> Rows(Dictionary<string, List<Dictionary<string, string>>> tables, string name)
            => tables.TryGetValue(name, out List<Dictionary<string, string>> rows) ? rows : new List<Dictionary<string, string>>();

        private static string Value(Dictionary<string, string> row, string field)
            => row.TryGetValue(field, out string value) ? value.Trim() : "";

        private static int? Int(Dictionary<string, string> row, string field)
            => int.TryParse(Value(row, field), NumberStyles.Integer, CultureInfo.InvariantCulture, out int value) ? value : (int?)null;

        private static double Double(Dictionary<string, string> row, string field)
            => double.TryParse(Value(row, field), NumberStyles.Float, CultureInfo.InvariantCulture, out double value) ? value : 0;

        private static DateTime? Date(Dictionary<string, string> row, string field)
            => DateTime.TryParseExact(Value(row, field), DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime value)
                ? value : (DateTime?)null;
    }
}
