/*
 * Declares the task record that JAXB binds to one Task element of a project XML document, nested
 * inside the Tasks and Project binding classes. On unmarshalling, JAXB fills each field from the
 * child element named in its XmlElement annotation, passing the text through the named
 * XmlJavaTypeAdapter where one is given. On marshalling, it reads the fields back and writes them
 * in the order fixed by PropOrder. A null field stands for an element absent from the document,
 * and JAXB leaves that element out when writing. The class holds data only; text conversion
 * happens in the numbered adapters.
 */
using System;
using jakarta.xml.bind.annotation;
using jakarta.xml.bind.annotation.adapters;
using java.math;
using java.time;
using java.util;

namespace org.mpxj.mspdi.schema
{
    public partial class Project : java.lang.Object
    {
        public partial class Tasks : java.lang.Object
        {
            /// <summary>
            /// FIELD access makes JAXB read and write these fields directly, not through
            /// properties, and bind every non-static, non-transient field, so any field added here
            /// becomes an XML element. The empty type name makes the schema type anonymous.
            /// PropOrder must list each bound field exactly once, by its Java field name rather
            /// than its XML name. A bound field left off the list, or a listed name with no field,
            /// makes JAXB reject the class when the context is built, and reordering the list
            /// reorders the written elements.
            /// </summary>
            [XmlAccessorType(XmlAccessType.FIELD)]
            [XmlType(Name = "", PropOrder = new string[] { "uid", "guid", "id", "name", "active", "manual", "type", "isNull", "createDate", "contact", "wbs", "wbsLevel", "outlineNumber", "outlineLevel", "priority", "start", "finish", "duration", "durationFormat", "work", "stop", "resume", "resumeValid", "effortDriven", "recurring", "overAllocated", "estimated", "milestone", "summary", "displayAsSummary", "critical", "isSubproject", "isSubprojectReadOnly", "subprojectName", "externalTask", "externalTaskProject", "earlyStart", "earlyFinish", "lateStart", "lateFinish", "startVariance", "finishVariance", "workVariance", "freeSlack", "totalSlack", "startSlack", "finishSlack", "fixedCost", "fixedCostAccrual", "percentComplete", "percentWorkComplete", "cost", "overtimeCost", "overtimeWork", "actualStart", "actualFinish", "actualDuration", "actualCost", "actualOvertimeCost", "actualWork", "actualOvertimeWork", "regularWork", "remainingDuration", "remainingCost", "remainingWork", "remainingOvertimeCost", "remainingOvertimeWork", "acwp", "cv", "constraintType", "calendarUID", "constraintDate", "deadline", "levelAssignments", "levelingCanSplit", "levelingDelay", "levelingDelayFormat", "preLeveledStart", "preLeveledFinish", "hyperlink", "hyperlinkAddress", "hyperlinkSubAddress", "ignoreResourceCalendar", "notes", "hideBar", "rollup", "bcws", "bcwp", "physicalPercentComplete", "earnedValueMethod", "predecessorLink", "actualWorkProtected", "actualOvertimeWorkProtected", "extendedAttribute", "baseline", "outlineCode", "isPublished", "statusManager", "commitmentStart", "commitmentFinish", "commitmentType", "startText", "finishText", "durationText", "manualStart", "manualFinish", "manualDuration", "timephasedData", "project" })]
            public partial class Task : java.lang.Object
            {
                // UID is the only element marked Required, which maps to minOccurs of one in the
                // schema view of this class. Its text reaches the boxed Integer through Adapter22;
                // Type string tells JAXB that the XML side is text, and the schema type is
                // recorded as integer.
                [XmlElement(Name = "UID", Required = true, Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter22))]
                [XmlSchemaType(Name = "integer")]
                protected internal java.lang.Integer uid;

                // GUID text becomes a UUID through Adapter23; when the element is absent the field
                // stays null, so readers have to test for null before use.
                [XmlElement(Name = "GUID", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter23))]
                protected internal UUID guid;

                // No adapter, so JAXB applies its default BigInteger mapping to xs:integer;
                // nothing in this class ties this value to UID.
                [XmlElement(Name = "ID")]
                protected internal BigInteger id;

                // Plain text with the default string mapping; the element text is stored as read,
                // with no trimming or conversion.
                [XmlElement(Name = "Name")]
                protected internal string name;

