/*
 * Holds one set of schedule-check settings as a plain data object that Jakarta XML Binding maps to
 * and from XML. Because the access type is FIELD, the binder reads and writes the protected fields
 * directly by element name, in the propOrder sequence, so the getter and setter pairs serve only
 * other code and do no conversion or checking. Boolean and double values travel through XML as
 * strings and are turned into boxed values by the adapter named on each field, while integer
 * fields bind without an adapter. Every field starts as null, and null stands for an element that
 * was absent or nil, so readers must test before unboxing.
 */
using System;
using IKVM.Attributes;
using IKVM.Runtime;

#pragma warning disable CS0219, CS1591, CS1718

namespace org.mpxj.primavera.schema
{
	// access flags 0x21
	[global::jakarta.xml.bind.annotation.XmlAccessorTypeAttribute(global::jakarta.xml.bind.annotation.XmlAccessType.__Enum.FIELD)]
	[global::jakarta.xml.bind.annotation.XmlTypeAttribute(name = @"ScheduleCheckOptionType", propOrder = new string[]{"beiTripwireTarget", "checkBEITripwire", "checkDanglingFinish", "checkDanglingStart", "checkHardConstraints", "checkInvalidProgress", "checkLags", "checkLargeDurations", "checkLargeFloat", "checkLateActivities", "checkLogic", "checkLongLags", "checkNegativeFloat", "checkNegativeLags", "checkRelationShips", "checkResources", "checkSoftConstraints", "danglingFinishTarget", "danglingStartTarget", "hardConstraintTarget", "lagsTarget", "largeDurationCriteria", "largeDurationTarget", "largeFloatCriteria", "largeFloatTarget", "lateActivitiesTarget", "logicTarget", "longLagsCriteria", "longLagsTarget", "negativeFloatTarget", "negativeLagsTarget", "progressDateTarget", "projPropTypeInt", "projectObjectId", "propValue", "relationshipTarget", "resourcesTarget", "scheduleCheckData", "scheduleCheckOptionsId", "softConstraintTarget"})]
	public class ScheduleCheckOptionType : global::java.lang.Object
	{
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"BEITripwireTarget", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter3))]
		protected internal global::java.lang.Double beiTripwireTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckBEITripwire", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkBEITripwire;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckDanglingFinish", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkDanglingFinish;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckDanglingStart", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkDanglingStart;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckHardConstraints", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkHardConstraints;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckInvalidProgress", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkInvalidProgress;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckLags", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkLags;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckLargeDurations", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkLargeDurations;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckLargeFloat", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkLargeFloat;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckLateActivities", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkLateActivities;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckLogic", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkLogic;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckLongLags", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkLongLags;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckNegativeFloat", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkNegativeFloat;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckNegativeLags", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkNegativeLags;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckRelationShips", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkRelationShips;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckResources", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkResources;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"CheckSoftConstraints", type = typeof(string), nillable = true)]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter2))]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name = @"boolean")]
		protected internal global::java.lang.Boolean checkSoftConstraints;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"DanglingFinishTarget", nillable = true)]
		protected internal global::java.lang.Integer danglingFinishTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"DanglingStartTarget", nillable = true)]
		protected internal global::java.lang.Integer danglingStartTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"HardConstraintTarget", nillable = true)]
		protected internal global::java.lang.Integer hardConstraintTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LagsTarget", nillable = true)]
		protected internal global::java.lang.Integer lagsTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LargeDurationCriteria", nillable = true)]
		protected internal global::java.lang.Integer largeDurationCriteria;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LargeDurationTarget", nillable = true)]
		protected internal global::java.lang.Integer largeDurationTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LargeFloatCriteria", nillable = true)]
		protected internal global::java.lang.Integer largeFloatCriteria;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LargeFloatTarget", nillable = true)]
		protected internal global::java.lang.Integer largeFloatTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LateActivitiesTarget", nillable = true)]
		protected internal global::java.lang.Integer lateActivitiesTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LogicTarget", nillable = true)]
		protected internal global::java.lang.Integer logicTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LongLagsCriteria", nillable = true)]
		protected internal global::java.lang.Integer longLagsCriteria;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"LongLagsTarget", nillable = true)]
		protected internal global::java.lang.Integer longLagsTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"NegativeFloatTarget", nillable = true)]
		protected internal global::java.lang.Integer negativeFloatTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"NegativeLagsTarget", nillable = true)]
		protected internal global::java.lang.Integer negativeLagsTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"ProgressDateTarget", nillable = true)]
		protected internal global::java.lang.Integer progressDateTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"ProjPropTypeInt", nillable = true)]
		protected internal global::java.lang.Integer projPropTypeInt;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"ProjectObjectId")]
		protected internal global::java.lang.Integer projectObjectId;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"PropValue")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string propValue;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"RelationshipTarget", nillable = true)]
		protected internal global::java.lang.Integer relationshipTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"ResourcesTarget", nillable = true)]
		protected internal global::java.lang.Integer resourcesTarget;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"ScheduleCheckData")]
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		protected internal string scheduleCheckData;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"ScheduleCheckOptionsId")]
		protected internal global::java.lang.Integer scheduleCheckOptionsId;
		
		// field flags 0x4
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name = @"SoftConstraintTarget", nillable = true)]
		protected internal global::java.lang.Integer softConstraintTarget;
		
		// method flags 0x1
		[LineNumberTable(250)]
		public ScheduleCheckOptionType()
		{
		}
		
		// method flags 0x1
		[LineNumberTable(304)]
		public virtual global::java.lang.Double getBEITripwireTarget()
		{
			// Returns the boxed double as stored. The field's adapter already converted the text
			// to a number while reading XML, so nothing is parsed or rounded here, and null comes
			// back when the element was absent or nil.
			return this.beiTripwireTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 63, 98, 104 })]
		public virtual void setBEITripwireTarget(global::java.lang.Double value)
		{
			// Stores the reference with no range or null checks. Because the element is declared
			// nillable, a null here can be written out as a nil BEITripwireTarget element instead
			// of a number.
			this.beiTripwireTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(330)]
		public virtual global::java.lang.Boolean isCheckBEITripwire()
		{
			// The result is a java.lang.Boolean with three states: true, false, and null for
			// absent or nil. Calling booleanValue on it without a null test fails in the null
			// case.
			return this.checkBEITripwire;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 57, 162, 104 })]
		public virtual void setCheckBEITripwire(global::java.lang.Boolean value)
		{
			// Passing null resets the flag to unset rather than to false; nothing in this class
			// maps null to a default.
			this.checkBEITripwire = value;
		}
		
		// method flags 0x1
		[LineNumberTable(356)]
		public virtual global::java.lang.Boolean isCheckDanglingFinish()
		{
			// Flags and their target fields are independent here. Reading this flag does not
			// consult DanglingFinishTarget, and changing one never alters the other.
			return this.checkDanglingFinish;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 50, 98, 104 })]
		public virtual void setCheckDanglingFinish(global::java.lang.Boolean value)
		{
			// The binder writes the field directly during unmarshalling and never calls this
			// setter, so checks added here would not apply to values read from XML.
			this.checkDanglingFinish = value;
		}
		
		// method flags 0x1
		[LineNumberTable(382)]
		public virtual global::java.lang.Boolean isCheckDanglingStart()
		{
			// Hands back the same Boolean reference the field holds. Boolean is immutable, so a
			// caller cannot change this object's state through the returned value.
			return this.checkDanglingStart;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 44, 162, 104 })]
		public virtual void setCheckDanglingStart(global::java.lang.Boolean value)
		{
			// Any Boolean is accepted, null included. The string form that appears in XML is
			// produced later by the field's adapter, not by this method.
			this.checkDanglingStart = value;
		}
		
		// method flags 0x1
		[LineNumberTable(408)]
		public virtual global::java.lang.Boolean isCheckHardConstraints()
		{
			// Null means the source carried no CheckHardConstraints value or carried it as nil;
			// the two cases cannot be told apart once read.
			return this.checkHardConstraints;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 37, 98, 104 })]
		public virtual void setCheckHardConstraints(global::java.lang.Boolean value)
		{
			// Only the field changes, and no event or dirty marker is raised, so the object must
			// be marshalled again for the new value to appear in XML.
			this.checkHardConstraints = value;
		}
		
		// method flags 0x1
		[LineNumberTable(434)]
		public virtual global::java.lang.Boolean isCheckInvalidProgress()
		{
			// Plain read of the invalid-progress flag, with the same null rule as the other
			// Boolean getters.
			return this.checkInvalidProgress;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 31, 162, 104 })]
		public virtual void setCheckInvalidProgress(global::java.lang.Boolean value)
		{
			// The order of setter calls has no effect on output. CheckInvalidProgress is always
			// marshalled in its propOrder slot, after CheckHardConstraints and before CheckLags.
			this.checkInvalidProgress = value;
		}
		
		// method flags 0x1
		[LineNumberTable(460)]
		public virtual global::java.lang.Boolean isCheckLags()
		{
			// Returns the lag flag. LagsTarget is stored separately and keeps its own value
			// whatever this returns.
			return this.checkLags;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 24, 98, 104 })]
		public virtual void setCheckLags(global::java.lang.Boolean value)
		{
			// Example: after setCheckLags(TRUE) and setLagsTarget(Integer.valueOf(5)), in either
			// order, marshalling emits CheckLags before LagsTarget, because propOrder, not call
			// order, fixes the sequence.
			this.checkLags = value;
		}
		
		// method flags 0x1
		[LineNumberTable(486)]
		public virtual global::java.lang.Boolean isCheckLargeDurations()
		{
			// Reads the large-duration flag. LargeDurationCriteria and LargeDurationTarget are
			// separate fields and are neither checked nor used here.
			return this.checkLargeDurations;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 18, 162, 104 })]
		public virtual void setCheckLargeDurations(global::java.lang.Boolean value)
		{
			// Stores the value with no side effects on the two large-duration integer fields.
			this.checkLargeDurations = value;
		}
		
		// method flags 0x1
		[LineNumberTable(512)]
		public virtual global::java.lang.Boolean isCheckLargeFloat()
		{
			// Returns the large-float flag as stored, or null when unset.
			return this.checkLargeFloat;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 11, 98, 104 })]
		public virtual void setCheckLargeFloat(global::java.lang.Boolean value)
		{
			// Replaces whatever value was there; earlier values are not kept.
			this.checkLargeFloat = value;
		}
		
		// method flags 0x1
		[LineNumberTable(538)]
		public virtual global::java.lang.Boolean isCheckLateActivities()
		{
			// Reads the late-activities flag, with the usual three-state Boolean result.
			return this.checkLateActivities;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 159, 5, 162, 104 })]
		public virtual void setCheckLateActivities(global::java.lang.Boolean value)
		{
			// The parameter is boxed, so callers with a plain bool must box it first; null is the
			// way to mark the flag unset.
			this.checkLateActivities = value;
		}
		
		// method flags 0x1
		[LineNumberTable(564)]
		public virtual global::java.lang.Boolean isCheckLogic()
		{
			// Returns the logic flag. getLogicTarget reads a different field and is not affected
			// by this value.
			return this.checkLogic;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 254, 98, 104 })]
		public virtual void setCheckLogic(global::java.lang.Boolean value)
		{
			// Stores the reference unchanged. No combination with LogicTarget is validated
			// anywhere in this class.
			this.checkLogic = value;
		}
		
		// method flags 0x1
		[LineNumberTable(590)]
		public virtual global::java.lang.Boolean isCheckLongLags()
		{
			// Reads the long-lags flag, which is null when the element was absent.
			return this.checkLongLags;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 248, 162, 104 })]
		public virtual void setCheckLongLags(global::java.lang.Boolean value)
		{
			// Setting this does not touch LongLagsCriteria or LongLagsTarget; each must be set on
			// its own.
			this.checkLongLags = value;
		}
		
		// method flags 0x1
		[LineNumberTable(616)]
		public virtual global::java.lang.Boolean isCheckNegativeFloat()
		{
			// Returns the negative-float flag. NegativeFloatTarget is held in its own field.
			return this.checkNegativeFloat;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 241, 98, 104 })]
		public virtual void setCheckNegativeFloat(global::java.lang.Boolean value)
		{
			// Overwrites the stored flag, and a later marshal uses whatever was set last.
			this.checkNegativeFloat = value;
		}
		
		// method flags 0x1
		[LineNumberTable(642)]
		public virtual global::java.lang.Boolean isCheckNegativeLags()
		{
			// Reads the negative-lags flag, with the same null handling as the other check flags.
			return this.checkNegativeLags;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 235, 162, 104 })]
		public virtual void setCheckNegativeLags(global::java.lang.Boolean value)
		{
			// Stores the flag as given, null included.
			this.checkNegativeLags = value;
		}
		
		// method flags 0x1
		[LineNumberTable(668)]
		public virtual global::java.lang.Boolean isCheckRelationShips()
		{
			// The name keeps the capital S of the CheckRelationShips element, while the separate
			// RelationshipTarget field uses a lower-case s. Lookups by element name must match
			// each spelling exactly.
			return this.checkRelationShips;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 228, 98, 104 })]
		public virtual void setCheckRelationShips(global::java.lang.Boolean value)
		{
			// Only the flag changes; RelationshipTarget is untouched.
			this.checkRelationShips = value;
		}
		
		// method flags 0x1
		[LineNumberTable(694)]
		public virtual global::java.lang.Boolean isCheckResources()
		{
			// Reads the resources flag, which is null when no CheckResources value was present.
			return this.checkResources;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 222, 162, 104 })]
		public virtual void setCheckResources(global::java.lang.Boolean value)
		{
			// Stores the flag; ResourcesTarget stays as it was.
			this.checkResources = value;
		}
		
		// method flags 0x1
		[LineNumberTable(720)]
		public virtual global::java.lang.Boolean isCheckSoftConstraints()
		{
			// Returns the soft-constraint flag. SoftConstraintTarget is a separate field and comes
			// last in propOrder.
			return this.checkSoftConstraints;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 215, 98, 104 })]
		public virtual void setCheckSoftConstraints(global::java.lang.Boolean value)
		{
			// Like every Boolean setter here, this takes java.lang.Boolean, so null stays distinct
			// from false.
			this.checkSoftConstraints = value;
		}
		
		// method flags 0x1
		[LineNumberTable(746)]
		public virtual global::java.lang.Integer getDanglingFinishTarget()
		{
			// Integer fields bind without an adapter, so the binder itself converts between XML
			// text and Integer. The getter returns that Integer, or null.
			return this.danglingFinishTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 209, 162, 104 })]
		public virtual void setDanglingFinishTarget(global::java.lang.Integer value)
		{
			// Zero and null differ. Integer.valueOf(0) marshals as 0, while null leaves the value
			// unset.
			this.danglingFinishTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(772)]
		public virtual global::java.lang.Integer getDanglingStartTarget()
		{
			// Returns the DanglingStartTarget value as stored, or null.
			return this.danglingStartTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 202, 98, 104 })]
		public virtual void setDanglingStartTarget(global::java.lang.Integer value)
		{
			// Accepts any Integer, negative ones included; no range check is made.
			this.danglingStartTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(798)]
		public virtual global::java.lang.Integer getHardConstraintTarget()
		{
			// Returns the hard-constraint target. The matching flag is read through
			// isCheckHardConstraints, and the two are not compared here.
			return this.hardConstraintTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 196, 162, 104 })]
		public virtual void setHardConstraintTarget(global::java.lang.Integer value)
		{
			// Stores the value unchanged.
			this.hardConstraintTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(824)]
		public virtual global::java.lang.Integer getLagsTarget()
		{
			// Returns the LagsTarget integer, or null.
			return this.lagsTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 189, 98, 104 })]
		public virtual void setLagsTarget(global::java.lang.Integer value)
		{
			// Stores the reference; unboxing happens only where a caller reads it as a number.
			this.lagsTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(850)]
		public virtual global::java.lang.Integer getLargeDurationCriteria()
		{
			// In propOrder, the LargeDurationCriteria element is written just before
			// LargeDurationTarget.
			return this.largeDurationCriteria;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 183, 162, 104 })]
		public virtual void setLargeDurationCriteria(global::java.lang.Integer value)
		{
			// Stores the criterion; LargeDurationTarget is set separately.
			this.largeDurationCriteria = value;
		}
		
		// method flags 0x1
		[LineNumberTable(876)]
		public virtual global::java.lang.Integer getLargeDurationTarget()
		{
			// Returns the target value, which is null if it was never set or was read as nil.
			return this.largeDurationTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 176, 98, 104 })]
		public virtual void setLargeDurationTarget(global::java.lang.Integer value)
		{
			// Stores the target reference without comparing it to LargeDurationCriteria.
			this.largeDurationTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(902)]
		public virtual global::java.lang.Integer getLargeFloatCriteria()
		{
			// Returns LargeFloatCriteria as stored; the class does no arithmetic with it.
			return this.largeFloatCriteria;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 170, 162, 104 })]
		public virtual void setLargeFloatCriteria(global::java.lang.Integer value)
		{
			// Stores the criterion with no range check.
			this.largeFloatCriteria = value;
		}
		
		// method flags 0x1
		[LineNumberTable(928)]
		public virtual global::java.lang.Integer getLargeFloatTarget()
		{
			// Returns LargeFloatTarget, or null.
			return this.largeFloatTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 163, 98, 104 })]
		public virtual void setLargeFloatTarget(global::java.lang.Integer value)
		{
			// Stores the target, and a later call replaces it.
			this.largeFloatTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(954)]
		public virtual global::java.lang.Integer getLateActivitiesTarget()
		{
			// Returns the late-activities target as the binder or a setter left it.
			return this.lateActivitiesTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 157, 162, 104 })]
		public virtual void setLateActivitiesTarget(global::java.lang.Integer value)
		{
			// Stores the target value; isCheckLateActivities is unaffected.
			this.lateActivitiesTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(980)]
		public virtual global::java.lang.Integer getLogicTarget()
		{
			// Returns LogicTarget, which is null when the element was absent.
			return this.logicTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 150, 98, 104 })]
		public virtual void setLogicTarget(global::java.lang.Integer value)
		{
			// Stores the value as given.
			this.logicTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1006)]
		public virtual global::java.lang.Integer getLongLagsCriteria()
		{
			// Returns LongLagsCriteria. Like the other criteria fields it is nillable, so null can
			// come from an explicit nil element.
			return this.longLagsCriteria;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 144, 162, 104 })]
		public virtual void setLongLagsCriteria(global::java.lang.Integer value)
		{
			// Stores the criterion unchanged.
			this.longLagsCriteria = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1032)]
		public virtual global::java.lang.Integer getLongLagsTarget()
		{
			// Returns LongLagsTarget, or null.
			return this.longLagsTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 137, 98, 104 })]
		public virtual void setLongLagsTarget(global::java.lang.Integer value)
		{
			// Stores the target; LongLagsCriteria keeps its own value.
			this.longLagsTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1058)]
		public virtual global::java.lang.Integer getNegativeFloatTarget()
		{
			// Returns NegativeFloatTarget as stored.
			return this.negativeFloatTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 131, 162, 104 })]
		public virtual void setNegativeFloatTarget(global::java.lang.Integer value)
		{
			// Stores the target without checks.
			this.negativeFloatTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1084)]
		public virtual global::java.lang.Integer getNegativeLagsTarget()
		{
			// Returns NegativeLagsTarget, or null.
			return this.negativeLagsTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 124, 98, 104 })]
		public virtual void setNegativeLagsTarget(global::java.lang.Integer value)
		{
			// Stores the target as given.
			this.negativeLagsTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1110)]
		public virtual global::java.lang.Integer getProgressDateTarget()
		{
			// Returns ProgressDateTarget. It is a plain Integer, not a date, and no date
			// conversion happens here.
			return this.progressDateTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 118, 162, 104 })]
		public virtual void setProgressDateTarget(global::java.lang.Integer value)
		{
			// Stores the Integer reference unchanged.
			this.progressDateTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1136)]
		public virtual global::java.lang.Integer getProjPropTypeInt()
		{
			// Returns ProjPropTypeInt as stored; this class attaches no meaning to its values.
			return this.projPropTypeInt;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 111, 98, 104 })]
		public virtual void setProjPropTypeInt(global::java.lang.Integer value)
		{
			// Stores the value; any interpretation belongs to the code that reads it.
			this.projPropTypeInt = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1162)]
		public virtual global::java.lang.Integer getProjectObjectId()
		{
			// ProjectObjectId is one of the few fields not declared nillable. When it is null, the
			// binder leaves the element out altogether instead of writing a nil marker.
			return this.projectObjectId;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 105, 162, 104 })]
		public virtual void setProjectObjectId(global::java.lang.Integer value)
		{
			// Stores the identifier; nothing here checks that it refers to an existing project.
			this.projectObjectId = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1188)]
		public virtual string getPropValue()
		{
			// PropValue is a string bound through Adapter1. Like ProjectObjectId it is not
			// nillable, so a null value is omitted from the output.
			return this.propValue;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 98, 98, 104 })]
		public virtual void setPropValue(string value)
		{
			// Stores the string as given. The adapter named on the field applies only while
			// marshalling or unmarshalling, not in this setter.
			this.propValue = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1214)]
		public virtual global::java.lang.Integer getRelationshipTarget()
		{
			// Returns RelationshipTarget, spelled with a lower-case s, unlike the
			// CheckRelationShips flag.
			return this.relationshipTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 92, 162, 104 })]
		public virtual void setRelationshipTarget(global::java.lang.Integer value)
		{
			// Stores the target as given.
			this.relationshipTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1240)]
		public virtual global::java.lang.Integer getResourcesTarget()
		{
			// Returns ResourcesTarget, or null.
			return this.resourcesTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 85, 98, 104 })]
		public virtual void setResourcesTarget(global::java.lang.Integer value)
		{
			// Stores the target value unchanged.
			this.resourcesTarget = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1266)]
		public virtual string getScheduleCheckData()
		{
			// ScheduleCheckData is a non-nillable string bound through the same adapter as
			// PropValue. The getter returns its text as held, without parsing it.
			return this.scheduleCheckData;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 79, 162, 104 })]
		public virtual void setScheduleCheckData(string value)
		{
			// Stores the text whole; the class never splits or validates its contents.
			this.scheduleCheckData = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1292)]
		public virtual global::java.lang.Integer getScheduleCheckOptionsId()
		{
			// Returns ScheduleCheckOptionsId, another non-nillable field that is omitted from XML
			// when null.
			return this.scheduleCheckOptionsId;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 72, 98, 104 })]
		public virtual void setScheduleCheckOptionsId(global::java.lang.Integer value)
		{
			// Stores the identifier; no uniqueness check is made across instances.
			this.scheduleCheckOptionsId = value;
		}
		
		// method flags 0x1
		[LineNumberTable(1318)]
		public virtual global::java.lang.Integer getSoftConstraintTarget()
		{
			// Returns SoftConstraintTarget, the last element in propOrder.
			return this.softConstraintTarget;
		}
		
		// method flags 0x1
		[LineNumberTable(new byte[] { 158, 66, 162, 104 })]
		public virtual void setSoftConstraintTarget(global::java.lang.Integer value)
		{
			// Stores the target. As with every setter here, the new value appears in XML only on
			// the next marshal.
			this.softConstraintTarget = value;
		}
	}
}
