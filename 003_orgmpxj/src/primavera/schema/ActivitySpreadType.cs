/*
 * Holds the per-period spread figures that Activity reaches through its Actuals and PlannedValues
 * fields, using the same JAXB field binding. The nested Period type maps one time slice, bounded
 * by a start and an end date-time, onto boxed fields. Every numeric element passes through
 * Adapter3 and both dates pass through Adapter4, the date adapter Activity also uses, so a change
 * to either adapter alters all of these fields at once. Each measure comes as a pair, a plain
 * element followed by a Cumulative-prefixed one, and both are stored as read without any link
 * between them.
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
	public partial class ActivitySpreadType : global::java.lang.Object
	{

		/// <summary>
		/// Field access plus a propOrder of field names fixes the order in which the binder writes
		/// elements: the two dates first, then 44 unit figures, then 100 cost figures, each plain
		/// value followed by its cumulative partner. JAXB checks propOrder against the fields when
		/// the context is built, so renaming, adding or removing a field without updating this list
		/// makes context creation fail. The empty type name makes Period an anonymous schema type,
		/// defined inline under its parent element rather than as a named, reusable type.
		/// </summary>
		[global::jakarta.xml.bind.annotation.XmlAccessorTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlAccessorType;", "value", new object[] { (byte)101, "Ljakarta/xml/bind/annotation/XmlAccessType, jakarta/xml/bind, Version=3/0/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;", "FIELD" } })]
		[global::jakarta.xml.bind.annotation.XmlTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlType;", "name", "", "propOrder", new object[] { (byte)91, "startDate", "endDate", "actualLaborUnits", "cumulativeActualLaborUnits", "actualNonLaborUnits", "cumulativeActualNonLaborUnits", "atCompletionLaborUnits", "cumulativeAtCompletionLaborUnits", "atCompletionNonLaborUnits", "cumulativeAtCompletionNonLaborUnits", "baseline1ActualLaborUnits", "cumulativeBaseline1ActualLaborUnits", "baseline1ActualNonLaborUnits", "cumulativeBaseline1ActualNonLaborUnits", "baseline1PlannedLaborUnits", "cumulativeBaseline1PlannedLaborUnits", "baseline1PlannedNonLaborUnits", "cumulativeBaseline1PlannedNonLaborUnits", "baselineActualLaborUnits", "cumulativeBaselineActualLaborUnits", "baselineActualNonLaborUnits", "cumulativeBaselineActualNonLaborUnits", "baselinePlannedLaborUnits", "cumulativeBaselinePlannedLaborUnits", "baselinePlannedNonLaborUnits", "cumulativeBaselinePlannedNonLaborUnits", "earnedValueLaborUnits", "cumulativeEarnedValueLaborUnits", "estimateAtCompletionLaborUnits", "cumulativeEstimateAtCompletionLaborUnits", "estimateToCompleteLaborUnits", "cumulativeEstimateToCompleteLaborUnits", "plannedLaborUnits", "cumulativePlannedLaborUnits", "plannedNonLaborUnits", "cumulativePlannedNonLaborUnits", "plannedValueLaborUnits", "cumulativePlannedValueLaborUnits", "remainingLaborUnits", "cumulativeRemainingLaborUnits", "remainingLateLaborUnits", "cumulativeRemainingLateLaborUnits", "remainingLateNonLaborUnits", "cumulativeRemainingLateNonLaborUnits", "remainingNonLaborUnits", "cumulativeRemainingNonLaborUnits", "actualCost", "cumulativeActualCost", "actualExpenseCost", "cumulativeActualExpenseCost", "actualLaborCost", "cumulativeActualLaborCost", "actualMaterialCost", "cumulativeActualMaterialCost", "actualNonLaborCost", "cumulativeActualNonLaborCost", "actualTotalCost", "cumulativeActualTotalCost", "atCompletionExpenseCost", "cumulativeAtCompletionExpenseCost", "atCompletionLaborCost", "cumulativeAtCompletionLaborCost", "atCompletionMaterialCost", "cumulativeAtCompletionMaterialCost", "atCompletionNonLaborCost", "cumulativeAtCompletionNonLaborCost", "atCompletionTotalCost", "cumulativeAtCompletionTotalCost", "baseline1ActualExpenseCost", "cumulativeBaseline1ActualExpenseCost", "baseline1ActualLaborCost", "cumulativeBaseline1ActualLaborCost", "baseline1ActualMaterialCost", "cumulativeBaseline1ActualMaterialCost", "baseline1ActualNonLaborCost", "cumulativeBaseline1ActualNonLaborCost", "baseline1ActualTotalCost", "cumulativeBaseline1ActualTotalCost", "baseline1PlannedExpenseCost", "cumulativeBaseline1PlannedExpenseCost", "baseline1PlannedLaborCost", "cumulativeBaseline1PlannedLaborCost", "baseline1PlannedMaterialCost", "cumulativeBaseline1PlannedMaterialCost", "baseline1PlannedNonLaborCost", "cumulativeBaseline1PlannedNonLaborCost", "baseline1PlannedTotalCost", "cumulativeBaseline1PlannedTotalCost", "baselineActualExpenseCost", "cumulativeBaselineActualExpenseCost", "baselineActualLaborCost", "cumulativeBaselineActualLaborCost", "baselineActualMaterialCost", "cumulativeBaselineActualMaterialCost", "baselineActualNonLaborCost", "cumulativeBaselineActualNonLaborCost", "baselineActualTotalCost", "cumulativeBaselineActualTotalCost", "baselinePlannedExpenseCost", "cumulativeBaselinePlannedExpenseCost", "baselinePlannedLaborCost", "cumulativeBaselinePlannedLaborCost", "baselinePlannedMaterialCost", "cumulativeBaselinePlannedMaterialCost", "baselinePlannedNonLaborCost", "cumulativeBaselinePlannedNonLaborCost", "baselinePlannedTotalCost", "cumulativeBaselinePlannedTotalCost", "earnedValueCost", "cumulativeEarnedValueCost", "estimateAtCompletionCost", "cumulativeEstimateAtCompletionCost", "estimateToCompleteCost", "cumulativeEstimateToCompleteCost", "plannedExpenseCost", "cumulativePlannedExpenseCost", "plannedLaborCost", "cumulativePlannedLaborCost", "plannedMaterialCost", "cumulativePlannedMaterialCost", "plannedNonLaborCost", "cumulativePlannedNonLaborCost", "plannedTotalCost", "cumulativePlannedTotalCost", "plannedValueCost", "cumulativePlannedValueCost", "remainingExpenseCost", "cumulativeRemainingExpenseCost", "remainingLaborCost", "cumulativeRemainingLaborCost", "remainingLateExpenseCost", "cumulativeRemainingLateExpenseCost", "remainingLateLaborCost", "cumulativeRemainingLateLaborCost", "remainingLateMaterialCost", "cumulativeRemainingLateMaterialCost", "remainingLateNonLaborCost", "cumulativeRemainingLateNonLaborCost", "remainingLateTotalCost", "cumulativeRemainingLateTotalCost", "remainingMaterialCost", "cumulativeRemainingMaterialCost", "remainingNonLaborCost", "cumulativeRemainingNonLaborCost", "remainingTotalCost", "cumulativeRemainingTotalCost" } })]
		public partial class Period : global::java.lang.Object
		{

			// This is the opening bound of the slice: Adapter4 reads StartDate as dateTime text
			// and turns it into a LocalDateTime with no zone or offset. Being marked required
			// makes the element mandatory in a schema generated from this class. Nothing in these
			// fields checks that the start precedes endDate.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "StartDate", "required", true, "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter4, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "dateTime" })]
			protected internal global::java.time.LocalDateTime startDate;
			// This is the closing bound of the slice and is handled like startDate: the EndDate
			// element, Adapter4, the dateTime schema type, and required. No code here orders the
			// two bounds, so a period whose end comes before its start is stored as given, and a
			// span computed from the pair would come out negative.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EndDate", "required", true, "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter4, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "dateTime" })]
			protected internal global::java.time.LocalDateTime endDate;
			// This is the first numeric figure in the element order. Adapter3 turns the
			// ActualLaborUnits text into a boxed Double. A missing element leaves null, and a null
			// field is left out when the period is written back. So null and 0.0 differ on a round
			// trip: only 0.0 reappears as an element.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualLaborUnits;
			// Partner of actualLaborUnits, filled from CumulativeActualLaborUnits. The two are
			// independent fields, and neither is computed from the other or from earlier periods,
			// so editing one leaves the other as it was unless both are updated together.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualLaborUnits;
			// The non-labor counterpart of actualLaborUnits, taken from ActualNonLaborUnits. Labor
			// and non-labor units live in separate fields, and no combined unit total exists among
			// the unit figures. Code that wants both must add them itself and decide how to treat
			// a null side.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualNonLaborUnits;
			// Cumulative partner of actualNonLaborUnits, bound to CumulativeActualNonLaborUnits.
			// Its place in propOrder, right after the plain value, is what puts the two elements
			// side by side on output; moving either entry in the list changes the written order.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualNonLaborUnits;
			// Labor units at completion, read from AtCompletionLaborUnits through Adapter3. The
			// value is stored exactly as read. Nothing here derives it from the actual and
			// remaining labor unit fields of the same period, so the three can disagree without
			// any error.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionLaborUnits;
			// Cumulative form of atCompletionLaborUnits. Like every numeric field in Period, it is
			// a java.lang.Double rather than a primitive, which is what lets an absent
			// CumulativeAtCompletionLaborUnits element show up as null; calling doubleValue on it
			// without a null check fails.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionLaborUnits;
			// Non-labor units at completion, from AtCompletionNonLaborUnits. Within each measure
			// the order runs labor before non-labor, and the fields after this pair move on to the
			// Baseline1 set.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionNonLaborUnits;
			// Paired cumulative value for atCompletionNonLaborUnits, bound to
			// CumulativeAtCompletionNonLaborUnits. Because access is by field, the binder assigns
			// this field directly when reading, so no property or method on the class runs while
			// it is filled.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionNonLaborUnits;
			// Opens the Baseline1 unit group with actual labor units from
			// Baseline1ActualLaborUnits. These fields are separate from the Baseline group further
			// down, so figures for the two sets never overwrite each other, even when both appear
			// in the same period.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualLaborUnits;
			// Cumulative partner of baseline1ActualLaborUnits, filled from
			// CumulativeBaseline1ActualLaborUnits. Element names must match the XmlElement text
			// exactly, case included, so an input tag spelled cumulativeBaseline1ActualLaborUnits
			// would not bind here and the field would stay null.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualLaborUnits;
			// Non-labor actual units in the Baseline1 set, from Baseline1ActualNonLaborUnits.
			// Together with the labor field above, it gives both resource kinds for this set in
			// one period; either can be null on its own when the source omits that element.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualNonLaborUnits;
			// Cumulative value matching baseline1ActualNonLaborUnits, read from
			// CumulativeBaseline1ActualNonLaborUnits through Adapter3. The schema type double only
			// shapes a generated schema; the value is still held as a Double object.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualNonLaborUnits;
			// Planned labor units for the Baseline1 set, from Baseline1PlannedLaborUnits. Planned
			// and actual figures for this set are distinct elements, so a period can carry one
			// without the other, and a comparison needs a null check on each side.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedLaborUnits;
			// Cumulative partner of baseline1PlannedLaborUnits. If the period is written with this
			// field set and the plain field null, only the CumulativeBaseline1PlannedLaborUnits
			// element appears, because a null field produces no element at all.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedLaborUnits;
			// Planned non-labor units in the Baseline1 set, from Baseline1PlannedNonLaborUnits.
			// This is the last plain value of that set; the list then moves on to the Baseline
			// fields, whose element names differ only by the missing digit.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedNonLaborUnits;
			// Closes the Baseline1 unit block, bound to CumulativeBaseline1PlannedNonLaborUnits.
			// The block holds eight fields, counting this one: four plain and four cumulative,
			// covering labor and non-labor for both actual and planned.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedNonLaborUnits;
			// Opens the Baseline unit group with actual labor units from BaselineActualLaborUnits.
			// The plain names in propOrder are sorted alphabetically, so Baseline1 comes first:
			// the character 1 sorts before A. This group mirrors the Baseline1 block field for
			// field, but nothing links same-named fields across the two sets.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualLaborUnits;
			// Cumulative form of baselineActualLaborUnits, from
			// CumulativeBaselineActualLaborUnits. When written, it follows its plain partner
			// directly, because each Cumulative entry in propOrder sits right after the value it
			// pairs with rather than in its own alphabetical place.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualLaborUnits;
			// Actual non-labor units for the Baseline set, read from BaselineActualNonLaborUnits.
			// As with all numeric fields here, Adapter3 handles the text in both directions, so
			// any formatting applied on output comes from that adapter and not from this class.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualNonLaborUnits;
			// Cumulative partner of baselineActualNonLaborUnits. Its XmlElement type names String,
			// the value side of the adapter, while the field holds a Double; Adapter3 sits between
			// the two on every read and write.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualNonLaborUnits;
			// Planned labor units in the Baseline set, from BaselinePlannedLaborUnits. No element
			// for any other numbered baseline is mapped in Period, so such elements find no field
			// here.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedLaborUnits;
			// Cumulative partner of baselinePlannedLaborUnits, bound to
			// CumulativeBaselinePlannedLaborUnits. Like its neighbours it is protected internal
			// with no accessor in this part, so other code in the assembly reads and assigns it
			// directly.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedLaborUnits;
			// Planned non-labor units for the Baseline set, from BaselinePlannedNonLaborUnits. It
			// can be present while the labor figure beside it is null, or the reverse; each
			// element binds on its own.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedNonLaborUnits;
			// Closes the Baseline unit block with CumulativeBaselinePlannedNonLaborUnits. After
			// it, the alphabetical order moves on to the earned-value and estimate measures, which
			// use a different field layout.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedNonLaborUnits;
			// Earned value in labor units, from EarnedValueLaborUnits. This measure, like the
			// estimate-at-completion, estimate-to-complete and planned-value unit measures below,
			// exists only in labor form, so a non-labor element for any of them has no field to
			// bind to.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EarnedValueLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double earnedValueLaborUnits;
			// Cumulative partner of earnedValueLaborUnits, filled from
			// CumulativeEarnedValueLaborUnits. The two values are not recomputed from actual or
			// planned units anywhere in these fields; whatever the document held is what is kept.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeEarnedValueLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeEarnedValueLaborUnits;
			// Estimate at completion in labor units, from EstimateAtCompletionLaborUnits. It sits
			// apart from atCompletionLaborUnits near the top, so the two can differ, and both
			// travel through Adapter3 the same way.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EstimateAtCompletionLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double estimateAtCompletionLaborUnits;
			// Cumulative form of estimateAtCompletionLaborUnits, bound to
			// CumulativeEstimateAtCompletionLaborUnits. An absent element leaves this null even if
			// the plain value is present, so each field of a pair needs its own null check.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeEstimateAtCompletionLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeEstimateAtCompletionLaborUnits;
			// Estimate to complete in labor units, from EstimateToCompleteLaborUnits. No relation
			// to remainingLaborUnits or to the at-completion figures is enforced; each is an
			// independent Double filled from its own element.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EstimateToCompleteLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double estimateToCompleteLaborUnits;
			// Cumulative partner of estimateToCompleteLaborUnits, from
			// CumulativeEstimateToCompleteLaborUnits. It ends the labor-only estimate measures
			// before the planned unit fields begin.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeEstimateToCompleteLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeEstimateToCompleteLaborUnits;
			// Planned labor units, from PlannedLaborUnits. Alphabetically, Planned sorts before
			// PlannedValue, which is why this pair and its non-labor partner come before the
			// planned-value pair.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedLaborUnits;
			// Cumulative form of plannedLaborUnits, filled from CumulativePlannedLaborUnits.
			// Because fields are bound directly, assigning null here before writing drops the
			// element from the output, while 0.0 keeps it.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedLaborUnits;
			// Planned non-labor units, from PlannedNonLaborUnits. Together with plannedLaborUnits,
			// it splits the planned work by resource kind with no stored sum of the two.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedNonLaborUnits;
			// Cumulative partner of plannedNonLaborUnits, bound to CumulativePlannedNonLaborUnits
			// and converted by Adapter3 like every other numeric field.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedNonLaborUnits;
			// Planned value in labor units, from PlannedValueLaborUnits. This is a different
			// element from PlannedLaborUnits and is held in its own field, so reading one never
			// fills the other.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedValueLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedValueLaborUnits;
			// Cumulative form of plannedValueLaborUnits, from CumulativePlannedValueLaborUnits.
			// Only labor exists for this measure, so this pair is followed directly by the
			// remaining-units fields.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedValueLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedValueLaborUnits;
			// Remaining labor units, from RemainingLaborUnits. The value is stored as read, with
			// no check that it fits the actual and at-completion labor figures of the same period.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLaborUnits;
			// Cumulative partner of remainingLaborUnits, bound to CumulativeRemainingLaborUnits.
			// It is written right after its plain value and before the remaining-late pair,
			// following the propOrder list.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLaborUnits;
			// Remaining late labor units, from RemainingLateLaborUnits. The sort places it after
			// RemainingLabor because b comes before t, and before RemainingNonLabor because L
			// comes before N, which explains why the late fields split the plain remaining pairs.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateLaborUnits;
			// Cumulative form of remainingLateLaborUnits, filled from
			// CumulativeRemainingLateLaborUnits. It is kept separately from
			// cumulativeRemainingLaborUnits, and neither bounds the other in these fields.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateLaborUnits;
			// Remaining late non-labor units, from RemainingLateNonLaborUnits. It completes the
			// late pair for units; the late measure, unlike the earned-value and estimate
			// measures, has both labor and non-labor forms.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateNonLaborUnits;
			// Cumulative partner of remainingLateNonLaborUnits, bound to
			// CumulativeRemainingLateNonLaborUnits and converted through Adapter3.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateNonLaborUnits;
			// Remaining non-labor units, from RemainingNonLaborUnits. This is the last plain unit
			// value; after its cumulative partner, propOrder moves on to cost fields.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingNonLaborUnits;
			// Closes the unit section with CumulativeRemainingNonLaborUnits. That makes 44 unit
			// fields from actualLaborUnits to here, 22 plain and 22 cumulative, all boxed Doubles
			// that may be null.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingNonLaborUnits", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingNonLaborUnits;
			// Opens the cost section with ActualCost. The cost names are again sorted
			// alphabetically, so ActualCost comes before ActualExpenseCost because C sorts before
			// E. No currency is stored with any cost field in Period, so amounts carry only the
			// number read.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualCost;
			// Cumulative partner of actualCost, from CumulativeActualCost. The field is a distinct
			// element from actualTotalCost below, and the two are not reconciled anywhere in these
			// fields.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualCost;
			// Actual expense cost, from ActualExpenseCost. It is one of four cost categories
			// (expense, labor, material, non-labor) that appear beside a total for most cost
			// measures in this type.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualExpenseCost;
			// Cumulative form of actualExpenseCost, filled from CumulativeActualExpenseCost
			// through Adapter3; an absent element leaves null.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualExpenseCost;
			// Actual labor cost, from ActualLaborCost. It is separate from actualLaborUnits in the
			// unit section, so the cost and the units it relates to are read and written
			// independently.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualLaborCost;
			// Cumulative partner of actualLaborCost, bound to CumulativeActualLaborCost and placed
			// directly after it in the written order.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualLaborCost;
			// Actual material cost, from ActualMaterialCost. Material has no unit counterpart
			// among the unit fields; it appears only in the cost section.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualMaterialCost;
			// Cumulative form of actualMaterialCost, from CumulativeActualMaterialCost. Null and
			// zero stay distinct here as in every numeric field.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualMaterialCost;
			// Actual non-labor cost, from ActualNonLaborCost. It lies between material and total
			// in the alphabetical order of the category names.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualNonLaborCost;
			// Cumulative partner of actualNonLaborCost, filled from CumulativeActualNonLaborCost
			// through Adapter3.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualNonLaborCost;
			// Actual total cost, from ActualTotalCost. Nothing here derives it from the four
			// category fields above it; it holds whatever the document supplied, so a total that
			// does not match its parts passes through unchanged.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "ActualTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double actualTotalCost;
			// Cumulative form of actualTotalCost, from CumulativeActualTotalCost. It closes the
			// actual-cost group before the at-completion costs.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeActualTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeActualTotalCost;
			// Opens the at-completion costs with AtCompletionExpenseCost. Unlike the actual group,
			// this measure has no plain cost element without a category; it starts directly with
			// expense.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionExpenseCost;
			// Cumulative partner of atCompletionExpenseCost, bound to
			// CumulativeAtCompletionExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionExpenseCost;
			// At-completion labor cost, from AtCompletionLaborCost, held apart from
			// atCompletionLaborUnits in the unit section.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionLaborCost;
			// Cumulative form of atCompletionLaborCost, filled from
			// CumulativeAtCompletionLaborCost and written right after it.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionLaborCost;
			// At-completion material cost, from AtCompletionMaterialCost; null when the element is
			// missing.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionMaterialCost;
			// Cumulative partner of atCompletionMaterialCost, from
			// CumulativeAtCompletionMaterialCost, converted by Adapter3.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionMaterialCost;
			// At-completion non-labor cost, from AtCompletionNonLaborCost, the counterpart in cost
			// of atCompletionNonLaborUnits.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionNonLaborCost;
			// Cumulative form of atCompletionNonLaborCost, bound to
			// CumulativeAtCompletionNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionNonLaborCost;
			// At-completion total cost, from AtCompletionTotalCost. Like every total here, it is
			// stored as read rather than summed from expense, labor, material and non-labor.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "AtCompletionTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double atCompletionTotalCost;
			// Cumulative partner of atCompletionTotalCost, from CumulativeAtCompletionTotalCost;
			// it ends the at-completion group.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeAtCompletionTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeAtCompletionTotalCost;
			// Opens the Baseline1 cost block with Baseline1ActualExpenseCost. This block holds
			// actual and planned costs in the same five categories, expense, labor, material,
			// non-labor and total, each with a cumulative partner, for 20 fields in all.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualExpenseCost;
			// Cumulative form of baseline1ActualExpenseCost, filled from
			// CumulativeBaseline1ActualExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualExpenseCost;
			// Baseline1 actual labor cost, from Baseline1ActualLaborCost. It is independent of
			// baseline1ActualLaborUnits, even though both describe the same set.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualLaborCost;
			// Cumulative partner of baseline1ActualLaborCost, bound to
			// CumulativeBaseline1ActualLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualLaborCost;
			// Baseline1 actual material cost, from Baseline1ActualMaterialCost; null when absent.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualMaterialCost;
			// Cumulative form of baseline1ActualMaterialCost, from
			// CumulativeBaseline1ActualMaterialCost, converted by Adapter3.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualMaterialCost;
			// Baseline1 actual non-labor cost, from Baseline1ActualNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualNonLaborCost;
			// Cumulative partner of baseline1ActualNonLaborCost, filled from
			// CumulativeBaseline1ActualNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualNonLaborCost;
			// Baseline1 actual total cost, from Baseline1ActualTotalCost. It is stored as read,
			// with no sum taken over the four category fields of the same set.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1ActualTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1ActualTotalCost;
			// Cumulative form of baseline1ActualTotalCost, from
			// CumulativeBaseline1ActualTotalCost. It closes the actual half of the Baseline1 cost
			// block, before the planned half begins.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1ActualTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1ActualTotalCost;
			// Baseline1 planned expense cost, from Baseline1PlannedExpenseCost. Actual sorts
			// before Planned, so the whole actual half of the set is written first.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedExpenseCost;
			// Cumulative partner of baseline1PlannedExpenseCost, bound to
			// CumulativeBaseline1PlannedExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedExpenseCost;
			// Baseline1 planned labor cost, from Baseline1PlannedLaborCost, separate from the
			// planned labor units of the same set.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedLaborCost;
			// Cumulative form of baseline1PlannedLaborCost, from
			// CumulativeBaseline1PlannedLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedLaborCost;
			// Baseline1 planned material cost, from Baseline1PlannedMaterialCost; an absent
			// element leaves null rather than zero.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedMaterialCost;
			// Cumulative partner of baseline1PlannedMaterialCost, filled from
			// CumulativeBaseline1PlannedMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedMaterialCost;
			// Baseline1 planned non-labor cost, from Baseline1PlannedNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedNonLaborCost;
			// Cumulative form of baseline1PlannedNonLaborCost, bound to
			// CumulativeBaseline1PlannedNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedNonLaborCost;
			// Baseline1 planned total cost, from Baseline1PlannedTotalCost, kept as supplied and
			// not checked against its category fields.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "Baseline1PlannedTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baseline1PlannedTotalCost;
			// Closes the Baseline1 cost block with CumulativeBaseline1PlannedTotalCost; the
			// unnumbered Baseline block follows with the same layout.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaseline1PlannedTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaseline1PlannedTotalCost;
			// Opens the Baseline cost block with BaselineActualExpenseCost. It mirrors the
			// Baseline1 cost block name for name without the digit, but the two blocks have
			// separate fields, and nothing copies values between them.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualExpenseCost;
			// Cumulative partner of baselineActualExpenseCost, from
			// CumulativeBaselineActualExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualExpenseCost;
			// Baseline actual labor cost, from BaselineActualLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualLaborCost;
			// Cumulative form of baselineActualLaborCost, bound to
			// CumulativeBaselineActualLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualLaborCost;
			// Baseline actual material cost, from BaselineActualMaterialCost; null when the
			// element is missing.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualMaterialCost;
			// Cumulative partner of baselineActualMaterialCost, from
			// CumulativeBaselineActualMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualMaterialCost;
			// Baseline actual non-labor cost, from BaselineActualNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualNonLaborCost;
			// Cumulative form of baselineActualNonLaborCost, filled from
			// CumulativeBaselineActualNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualNonLaborCost;
			// Baseline actual total cost, from BaselineActualTotalCost, stored as read like every
			// total in Period.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselineActualTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselineActualTotalCost;
			// Cumulative partner of baselineActualTotalCost, from
			// CumulativeBaselineActualTotalCost; the planned half of the Baseline block follows.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselineActualTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselineActualTotalCost;
			// Baseline planned expense cost, from BaselinePlannedExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedExpenseCost;
			// Cumulative form of baselinePlannedExpenseCost, bound to
			// CumulativeBaselinePlannedExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedExpenseCost;
			// Baseline planned labor cost, from BaselinePlannedLaborCost, independent of
			// baselinePlannedLaborUnits.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedLaborCost;
			// Cumulative partner of baselinePlannedLaborCost, from
			// CumulativeBaselinePlannedLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedLaborCost;
			// Baseline planned material cost, from BaselinePlannedMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedMaterialCost;
			// Cumulative form of baselinePlannedMaterialCost, filled from
			// CumulativeBaselinePlannedMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedMaterialCost;
			// Baseline planned non-labor cost, from BaselinePlannedNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedNonLaborCost;
			// Cumulative partner of baselinePlannedNonLaborCost, bound to
			// CumulativeBaselinePlannedNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedNonLaborCost;
			// Baseline planned total cost, from BaselinePlannedTotalCost; no sum over the
			// categories is taken here.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "BaselinePlannedTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double baselinePlannedTotalCost;
			// Closes the Baseline cost block with CumulativeBaselinePlannedTotalCost; the
			// single-figure measures, earned value and the estimates, come next.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeBaselinePlannedTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeBaselinePlannedTotalCost;
			// Earned value as a cost, from EarnedValueCost. It has no category split, and nothing
			// here relates it to earnedValueLaborUnits in the unit section.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EarnedValueCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double earnedValueCost;
			// Cumulative partner of earnedValueCost, from CumulativeEarnedValueCost, written
			// directly after it.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeEarnedValueCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeEarnedValueCost;
			// Estimate at completion as a cost, from EstimateAtCompletionCost. It is distinct from
			// atCompletionTotalCost above, and the two may differ.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EstimateAtCompletionCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double estimateAtCompletionCost;
			// Cumulative form of estimateAtCompletionCost, bound to
			// CumulativeEstimateAtCompletionCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeEstimateAtCompletionCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeEstimateAtCompletionCost;
			// Estimate to complete as a cost, from EstimateToCompleteCost, with no check against
			// the remaining-cost fields below.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "EstimateToCompleteCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double estimateToCompleteCost;
			// Cumulative partner of estimateToCompleteCost, from CumulativeEstimateToCompleteCost;
			// the planned cost categories follow.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeEstimateToCompleteCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeEstimateToCompleteCost;
			// Planned expense cost, from PlannedExpenseCost. It opens the five planned categories,
			// which come before plannedValueCost because Planned sorts before PlannedValue.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedExpenseCost;
			// Cumulative form of plannedExpenseCost, filled from CumulativePlannedExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedExpenseCost;
			// Planned labor cost, from PlannedLaborCost, separate from plannedLaborUnits.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedLaborCost;
			// Cumulative partner of plannedLaborCost, bound to CumulativePlannedLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedLaborCost;
			// Planned material cost, from PlannedMaterialCost; null when absent.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedMaterialCost;
			// Cumulative form of plannedMaterialCost, from CumulativePlannedMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedMaterialCost;
			// Planned non-labor cost, from PlannedNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedNonLaborCost;
			// Cumulative partner of plannedNonLaborCost, filled from
			// CumulativePlannedNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedNonLaborCost;
			// Planned total cost, from PlannedTotalCost, stored as read rather than summed from
			// the planned categories.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedTotalCost;
			// Cumulative form of plannedTotalCost, from CumulativePlannedTotalCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedTotalCost;
			// Planned value as a cost, from PlannedValueCost. It is a separate element from
			// PlannedTotalCost, so each is filled only from its own tag.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "PlannedValueCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double plannedValueCost;
			// Cumulative partner of plannedValueCost, bound to CumulativePlannedValueCost; the
			// remaining costs follow.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativePlannedValueCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativePlannedValueCost;
			// Remaining expense cost, from RemainingExpenseCost. The remaining group interleaves
			// with the late group by sort order: Expense, Labor, then the late fields, then
			// Material, NonLabor and Total.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingExpenseCost;
			// Cumulative form of remainingExpenseCost, filled from CumulativeRemainingExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingExpenseCost;
			// Remaining labor cost, from RemainingLaborCost, held apart from remainingLaborUnits.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLaborCost;
			// Cumulative partner of remainingLaborCost, from CumulativeRemainingLaborCost. The
			// late fields come right after, because RemainingLate sorts between RemainingLabor and
			// RemainingMaterial.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLaborCost;
			// Remaining late expense cost, from RemainingLateExpenseCost. The five late cost
			// fields with their partners form a block nested inside the remaining group; a field
			// added to either group has to be placed in propOrder accordingly.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateExpenseCost;
			// Cumulative form of remainingLateExpenseCost, bound to
			// CumulativeRemainingLateExpenseCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateExpenseCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateExpenseCost;
			// Remaining late labor cost, from RemainingLateLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateLaborCost;
			// Cumulative partner of remainingLateLaborCost, from CumulativeRemainingLateLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateLaborCost;
			// Remaining late material cost, from RemainingLateMaterialCost; null when missing.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateMaterialCost;
			// Cumulative form of remainingLateMaterialCost, filled from
			// CumulativeRemainingLateMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateMaterialCost;
			// Remaining late non-labor cost, from RemainingLateNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateNonLaborCost;
			// Cumulative partner of remainingLateNonLaborCost, bound to
			// CumulativeRemainingLateNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateNonLaborCost;
			// Remaining late total cost, from RemainingLateTotalCost, kept as supplied with no sum
			// over the late categories.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingLateTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingLateTotalCost;
			// Cumulative form of remainingLateTotalCost, from CumulativeRemainingLateTotalCost. It
			// ends the late block, and the remaining group resumes with material.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingLateTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingLateTotalCost;
			// Remaining material cost, from RemainingMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingMaterialCost;
			// Cumulative partner of remainingMaterialCost, filled from
			// CumulativeRemainingMaterialCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingMaterialCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingMaterialCost;
			// Remaining non-labor cost, from RemainingNonLaborCost, the cost counterpart of
			// remainingNonLaborUnits.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingNonLaborCost;
			// Cumulative form of remainingNonLaborCost, bound to CumulativeRemainingNonLaborCost.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingNonLaborCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingNonLaborCost;
			// Remaining total cost, from RemainingTotalCost. It is stored as read and not derived
			// from the remaining categories or from the late totals.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "RemainingTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double remainingTotalCost;
			// Last field in propOrder, bound to CumulativeRemainingTotalCost. The cost section
			// holds 100 fields, 50 plain and 50 cumulative, and each one may be null independently
			// of its partner.
			[global::jakarta.xml.bind.annotation.XmlElementAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlElement;", "name", "CumulativeRemainingTotalCost", "type", new object[] { (byte)99, "Ljava/lang/String, IKVM/Java, Version=8/16/3/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/adapters/XmlJavaTypeAdapter;", "value", new object[] { (byte)99, "Lorg/mpxj/primavera/schema/Adapter3, mpxj, Version=16/10/0/0, Culture=neutral, PublicKeyToken=13235d27fcbfff58;" } })]
			[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(new object[] { (byte)64, "Ljakarta/xml/bind/annotation/XmlSchemaType;", "name", "double" })]
			protected internal global::java.lang.Double cumulativeRemainingTotalCost;
		}
	}
}