                // Every boolean flag follows this pattern: the text passes through Adapter1 into a
                // boxed java.lang.Boolean. Each flag therefore has three states: true, false, and
                // null when the element is missing. Code that reads a flag has to decide what null
                // means.
                [XmlElement(Name = "Active", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean active;

                [XmlElement(Name = "Manual", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean manual;

                // The Type text is turned into a TaskType value by Adapter24; which text maps to
                // which TaskType is decided inside that adapter.
                [XmlElement(Name = "Type", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter24))]
                protected internal TaskType type;

                [XmlElement(Name = "IsNull", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean isNull;

                // Date-time elements go through Adapter4 into LocalDateTime, which carries no zone
                // or offset, so each time is held as the wall-clock value written in the document.
                [XmlElement(Name = "CreateDate", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime createDate;

                [XmlElement(Name = "Contact")]
                protected internal string contact;

                [XmlElement(Name = "WBS")]
                protected internal string wbs;

                // Kept as text even though OutlineLevel below is numeric; no conversion is applied
                // to this field.
                [XmlElement(Name = "WBSLevel")]
                protected internal string wbsLevel;

                [XmlElement(Name = "OutlineNumber")]
                protected internal string outlineNumber;

                // OutlineLevel and Priority use the default BigInteger mapping, so values of any
                // size are kept without overflow.
                [XmlElement(Name = "OutlineLevel")]
                protected internal BigInteger outlineLevel;

                [XmlElement(Name = "Priority")]
                protected internal BigInteger priority;

                [XmlElement(Name = "Start", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime start;

                [XmlElement(Name = "Finish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime finish;

                // Duration stays a string rather than a parsed value. Adapter3 sits between the
                // XML text and that string, and the schema type marks the XML side as xs:duration,
                // so any arithmetic needs a separate parse.
                [XmlElement(Name = "Duration")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string duration;

                // A bare integer code held apart from the Duration text; this class does not
                // define its meaning, so pairing the two is left to the code that reads them.
                [XmlElement(Name = "DurationFormat")]
                protected internal BigInteger durationFormat;

                [XmlElement(Name = "Work")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string work;

                // Stop and Resume are independent dates with the same Adapter4 mapping; nothing
                // here requires Resume to follow Stop.
                [XmlElement(Name = "Stop", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime stop;

                [XmlElement(Name = "Resume", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime resume;

                [XmlElement(Name = "ResumeValid", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean resumeValid;

                [XmlElement(Name = "EffortDriven", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean effortDriven;

                [XmlElement(Name = "Recurring", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean recurring;

                [XmlElement(Name = "OverAllocated", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean overAllocated;

                [XmlElement(Name = "Estimated", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean estimated;

                [XmlElement(Name = "Milestone", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean milestone;

                // Summary and DisplayAsSummary below are stored independently; this class does not
                // keep the two flags consistent.
                [XmlElement(Name = "Summary", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean summary;

                [XmlElement(Name = "DisplayAsSummary", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean displayAsSummary;

                [XmlElement(Name = "Critical", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean critical;

                [XmlElement(Name = "IsSubproject", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean isSubproject;

                [XmlElement(Name = "IsSubprojectReadOnly", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean isSubprojectReadOnly;

                // Held apart from the IsSubproject flags; the class does not require a name when
                // the flag is set, or the reverse.
                [XmlElement(Name = "SubprojectName")]
                protected internal string subprojectName;

                [XmlElement(Name = "ExternalTask", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean externalTask;

                [XmlElement(Name = "ExternalTaskProject")]
                protected internal string externalTaskProject;

                // The four early and late dates share the Adapter4 mapping of Start and Finish,
                // and each may be null on its own.
                [XmlElement(Name = "EarlyStart", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime earlyStart;

                [XmlElement(Name = "EarlyFinish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime earlyFinish;

                [XmlElement(Name = "LateStart", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime lateStart;

                [XmlElement(Name = "LateFinish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime lateFinish;

                // StartVariance and FinishVariance use the default BigInteger mapping, unlike
                // WorkVariance below, which is a BigDecimal read through Adapter2.
                [XmlElement(Name = "StartVariance")]
                protected internal BigInteger startVariance;

                [XmlElement(Name = "FinishVariance")]
                protected internal BigInteger finishVariance;

                // Values with the float schema type are read through Adapter2 into BigDecimal
                // rather than a binary float, so the field holds the decimal value the adapter
                // produces.
                [XmlElement(Name = "WorkVariance", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter2))]
                [XmlSchemaType(Name = "float")]
                protected internal BigDecimal workVariance;

                // The four slack values are plain BigIntegers with no adapter, so they may be
                // negative or null.
                [XmlElement(Name = "FreeSlack")]
                protected internal BigInteger freeSlack;

                [XmlElement(Name = "TotalSlack")]
                protected internal BigInteger totalSlack;

                [XmlElement(Name = "StartSlack")]
                protected internal BigInteger startSlack;

                [XmlElement(Name = "FinishSlack")]
                protected internal BigInteger finishSlack;

                [XmlElement(Name = "FixedCost", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter2))]
                [XmlSchemaType(Name = "float")]
                protected internal BigDecimal fixedCost;

                // Accrual text passes through Adapter25 into AccrueType.
                [XmlElement(Name = "FixedCostAccrual", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter25))]
                protected internal AccrueType fixedCostAccrual;

                // Typed as java.lang.Number, so the adapter chooses the concrete numeric class.
                // Each of the three percentage fields has its own adapter (Adapter26, Adapter27
                // and Adapter28), so changing one leaves the others untouched.
                [XmlElement(Name = "PercentComplete", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter26))]
                [XmlSchemaType(Name = "integer")]
                protected internal java.lang.Number percentComplete;

                [XmlElement(Name = "PercentWorkComplete", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter27))]
                [XmlSchemaType(Name = "integer")]
                protected internal java.lang.Number percentWorkComplete;

                // Cost fields without an adapter use the default BigDecimal mapping to xs:decimal,
                // unlike FixedCost, ACWP, CV, BCWS and BCWP, which go through Adapter2 with a
                // float schema type.
                [XmlElement(Name = "Cost")]
                protected internal BigDecimal cost;

                [XmlElement(Name = "OvertimeCost")]
                protected internal BigDecimal overtimeCost;

                // Work values, like Duration, stay strings after passing through Adapter3.
                [XmlElement(Name = "OvertimeWork")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string overtimeWork;

                [XmlElement(Name = "ActualStart", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime actualStart;

                [XmlElement(Name = "ActualFinish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime actualFinish;

                [XmlElement(Name = "ActualDuration")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string actualDuration;

                [XmlElement(Name = "ActualCost")]
                protected internal BigDecimal actualCost;

                [XmlElement(Name = "ActualOvertimeCost")]
                protected internal BigDecimal actualOvertimeCost;

                [XmlElement(Name = "ActualWork")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string actualWork;

                [XmlElement(Name = "ActualOvertimeWork")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string actualOvertimeWork;

                [XmlElement(Name = "RegularWork")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string regularWork;

                [XmlElement(Name = "RemainingDuration")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string remainingDuration;

                [XmlElement(Name = "RemainingCost")]
                protected internal BigDecimal remainingCost;

                [XmlElement(Name = "RemainingWork")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string remainingWork;

                [XmlElement(Name = "RemainingOvertimeCost")]
                protected internal BigDecimal remainingOvertimeCost;

                [XmlElement(Name = "RemainingOvertimeWork")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string remainingOvertimeWork;

                [XmlElement(Name = "ACWP", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter2))]
                [XmlSchemaType(Name = "float")]
                protected internal BigDecimal acwp;

                [XmlElement(Name = "CV", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter2))]
                [XmlSchemaType(Name = "float")]
                protected internal BigDecimal cv;

                // Kept as a raw integer code with no enum adapter, unlike Type and
                // FixedCostAccrual.
                [XmlElement(Name = "ConstraintType")]
                protected internal BigInteger constraintType;

                // Only a number; nothing in this class resolves it to a calendar.
                [XmlElement(Name = "CalendarUID")]
                protected internal BigInteger calendarUID;

                [XmlElement(Name = "ConstraintDate", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime constraintDate;

                [XmlElement(Name = "Deadline", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime deadline;

                [XmlElement(Name = "LevelAssignments", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean levelAssignments;

                [XmlElement(Name = "LevelingCanSplit", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean levelingCanSplit;

                // LevelingDelay and LevelingDelayFormat are two independent integers, in the same
                // way as Duration and DurationFormat.
                [XmlElement(Name = "LevelingDelay")]
                protected internal BigInteger levelingDelay;

                [XmlElement(Name = "LevelingDelayFormat")]
                protected internal BigInteger levelingDelayFormat;

                [XmlElement(Name = "PreLeveledStart", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime preLeveledStart;

                [XmlElement(Name = "PreLeveledFinish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime preLeveledFinish;

                // The three hyperlink parts are separate plain strings, and any of them may be set
                // without the others.
                [XmlElement(Name = "Hyperlink")]
                protected internal string hyperlink;

                [XmlElement(Name = "HyperlinkAddress")]
                protected internal string hyperlinkAddress;

                [XmlElement(Name = "HyperlinkSubAddress")]
                protected internal string hyperlinkSubAddress;

                [XmlElement(Name = "IgnoreResourceCalendar", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean ignoreResourceCalendar;

                // Notes text is stored as read, with the default string mapping.
                [XmlElement(Name = "Notes")]
                protected internal string notes;

                [XmlElement(Name = "HideBar", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean hideBar;

                [XmlElement(Name = "Rollup", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean rollup;

                [XmlElement(Name = "BCWS", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter2))]
                [XmlSchemaType(Name = "float")]
                protected internal BigDecimal bcws;

                [XmlElement(Name = "BCWP", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter2))]
                [XmlSchemaType(Name = "float")]
                protected internal BigDecimal bcwp;

                [XmlElement(Name = "PhysicalPercentComplete", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter28))]
                [XmlSchemaType(Name = "integer")]
                protected internal java.lang.Number physicalPercentComplete;

                // Another raw integer code; its meaning is not defined in this class.
                [XmlElement(Name = "EarnedValueMethod")]
                protected internal BigInteger earnedValueMethod;

                // A raw List with no element type named in the annotation. JAXB adds one item for
                // each repeated PredecessorLink element, in document order. When the document has
                // no such element, the field may be left null rather than holding an empty list.
                [XmlElement(Name = "PredecessorLink")]
                protected internal List predecessorLink;

                // The protected actual-work values share the string-through-Adapter3 mapping of
                // ActualWork and ActualOvertimeWork but are stored separately from them.
                [XmlElement(Name = "ActualWorkProtected")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string actualWorkProtected;

                [XmlElement(Name = "ActualOvertimeWorkProtected")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string actualOvertimeWorkProtected;

                // Like PredecessorLink, a raw List filled from repeated elements in document
                // order.
                [XmlElement(Name = "ExtendedAttribute")]
                protected internal List extendedAttribute;

                // Each Baseline element becomes one list item. Duplicates stay as separate items,
                // because a List does no merging.
                [XmlElement(Name = "Baseline")]
                protected internal List baseline;

                // Outline-code entries are collected the same way, one item per element, in
                // document order.
                [XmlElement(Name = "OutlineCode")]
                protected internal List outlineCode;

                [XmlElement(Name = "IsPublished", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter1))]
                [XmlSchemaType(Name = "boolean")]
                protected internal java.lang.Boolean isPublished;

                [XmlElement(Name = "StatusManager")]
                protected internal string statusManager;

                // Commitment dates use Adapter4 like the other dates, with CommitmentType below
                // held as a bare integer.
                [XmlElement(Name = "CommitmentStart", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime commitmentStart;

                [XmlElement(Name = "CommitmentFinish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime commitmentFinish;

                [XmlElement(Name = "CommitmentType")]
                protected internal BigInteger commitmentType;

                // StartText, FinishText and DurationText are kept verbatim and are not linked to
                // the Start, Finish and Duration fields.
                [XmlElement(Name = "StartText")]
                protected internal string startText;

                [XmlElement(Name = "FinishText")]
                protected internal string finishText;

                [XmlElement(Name = "DurationText")]
                protected internal string durationText;

                // The manual dates and ManualDuration use the same adapters as their scheduled
                // counterparts but are separate fields, so both sets may be present at once.
                [XmlElement(Name = "ManualStart", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime manualStart;

                [XmlElement(Name = "ManualFinish", Type = typeof(string))]
                [XmlJavaTypeAdapter(typeof(Adapter4))]
                [XmlSchemaType(Name = "dateTime")]
                protected internal LocalDateTime manualFinish;

                [XmlElement(Name = "ManualDuration")]
                [XmlJavaTypeAdapter(typeof(Adapter3))]
                [XmlSchemaType(Name = "duration")]
                protected internal string manualDuration;

                // Timephased entries form another raw List, one item per TimephasedData element.
                [XmlElement(Name = "TimephasedData")]
                protected internal List timephasedData;

                // The field's type is the same Project class that encloses Tasks, so the binding
                // is recursive, and a nested project is read by the same rules as the outer one.
                // Being last in PropOrder, it is written after every other task element.
                [XmlElement(Name = "Project")]
                protected internal Project project;
            }
        }
    }
}
