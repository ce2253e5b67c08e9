// Stand-in for MPXJ.Net (not the MPXJ library): the project model that the readers fill and the
// PMXML writer writes. Only what 007's Program.cs and these readers and writers use.
using System;
using System.Collections.Generic;
using System.Xml.Linq;

namespace MPXJ.Net
{
    public enum FileFormat
    {
        PMXML,
    }

    public enum ActivityType
    {
        TaskDependent,
        ResourceDependent,
        LevelOfEffort,
        StartMilestone,
        FinishMilestone,
        WbsSummary,
    }

    public enum ActivityStatus
    {
        NotStarted,
        InProgress,
        Completed,
    }

    public sealed class ProjectProperties
    {
        public int? UniqueID { get; set; }
        /// <summary>The project's short name (P6 "Id").</summary>
        public string ProjectID { get; set; }
        public string Name { get; set; }
        public DateTime? StatusDate { get; set; }
        public DateTime? PlannedStart { get; set; }
    }

    /// <summary>A WBS node (Summary) or an activity.</summary>
    public sealed class Task
    {
        private readonly Dictionary<int, string> texts = new Dictionary<int, string>();

        public int? UniqueID { get; set; }
        public Task ParentTask { get; set; }
        public bool Summary { get; set; }
        /// <summary>The activity ID, or the WBS code of a summary task.</summary>
        public string ActivityID { get; set; }
        public string Name { get; set; }
        public int SequenceNumber { get; set; }
        public ActivityType? ActivityType { get; set; }
        public ActivityStatus? ActivityStatus { get; set; }
        public int? PrimaryResourceUniqueID { get; set; }
        public DateTime? Start { get; set; }
        public DateTime? Finish { get; set; }
        public DateTime? PlannedStart { get; set; }
        public DateTime? PlannedFinish { get; set; }
        public DateTime? ActualStart { get; set; }
        public DateTime? ActualFinish { get; set; }
        public DateTime? RemainingEarlyStart { get; set; }
        public DateTime? RemainingEarlyFinish { get; set; }
        public DateTime? BaselineStart { get; set; }
        public DateTime? BaselineFinish { get; set; }

        public void SetText(int index, string value) => texts[index] = value;

        /// <summary>The text fields that are set, by number.</summary>
        public IEnumerable<KeyValuePair<int, string>> Texts => texts;
    }

    public sealed class Resource
    {
        public int UniqueID { get; set; }
        public string ResourceID { get; set; }
        public string Name { get; set; }
    }

    public sealed class Relation
    {
        public int PredecessorUniqueID { get; set; }
        public int SuccessorUniqueID { get; set; }
        /// <summary>P6 relationship type, e.g. "Finish to Start".</summary>
        public string Type { get; set; }
        public double LagHours { get; set; }
    }

    public sealed class ProjectFile
    {
        public ProjectProperties ProjectProperties { get; } = new ProjectProperties();
        /// <summary>Summary tasks (WBS) and activities, parents before their children.</summary>
        public IList<Task> Tasks { get; } = new List<Task>();
        public IList<Resource> Resources { get; } = new List<Resource>();
        public IList<Relation> Relations { get; } = new List<Relation>();
        /// <summary>A PMXML file as it was read: the PMXML writer writes it back unchanged.</summary>
        internal XDocument PmxmlSource { get; set; }
    }
}
