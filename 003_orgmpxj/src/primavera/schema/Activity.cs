/*
 * Maps an XML element of schema type ActivityType onto plain fields through Jakarta XML Binding;
 * this part of the class holds only data and no methods. Because field access is declared, the
 * binder reads and writes these fields directly. Each XmlElement name fixes the XML tag that feeds
 * a field, and adapters convert duration and date text. Nested schema types carry the larger
 * content, including two ActivitySpreadType objects that hold per-period figures.
 */
using IKVM.Runtime;
using jakarta.xml.bind;
using jakarta.xml.bind.annotation.adapters;
using java.lang;
using java.math;
using java.time;
using java.util;

namespace org.mpxj.primavera.schema
{
	[global::IKVM.Attributes.Signature("Ljava/lang/Object;")]
	[global::System.Serializable]
	[global::jakarta.xml.bind.annotation.XmlTypeAttribute(new object[] { "name", "ActivityType", "propOrder", new[] {"ID", "Baselines", "ActualDuration", "ActualFinishDate", "ActualReviewDate", "ActualStartDate", "ActualVerificationDate", "Features", "Steps", "Work", "Labor", "CodeAssignments", "Actuals", "PlannedValues", "Issues"} })]
	[global::jakarta.xml.bind.annotation.XmlAccessorTypeAttribute(new object[] { "value", "global::jakarta.xml.bind.annotation.XmlAccessType.FIELD" })]
	public partial class Activity : global::java.lang.Object
	{

		// The ID element text is kept as a String with no adapter, so its characters pass through
		// unchanged; if the element is absent, the field stays null.
		[global::IKVM.Attributes.Signature("Ljava/lang/String;")]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "ID" })]
		protected internal global::java.lang.String id;
		// Holds a nested BaselinesType object that is null when the Baselines element is missing,
		// so callers need a null check before reading into it.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Baselines" })]
		protected internal global::org.mpxj.primavera.schema.BaselinesType baselines;
		// The schema type is double while the field is an Integer, so Adapter2 converts the value
		// in both directions; a null field means the ActualDuration element was absent.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "ActualDuration", "type", "global::System.Object" })]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { "value", "global::org.mpxj.primavera.schema.Adapter2" })]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { "name", "double" })]
		protected internal global::java.lang.Integer actualDuration;
		// Adapter4 turns dateTime text into a LocalDateTime, which has no zone or offset. The same
		// adapter serves the other three actual dates below and the period bounds in
		// ActivitySpreadType.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "ActualFinishDate" })]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { "value", "global::org.mpxj.primavera.schema.Adapter4" })]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { "name", "dateTime" })]
		protected internal global::java.time.LocalDateTime actualFinishDate;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "ActualReviewDate" })]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { "value", "global::org.mpxj.primavera.schema.Adapter4" })]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { "name", "dateTime" })]
		protected internal global::java.time.LocalDateTime actualReviewDate;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "ActualStartDate" })]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { "value", "global::org.mpxj.primavera.schema.Adapter4" })]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { "name", "dateTime" })]
		protected internal global::java.time.LocalDateTime actualStartDate;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "ActualVerificationDate" })]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { "value", "global::org.mpxj.primavera.schema.Adapter4" })]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { "name", "dateTime" })]
		protected internal global::java.time.LocalDateTime actualVerificationDate;
		// Each array entry binds to its own Features element, in array order; Steps and Issues
		// below follow the same repeated-element pattern.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Features" })]
		[global::IKVM.Attributes.Signature("[Lorg/mpxj/primavera/schema/FeatureType;")]
		protected internal global::org.mpxj.primavera.schema.FeatureType[] features;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Steps" })]
		[global::IKVM.Attributes.Signature("[Lorg/mpxj/primavera/schema/StepType;")]
		protected internal global::org.mpxj.primavera.schema.StepType[] steps;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Work" })]
		protected internal global::org.mpxj.primavera.schema.WorkType work;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Labor" })]
		protected internal global::org.mpxj.primavera.schema.LaborType labor;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "CodeAssignments" })]
		protected internal global::org.mpxj.primavera.schema.CodeAssignmentsType codeAssignments;
		// Holds per-period actual figures and shares the ActivitySpreadType with plannedValues, so
		// any change to that type alters both the Actuals and PlannedValues elements.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Actuals" })]
		protected internal global::org.mpxj.primavera.schema.ActivitySpreadType actuals;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "PlannedValues" })]
		protected internal global::org.mpxj.primavera.schema.ActivitySpreadType plannedValues;
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { "name", "Issues" })]
		[global::IKVM.Attributes.Signature("[Lorg/mpxj/primavera/schema/IssueType;")]
		protected internal global::org.mpxj.primavera.schema.IssueType[] issues;
	}
}
