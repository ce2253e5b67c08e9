// Stand-in for MPXJ.Net (not the MPXJ library): writes a project as Primavera PMXML, the XML that P6
// exports: an APIBusinessObjects root in the P6 namespace holding the UDF types, resources, the
// Project with its WBS, activities and relationships, and a BaselineProject when baselines are written.
// A project read from PMXML is written back as it was read.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace MPXJ.Net
{
    public sealed class UniversalProjectWriter
    {
        private readonly FileFormat format;

        public UniversalProjectWriter(FileFormat format)
        {
            this.format = format;
        }

        /// <summary>Writes everything the project holds, the tasks' baseline dates included.</summary>
        public void Write(ProjectFile project, string fileName)
        {
            switch (format)
            {
                case FileFormat.PMXML:
                    new PrimaveraPMFileWriter { WriteBaselines = true }.Write(project, fileName);
                    break;
                default:
                    throw new NotSupportedException("No writer for " + format);
            }
        }
    }

    public sealed class PrimaveraPMFileWriter
    {
        private static readonly XNamespace P6 = "http://xmlns.oracle.com/Primavera/P6/V8.3/API/BusinessObjects";

        /// <summary>Writes the tasks' baseline dates as a BaselineProject, the project's current baseline.</summary>
        public bool WriteBaselines { get; set; }

        public void Write(ProjectFile project, string fileName)
        {
            // MPXJ's PMXML writer builds its output from the project model, whatever format the
            // project was read from. This stub instead saves the document that its PMXML reader
            // kept. For a project read from PMXML, that document is the reader's only output, so
            // anything added to the model afterwards is not written.
            if (project.PmxmlSource != null)
            {
                project.PmxmlSource.Save(fileName);
                return;
            }

            int projectId = project.ProjectProperties.UniqueID ?? 1;
            int baselineId = projectId + 1;
            List<Task> activities = project.Tasks.Where(t => !t.Summary).ToList();
            List<Task> baselined = WriteBaselines
                ? activities.Where(t => t.BaselineStart.HasValue || t.BaselineFinish.HasValue).ToList()
                : new List<Task>();

            // The MPXJ writer also writes calendars and resource assignments, among other
            // elements. This stub writes only UDF types, resources, the project with its WBS,
            // activities and relationships, and the baseline project.
            var root = new XElement(P6 + "APIBusinessObjects");
            foreach (int index in activities.SelectMany(t => t.Texts).Select(text => text.Key).Distinct().OrderBy(i => i))
            {
                root.Add(new XElement(P6 + "UDFType",
                    Field("ObjectId", index),
                    Field("Title", "Text" + index),
                    Field("DataType", "Text"),
                    Field("SubjectArea", "Activity")));
            }
            foreach (Resource resource in project.Resources)
                root.Add(new XElement(P6 + "Resource", Field("ObjectId", resource.UniqueID), Field("Id", resource.ResourceID), Field("Name", resource.Name)));

            var projectElement = new XElement(P6 + "Project",
                Field("ObjectId", projectId),
                Field("Id", project.ProjectProperties.ProjectID),
                Field("Name", project.ProjectProperties.Name),
                Field("DataDate", project.ProjectProperties.StatusDate),
                Field("PlannedStartDate", project.ProjectProperties.PlannedStart),
                baselined.Count > 0 ? Field("CurrentBaselineProjectObjectId", baselineId) : null);
            foreach (Task wbs in project.Tasks.Where(t => t.Summary))
            {
                projectElement.Add(new XElement(P6 + "WBS",
                    Field("ObjectId", wbs.UniqueID),
                    Field("ParentObjectId", wbs.ParentTask?.UniqueID),
                    Field("ProjectObjectId", projectId),
                    Field("Code", wbs.ActivityID),
                    Field("Name", wbs.Name),
                    Field("SequenceNumber", wbs.SequenceNumber)));
            }
            foreach (Task task in activities)
                projectElement.Add(Activity(task, projectId));
            int relationId = 0;
            foreach (Relation relation in project.Relations)
            {
                projectElement.Add(new XElement(P6 + "Relationship",
                    Field("ObjectId", ++relationId),
                    Field("PredecessorActivityObjectId", relation.PredecessorUniqueID),
                    Field("SuccessorActivityObjectId", relation.SuccessorUniqueID),
                    Field("Type", relation.Type),
                    Field("Lag", relation.LagHours)));
            }
            root.Add(projectElement);

            if (baselined.Count > 0)
            {
                var baseline = new XElement(P6 + "BaselineProject",
                    Field("ObjectId", baselineId),
                    Field("Id", project.ProjectProperties.ProjectID),
                    Field("Name", project.ProjectProperties.Name),
                    Field("OriginalProjectObjectId", projectId));
                foreach (Task task in baselined)
                {
                    baseline.Add(new XElement(P6 + "Activity",
                        Field("ObjectId", task.UniqueID),
                        Field("Id", task.ActivityID),
                        Field("Name", task.Name),
                        Field("ProjectObjectId", baselineId),
                        Field("WBSObjectId", task.ParentTask?.UniqueID),
                        Field("PlannedStartDate", task.BaselineStart),
                        Field("PlannedFinishDate", task.BaselineFinish)));
                }
                root.Add(baseline);
            }

            new XDocument(new XDeclaration("1.0", "UTF-8", null), root).Save(fileName);
        }

        private static XElement Activity(Task task, int projectId)
        {
            var element = new XElement(P6 + "Activity",
                Field("ObjectId", task.UniqueID),
                Field("Id", task.ActivityID),
                Field("Name", task.Name),
                Field("Type", TypeName(task.ActivityType ?? ActivityType.TaskDependent)),
                Field("Status", StatusName(task.ActivityStatus ?? ActivityStatus.NotStarted)),
                Field("ProjectObjectId", projectId),
                Field("WBSObjectId", task.ParentTask?.UniqueID),
                Field("PlannedStartDate", task.PlannedStart),
                Field("PlannedFinishDate", task.PlannedFinish),
                Field("StartDate", task.Start),
                Field("FinishDate", task.Finish),
                Field("ActualStartDate", task.ActualStart),
                Field("ActualFinishDate", task.ActualFinish),
                Field("RemainingEarlyStartDate", task.RemainingEarlyStart),
                Field("RemainingEarlyFinishDate", task.RemainingEarlyFinish),
                Field("PrimaryResourceObjectId", task.PrimaryResourceUniqueID));
            foreach (KeyValuePair<int, string> text in task.Texts.OrderBy(t => t.Key))
                element.Add(new XElement(P6 + "UDF", Field("TypeObjectId", text.Key), Field("TextValue", text.Value)));
            return element;
        }

        private static string TypeName(ActivityType type)
        {
            switch (type)
            {
                case ActivityType.ResourceDependent: return "Resource Dependent";
                case ActivityType.LevelOfEffort: return "Level of Effort";
                case ActivityType.StartMilestone: return "Start Milestone";
                case ActivityType.FinishMilestone: return "Finish Milestone";
                case ActivityType.WbsSummary: return "WBS Summary";
                default: return "Task Dependent";
            }
        }

        private static string StatusName(ActivityStatus status)
        {
            switch (status)
            {
                case ActivityStatus.InProgress: return "In Progress";
                case ActivityStatus.Completed: return "Completed";
                default: return "Not Started";
            }
        }

        // A field with no value is left out, as P6 leaves out unset dates and ids.
        private static XElement Field(string name, object value)
        {
            switch (value)
            {
                case null:
                    return null;
                case DateTime date:
                    return new XElement(P6 + name, date.ToString("yyyy-MM-dd'T'HH:mm:ss", CultureInfo.InvariantCulture));
                case IFormattable number:
                    return new XElement(P6 + name, number.ToString(null, CultureInfo.InvariantCulture));
                default:
                    return new XElement(P6 + name, value);
            }
        }
    }
}
