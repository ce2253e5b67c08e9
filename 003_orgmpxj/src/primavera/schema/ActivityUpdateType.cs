using System;

namespace org.mpxj.primavera.schema
{
	/// <summary>
	/// Java class for ActivityUpdateType complex type.
	/// 
	/// <para>
	/// The following schema fragment specifies the expected content contained within this class.
	/// 
	/// <pre>
	/// &lt;complexType name="ActivityUpdateType">
	///   &lt;complexContent>
	///     &lt;restriction base="{http://www.w3.org/2001/XMLSchema}anyType">
	///       &lt;sequence>
	///         &lt;element name="ActivityObjectId" type="{http://www.w3.org/2001/XMLSchema}int"/>
	///         &lt;element name="ActivityOwnerUserId" type="{http://www.w3.org/2001/XMLSchema}int" minOccurs="0"/>
	///         &lt;element name="ActivityType" minOccurs="0">
	///           &lt;simpleType>
	///             &lt;restriction base="{http://www.w3.org/2001/XMLSchema}string">
	///               &lt;enumeration value="Resource Dependent"/>
	///               &lt;enumeration value="Task Dependent"/>
	///               &lt;enumeration value="Level of Effort"/>
	///               &lt;enumeration value="Milestone"/>
	///             &lt;/restriction>
	///           &lt;/simpleType>
	///         &lt;/element>
	///         &lt;element name="AllData">
	///           &lt;simpleType>
	///             &lt;restriction base="{http://www.w3.org/2001/XMLSchema}string">
	///               &lt;enumeration value="Y"/>
	///               &lt;enumeration value="N"/>
	///             &lt;/restriction>
	///           &lt;/simpleType>
	///         &lt;/element>
	///         &lt;element name="ApprovalDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="ApprovalUserName" type="{http://www.w3.org/2001/XMLSchema}string" minOccurs="0"/>
	///         &lt;element name="ApprovalUserObjectId" type="{http://www.w3.org/2001/XMLSchema}int" minOccurs="0"/>
	///         &lt;element name="CalendarId" type="{http://www.w3.org/2001/XMLSchema}int" minOccurs="0"/>
	///         &lt;element name="ChangeSetObjectId" type="{http://www.w3.org/2001/XMLSchema}int"/>
	///         &lt;element name="CreateUser" type="{http://www.w3.org/2001/XMLSchema}string"/>
	///         &lt;element name="Date" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="HeldDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="LastApprovedDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="OffsetValue" type="{http://www.w3.org/2001/XMLSchema}string" minOccurs="0"/>
	///         &lt;element name="OverrideActualFinishDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="OverrideActualLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="OverrideActualNonLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="OverrideActualStartDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="OverrideConstraintDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="OverrideConstraintType" type="{http://www.w3.org/2001/XMLSchema}string" minOccurs="0"/>
	///         &lt;element name="OverrideExpectedFinishDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="OverridePercentComplete" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="OverrideRemainingDuration" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="OverrideRemainingLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="OverrideRemainingNonLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="OverrideResumeDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="OverrideSuspendDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="PendingActualFinishDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="PendingActualLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="PendingActualNonLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="PendingActualStartDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="PendingConstraintDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="PendingConstraintType" type="{http://www.w3.org/2001/XMLSchema}string" minOccurs="0"/>
	///         &lt;element name="PendingExpectedFinishDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="PendingPercentComplete" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="PendingRemainingDuration" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="PendingRemainingLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="PendingRemainingNonLaborUnits" type="{http://www.w3.org/2001/XMLSchema}double" minOccurs="0"/>
	///         &lt;element name="PendingResumeDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="PendingSuspendDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="ProjectObjectId" type="{http://www.w3.org/2001/XMLSchema}int"/>
	///         &lt;element name="RejectedBy" type="{http://www.w3.org/2001/XMLSchema}string" minOccurs="0"/>
	///         &lt;element name="RejectedDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="RequestUserObjectId" type="{http://www.w3.org/2001/XMLSchema}int" minOccurs="0"/>
	///         &lt;element name="ResubmittedBy" type="{http://www.w3.org/2001/XMLSchema}string" minOccurs="0"/>
	///         &lt;element name="ResubmittedDate" type="{http://www.w3.org/2001/XMLSchema}dateTime" minOccurs="0"/>
	///         &lt;element name="Status">
	///           &lt;simpleType>
	///             &lt;restriction base="{http://www.w3.org/2001/XMLSchema}string">
	///               &lt;enumeration value="Pending"/>
	///               &lt;enumeration value="Approved"/>
	///               &lt;enumeration value="Rejected"/>
	///             &lt;/restriction>
	///           &lt;/simpleType>
	///         &lt;/element>
	///       &lt;/sequence>
	///     &lt;/restriction>
	///   &lt;/complexContent>
	/// &lt;/complexType>
	/// </pre>
	/// 
	/// </para>
	/// 
	/// 
	/// </summary>
	[global::jakarta.xml.bind.annotation.XmlAccessorType(global::jakarta.xml.bind.annotation.XmlAccessType.FIELD)]
	[global::jakarta.xml.bind.annotation.XmlType(name = "ActivityUpdateType", propOrder = new string[] {"activityObjectId", "activityOwnerUserId", "activityType", "allData", "approvalDate", "approvalUserName", "approvalUserObjectId", "calendarId", "changeSetObjectId", "createUser", "date", "heldDate", "lastApprovedDate", "offsetValue", "overrideActualFinishDate", "overrideActualLaborUnits", "overrideActualNonLaborUnits", "overrideActualStartDate", "overrideConstraintDate", "overrideConstraintType", "overrideExpectedFinishDate", "overridePercentComplete", "overrideRemainingDuration", "overrideRemainingLaborUnits", "overrideRemainingNonLaborUnits", "overrideResumeDate", "overrideSuspendDate", "pendingActualFinishDate", "pendingActualLaborUnits", "pendingActualNonLaborUnits", "pendingActualStartDate", "pendingConstraintDate", "pendingConstraintType", "pendingExpectedFinishDate", "pendingPercentComplete", "pendingRemainingDuration", "pendingRemainingLaborUnits", "pendingRemainingNonLaborUnits", "pendingResumeDate", "pendingSuspendDate", "projectObjectId", "rejectedBy", "rejectedDate", "requestUserObjectId", "resubmittedBy", "resubmittedDate", "status"})]
	public class ActivityUpdateType : global::System.Object
	{

		// Field names here must match the propOrder entries exactly, because that list fixes the
		// element order on output and a renamed field breaks the binding.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ActivityObjectId")]
		protected internal global::java.lang.Integer activityObjectId;
		// With nillable set, a null value is written as an explicit nil element rather than being
		// left out.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ActivityOwnerUserId", nillable = true)]
		protected internal global::java.lang.Integer activityOwnerUserId;
		// The schema limits ActivityType to four fixed strings, but the field is a plain string
		// and the setter accepts any value, including null.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ActivityType")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string activityType;
		// AllData is required and limited to Y or N by the schema; the value passes through
		// Adapter1 in both directions and is not checked here.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "AllData")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string allData;
		// The element is declared as a string and converted by Adapter4, so the XML text and this
		// LocalDateTime differ in form; changing the adapter changes how dates are parsed and
		// written.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ApprovalDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime approvalDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ApprovalUserName")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string approvalUserName;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ApprovalUserObjectId", nillable = true)]
		protected internal global::java.lang.Integer approvalUserObjectId;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "CalendarId", nillable = true)]
		protected internal global::java.lang.Integer calendarId;
		// ChangeSetObjectId, CreateUser, ProjectObjectId and Status have no minOccurs of zero in
		// the schema, so a reader expecting valid documents will expect them present.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ChangeSetObjectId")]
		protected internal global::java.lang.Integer changeSetObjectId;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "CreateUser")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string createUser;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "Date", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime date;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "HeldDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime heldDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "LastApprovedDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime lastApprovedDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OffsetValue")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string offsetValue;
		// Override and Pending fields come in matching pairs of name and type, and propOrder lists
		// all Override elements before all Pending ones.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideActualFinishDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime overrideActualFinishDate;
		// Unit values are carried as strings in XML and turned into Double by Adapter3; a null
		// Double is written as a nil element because of nillable.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideActualLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double overrideActualLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideActualNonLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double overrideActualNonLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideActualStartDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime overrideActualStartDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideConstraintDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime overrideConstraintDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideConstraintType")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string overrideConstraintType;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideExpectedFinishDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime overrideExpectedFinishDate;
		// Only this Double field also carries an XmlSchemaType of double; the others of the same
		// kind rely on the adapter alone.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverridePercentComplete", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "double")]
		protected internal global::java.lang.Double overridePercentComplete;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideRemainingDuration", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double overrideRemainingDuration;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideRemainingLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double overrideRemainingLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideRemainingNonLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double overrideRemainingNonLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideResumeDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime overrideResumeDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "OverrideSuspendDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime overrideSuspendDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingActualFinishDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime pendingActualFinishDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingActualLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double pendingActualLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingActualNonLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double pendingActualNonLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingActualStartDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime pendingActualStartDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingConstraintDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime pendingConstraintDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingConstraintType")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string pendingConstraintType;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingExpectedFinishDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime pendingExpectedFinishDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingPercentComplete", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double pendingPercentComplete;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingRemainingDuration", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double pendingRemainingDuration;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingRemainingLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double pendingRemainingLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingRemainingNonLaborUnits", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double pendingRemainingNonLaborUnits;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingResumeDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime pendingResumeDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "PendingSuspendDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime pendingSuspendDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ProjectObjectId")]
		protected internal global::java.lang.Integer projectObjectId;
		// RejectedBy and ResubmittedBy have no nillable flag, so a null value leaves the element
		// out entirely instead of writing nil.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "RejectedBy")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string rejectedBy;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "RejectedDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime rejectedDate;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "RequestUserObjectId", nillable = true)]
		protected internal global::java.lang.Integer requestUserObjectId;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ResubmittedBy")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string resubmittedBy;
		[global::jakarta.xml.bind.annotation.XmlElement(name = "ResubmittedDate", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
		protected internal global::java.time.LocalDateTime resubmittedDate;
		// Status is limited by the schema to Pending, Approved or Rejected; the field takes any
		// string and is not cross-checked against the approval, rejection or resubmission fields.
		[global::jakarta.xml.bind.annotation.XmlElement(name = "Status")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string status;

		// Binding uses direct field access, so unmarshalling fills the fields without calling this
		// constructor's setters; a new instance starts with every property null.
		public ActivityUpdateType() : base()
		{
		}

		/// <summary>
		/// Gets the value of the activityObjectId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setActivityObjectId(Integer) </seealso>
		public virtual global::java.lang.Integer getActivityObjectId()
		{
			return activityObjectId;
		}

		/// <summary>
		/// Sets the value of the activityObjectId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getActivityObjectId() </seealso>
		public virtual void setActivityObjectId(global::java.lang.Integer value)
		{
			// Stores the given reference as is; null clears the property.
			activityObjectId = value;
		}

		/// <summary>
		/// Gets the value of the activityOwnerUserId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setActivityOwnerUserId(Integer) </seealso>
		public virtual global::java.lang.Integer getActivityOwnerUserId()
		{
			return activityOwnerUserId;
		}

		/// <summary>
		/// Sets the value of the activityOwnerUserId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getActivityOwnerUserId() </seealso>
		public virtual void setActivityOwnerUserId(global::java.lang.Integer value)
		{
			activityOwnerUserId = value;
		}

		/// <summary>
		/// Gets the value of the activityType property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setActivityType(String) </seealso>
		public virtual string getActivityType()
		{
			return activityType;
		}

		/// <summary>
		/// Sets the value of the activityType property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getActivityType() </seealso>
		public virtual void setActivityType(string value)
		{
			activityType = value;
		}

		/// <summary>
		/// Gets the value of the allData property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setAllData(String) </seealso>
		public virtual string getAllData()
		{
			return allData;
		}

		/// <summary>
		/// Sets the value of the allData property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getAllData() </seealso>
		public virtual void setAllData(string value)
		{
			allData = value;
		}

		/// <summary>
		/// Gets the value of the approvalDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setApprovalDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getApprovalDate()
		{
			return approvalDate;
		}

		/// <summary>
		/// Sets the value of the approvalDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getApprovalDate() </seealso>
		public virtual void setApprovalDate(global::java.time.LocalDateTime value)
		{
			approvalDate = value;
		}

		/// <summary>
		/// Gets the value of the approvalUserName property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setApprovalUserName(String) </seealso>
		public virtual string getApprovalUserName()
		{
			return approvalUserName;
		}

		/// <summary>
		/// Sets the value of the approvalUserName property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getApprovalUserName() </seealso>
		public virtual void setApprovalUserName(string value)
		{
			approvalUserName = value;
		}

		/// <summary>
		/// Gets the value of the approvalUserObjectId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setApprovalUserObjectId(Integer) </seealso>
		public virtual global::java.lang.Integer getApprovalUserObjectId()
		{
			return approvalUserObjectId;
		}

		/// <summary>
		/// Sets the value of the approvalUserObjectId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getApprovalUserObjectId() </seealso>
		public virtual void setApprovalUserObjectId(global::java.lang.Integer value)
		{
			approvalUserObjectId = value;
		}

		/// <summary>
		/// Gets the value of the calendarId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setCalendarId(Integer) </seealso>
		public virtual global::java.lang.Integer getCalendarId()
		{
			return calendarId;
		}

		/// <summary>
		/// Sets the value of the calendarId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getCalendarId() </seealso>
		public virtual void setCalendarId(global::java.lang.Integer value)
		{
			calendarId = value;
		}

		/// <summary>
		/// Gets the value of the changeSetObjectId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setChangeSetObjectId(Integer) </seealso>
		public virtual global::java.lang.Integer getChangeSetObjectId()
		{
			return changeSetObjectId;
		}

		/// <summary>
		/// Sets the value of the changeSetObjectId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getChangeSetObjectId() </seealso>
		public virtual void setChangeSetObjectId(global::java.lang.Integer value)
		{
			changeSetObjectId = value;
		}

		/// <summary>
		/// Gets the value of the createUser property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setCreateUser(String) </seealso>
		public virtual string getCreateUser()
		{
			return createUser;
		}

		/// <summary>
		/// Sets the value of the createUser property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getCreateUser() </seealso>
		public virtual void setCreateUser(string value)
		{
			createUser = value;
		}

		/// <summary>
		/// Gets the value of the date property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getDate()
		{
			return date;
		}

		/// <summary>
		/// Sets the value of the date property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getDate() </seealso>
		public virtual void setDate(global::java.time.LocalDateTime value)
		{
			date = value;
		}

		/// <summary>
		/// Gets the value of the heldDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setHeldDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getHeldDate()
		{
			return heldDate;
		}

		/// <summary>
		/// Sets the value of the heldDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getHeldDate() </seealso>
		public virtual void setHeldDate(global::java.time.LocalDateTime value)
		{
			heldDate = value;
		}

		/// <summary>
		/// Gets the value of the lastApprovedDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setLastApprovedDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getLastApprovedDate()
		{
			return lastApprovedDate;
		}

		/// <summary>
		/// Sets the value of the lastApprovedDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getLastApprovedDate() </seealso>
		public virtual void setLastApprovedDate(global::java.time.LocalDateTime value)
		{
			lastApprovedDate = value;
		}

		/// <summary>
		/// Gets the value of the offsetValue property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setOffsetValue(String) </seealso>
		public virtual string getOffsetValue()
		{
			return offsetValue;
		}

		/// <summary>
		/// Sets the value of the offsetValue property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getOffsetValue() </seealso>
		public virtual void setOffsetValue(string value)
		{
			offsetValue = value;
		}

		/// <summary>
		/// Gets the value of the overrideActualFinishDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setOverrideActualFinishDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getOverrideActualFinishDate()
		{
			return overrideActualFinishDate;
		}

		/// <summary>
		/// Sets the value of the overrideActualFinishDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getOverrideActualFinishDate() </seealso>
		public virtual void setOverrideActualFinishDate(global::java.time.LocalDateTime value)
		{
			overrideActualFinishDate = value;
		}

		/// <summary>
		/// Gets the value of the overrideActualLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setOverrideActualLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getOverrideActualLaborUnits()
		{
			return overrideActualLaborUnits;
		}

		/// <summary>
		/// Sets the value of the overrideActualLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getOverrideActualLaborUnits() </seealso>
		public virtual void setOverrideActualLaborUnits(global::java.lang.Double value)
		{
			overrideActualLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the overrideActualNonLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setOverrideActualNonLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getOverrideActualNonLaborUnits()
		{
			return overrideActualNonLaborUnits;
		}

		/// <summary>
		/// Sets the value of the overrideActualNonLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getOverrideActualNonLaborUnits() </seealso>
		public virtual void setOverrideActualNonLaborUnits(global::java.lang.Double value)
		{
			overrideActualNonLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the overrideActualStartDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setOverrideActualStartDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getOverrideActualStartDate()
		{
			return overrideActualStartDate;
		}

		/// <summary>
		/// Sets the value of the overrideActualStartDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getOverrideActualStartDate() </seealso>
		public virtual void setOverrideActualStartDate(global::java.time.LocalDateTime value)
		{
			overrideActualStartDate = value;
		}

		/// <summary>
		/// Gets the value of the overrideConstraintDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setOverrideConstraintDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getOverrideConstraintDate()
		{
			return overrideConstraintDate;
		}

		/// <summary>
		/// Sets the value of the overrideConstraintDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getOverrideConstraintDate() </seealso>
		public virtual void setOverrideConstraintDate(global::java.time.LocalDateTime value)
		{
			overrideConstraintDate = value;
		}

		/// <summary>
		/// Gets the value of the overrideConstraintType property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setOverrideConstraintType(String) </seealso>
		public virtual string getOverrideConstraintType()
		{
			return overrideConstraintType;
		}

		/// <summary>
		/// Sets the value of the overrideConstraintType property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getOverrideConstraintType() </seealso>
		public virtual void setOverrideConstraintType(string value)
		{
			overrideConstraintType = value;
		}

		/// <summary>
		/// Gets the value of the overrideExpectedFinishDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setOverrideExpectedFinishDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getOverrideExpectedFinishDate()
		{
			return overrideExpectedFinishDate;
		}

		/// <summary>
		/// Sets the value of the overrideExpectedFinishDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getOverrideExpectedFinishDate() </seealso>
		public virtual void setOverrideExpectedFinishDate(global::java.time.LocalDateTime value)
		{
			overrideExpectedFinishDate = value;
		}

		/// <summary>
		/// Gets the value of the overridePercentComplete property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setOverridePercentComplete(Double) </seealso>
		public virtual global::java.lang.Double getOverridePercentComplete()
		{
			return overridePercentComplete;
		}

		/// <summary>
		/// Sets the value of the overridePercentComplete property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getOverridePercentComplete() </seealso>
		public virtual void setOverridePercentComplete(global::java.lang.Double value)
		{
			overridePercentComplete = value;
		}

		/// <summary>
		/// Gets the value of the overrideRemainingDuration property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setOverrideRemainingDuration(Double) </seealso>
		public virtual global::java.lang.Double getOverrideRemainingDuration()
		{
			return overrideRemainingDuration;
		}

		/// <summary>
		/// Sets the value of the overrideRemainingDuration property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getOverrideRemainingDuration() </seealso>
		public virtual void setOverrideRemainingDuration(global::java.lang.Double value)
		{
			overrideRemainingDuration = value;
		}

		/// <summary>
		/// Gets the value of the overrideRemainingLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setOverrideRemainingLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getOverrideRemainingLaborUnits()
		{
			return overrideRemainingLaborUnits;
		}

		/// <summary>
		/// Sets the value of the overrideRemainingLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getOverrideRemainingLaborUnits() </seealso>
		public virtual void setOverrideRemainingLaborUnits(global::java.lang.Double value)
		{
			overrideRemainingLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the overrideRemainingNonLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setOverrideRemainingNonLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getOverrideRemainingNonLaborUnits()
		{
			return overrideRemainingNonLaborUnits;
		}

		/// <summary>
		/// Sets the value of the overrideRemainingNonLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getOverrideRemainingNonLaborUnits() </seealso>
		public virtual void setOverrideRemainingNonLaborUnits(global::java.lang.Double value)
		{
			overrideRemainingNonLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the overrideResumeDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setOverrideResumeDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getOverrideResumeDate()
		{
			return overrideResumeDate;
		}

		/// <summary>
		/// Sets the value of the overrideResumeDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getOverrideResumeDate() </seealso>
		public virtual void setOverrideResumeDate(global::java.time.LocalDateTime value)
		{
			overrideResumeDate = value;
		}

		/// <summary>
		/// Gets the value of the overrideSuspendDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setOverrideSuspendDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getOverrideSuspendDate()
		{
			return overrideSuspendDate;
		}

		/// <summary>
		/// Sets the value of the overrideSuspendDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getOverrideSuspendDate() </seealso>
		public virtual void setOverrideSuspendDate(global::java.time.LocalDateTime value)
		{
			overrideSuspendDate = value;
		}

		/// <summary>
		/// Gets the value of the pendingActualFinishDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setPendingActualFinishDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getPendingActualFinishDate()
		{
			return pendingActualFinishDate;
		}

		/// <summary>
		/// Sets the value of the pendingActualFinishDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getPendingActualFinishDate() </seealso>
		public virtual void setPendingActualFinishDate(global::java.time.LocalDateTime value)
		{
			pendingActualFinishDate = value;
		}

		/// <summary>
		/// Gets the value of the pendingActualLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setPendingActualLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getPendingActualLaborUnits()
		{
			return pendingActualLaborUnits;
		}

		/// <summary>
		/// Sets the value of the pendingActualLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getPendingActualLaborUnits() </seealso>
		public virtual void setPendingActualLaborUnits(global::java.lang.Double value)
		{
			pendingActualLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the pendingActualNonLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setPendingActualNonLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getPendingActualNonLaborUnits()
		{
			return pendingActualNonLaborUnits;
		}

		/// <summary>
		/// Sets the value of the pendingActualNonLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getPendingActualNonLaborUnits() </seealso>
		public virtual void setPendingActualNonLaborUnits(global::java.lang.Double value)
		{
			pendingActualNonLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the pendingActualStartDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setPendingActualStartDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getPendingActualStartDate()
		{
			return pendingActualStartDate;
		}

		/// <summary>
		/// Sets the value of the pendingActualStartDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getPendingActualStartDate() </seealso>
		public virtual void setPendingActualStartDate(global::java.time.LocalDateTime value)
		{
			pendingActualStartDate = value;
		}

		/// <summary>
		/// Gets the value of the pendingConstraintDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setPendingConstraintDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getPendingConstraintDate()
		{
			return pendingConstraintDate;
		}

		/// <summary>
		/// Sets the value of the pendingConstraintDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getPendingConstraintDate() </seealso>
		public virtual void setPendingConstraintDate(global::java.time.LocalDateTime value)
		{
			pendingConstraintDate = value;
		}

		/// <summary>
		/// Gets the value of the pendingConstraintType property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setPendingConstraintType(String) </seealso>
		public virtual string getPendingConstraintType()
		{
			return pendingConstraintType;
		}

		/// <summary>
		/// Sets the value of the pendingConstraintType property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getPendingConstraintType() </seealso>
		public virtual void setPendingConstraintType(string value)
		{
			pendingConstraintType = value;
		}

		/// <summary>
		/// Gets the value of the pendingExpectedFinishDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setPendingExpectedFinishDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getPendingExpectedFinishDate()
		{
			return pendingExpectedFinishDate;
		}

		/// <summary>
		/// Sets the value of the pendingExpectedFinishDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getPendingExpectedFinishDate() </seealso>
		public virtual void setPendingExpectedFinishDate(global::java.time.LocalDateTime value)
		{
			pendingExpectedFinishDate = value;
		}

		/// <summary>
		/// Gets the value of the pendingPercentComplete property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setPendingPercentComplete(Double) </seealso>
		public virtual global::java.lang.Double getPendingPercentComplete()
		{
			return pendingPercentComplete;
		}

		/// <summary>
		/// Sets the value of the pendingPercentComplete property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getPendingPercentComplete() </seealso>
		public virtual void setPendingPercentComplete(global::java.lang.Double value)
		{
			pendingPercentComplete = value;
		}

		/// <summary>
		/// Gets the value of the pendingRemainingDuration property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setPendingRemainingDuration(Double) </seealso>
		public virtual global::java.lang.Double getPendingRemainingDuration()
		{
			return pendingRemainingDuration;
		}

		/// <summary>
		/// Sets the value of the pendingRemainingDuration property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getPendingRemainingDuration() </seealso>
		public virtual void setPendingRemainingDuration(global::java.lang.Double value)
		{
			pendingRemainingDuration = value;
		}

		/// <summary>
		/// Gets the value of the pendingRemainingLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setPendingRemainingLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getPendingRemainingLaborUnits()
		{
			return pendingRemainingLaborUnits;
		}

		/// <summary>
		/// Sets the value of the pendingRemainingLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getPendingRemainingLaborUnits() </seealso>
		public virtual void setPendingRemainingLaborUnits(global::java.lang.Double value)
		{
			pendingRemainingLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the pendingRemainingNonLaborUnits property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Double"/> </returns>
		/// <seealso cref= #setPendingRemainingNonLaborUnits(Double) </seealso>
		public virtual global::java.lang.Double getPendingRemainingNonLaborUnits()
		{
			return pendingRemainingNonLaborUnits;
		}

		/// <summary>
		/// Sets the value of the pendingRemainingNonLaborUnits property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Double"/> </param>
		/// <seealso cref= #getPendingRemainingNonLaborUnits() </seealso>
		public virtual void setPendingRemainingNonLaborUnits(global::java.lang.Double value)
		{
			pendingRemainingNonLaborUnits = value;
		}

		/// <summary>
		/// Gets the value of the pendingResumeDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setPendingResumeDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getPendingResumeDate()
		{
			return pendingResumeDate;
		}

		/// <summary>
		/// Sets the value of the pendingResumeDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getPendingResumeDate() </seealso>
		public virtual void setPendingResumeDate(global::java.time.LocalDateTime value)
		{
			pendingResumeDate = value;
		}

		/// <summary>
		/// Gets the value of the pendingSuspendDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setPendingSuspendDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getPendingSuspendDate()
		{
			return pendingSuspendDate;
		}

		/// <summary>
		/// Sets the value of the pendingSuspendDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getPendingSuspendDate() </seealso>
		public virtual void setPendingSuspendDate(global::java.time.LocalDateTime value)
		{
			pendingSuspendDate = value;
		}

		/// <summary>
		/// Gets the value of the projectObjectId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setProjectObjectId(Integer) </seealso>
		public virtual global::java.lang.Integer getProjectObjectId()
		{
			return projectObjectId;
		}

		/// <summary>
		/// Sets the value of the projectObjectId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getProjectObjectId() </seealso>
		public virtual void setProjectObjectId(global::java.lang.Integer value)
		{
			projectObjectId = value;
		}

		/// <summary>
		/// Gets the value of the rejectedBy property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setRejectedBy(String) </seealso>
		public virtual string getRejectedBy()
		{
			return rejectedBy;
		}

		/// <summary>
		/// Sets the value of the rejectedBy property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getRejectedBy() </seealso>
		public virtual void setRejectedBy(string value)
		{
			rejectedBy = value;
		}

		/// <summary>
		/// Gets the value of the rejectedDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setRejectedDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getRejectedDate()
		{
			return rejectedDate;
		}

		/// <summary>
		/// Sets the value of the rejectedDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getRejectedDate() </seealso>
		public virtual void setRejectedDate(global::java.time.LocalDateTime value)
		{
			rejectedDate = value;
		}

		/// <summary>
		/// Gets the value of the requestUserObjectId property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="Integer"/> </returns>
		/// <seealso cref= #setRequestUserObjectId(Integer) </seealso>
		public virtual global::java.lang.Integer getRequestUserObjectId()
		{
			return requestUserObjectId;
		}

		/// <summary>
		/// Sets the value of the requestUserObjectId property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="Integer"/> </param>
		/// <seealso cref= #getRequestUserObjectId() </seealso>
		public virtual void setRequestUserObjectId(global::java.lang.Integer value)
		{
			requestUserObjectId = value;
		}

		/// <summary>
		/// Gets the value of the resubmittedBy property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setResubmittedBy(String) </seealso>
		public virtual string getResubmittedBy()
		{
			return resubmittedBy;
		}

		/// <summary>
		/// Sets the value of the resubmittedBy property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getResubmittedBy() </seealso>
		public virtual void setResubmittedBy(string value)
		{
			resubmittedBy = value;
		}

		/// <summary>
		/// Gets the value of the resubmittedDate property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="LocalDateTime"/> </returns>
		/// <seealso cref= #setResubmittedDate(LocalDateTime) </seealso>
		public virtual global::java.time.LocalDateTime getResubmittedDate()
		{
			return resubmittedDate;
		}

		/// <summary>
		/// Sets the value of the resubmittedDate property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="LocalDateTime"/> </param>
		/// <seealso cref= #getResubmittedDate() </seealso>
		public virtual void setResubmittedDate(global::java.time.LocalDateTime value)
		{
			resubmittedDate = value;
		}

		/// <summary>
		/// Gets the value of the status property.
		/// </summary>
		/// <returns>
		///     possible object is
		///     <seealso cref="String"/> </returns>
		/// <seealso cref= #setStatus(String) </seealso>
		public virtual string getStatus()
		{
			return status;
		}

		/// <summary>
		/// Sets the value of the status property.
		/// </summary>
		/// <param name="value">
		///     allowed object is
		///     <seealso cref="String"/> </param>
		/// <seealso cref= #getStatus() </seealso>
		public virtual void setStatus(string value)
		{
			// No validation against the enumeration; whatever string is set is what gets written.
			status = value;
		}
	}
}
