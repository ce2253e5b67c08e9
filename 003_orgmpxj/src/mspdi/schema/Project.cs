/*
 * Binds part of a project XML document to objects: a resource rate entry with its effective date
 * range, rate table, standard and overtime rates with their format codes and cost per use, plus a
 * container for tasks. The binding annotations map each field to a named XML element, and
 * propOrder fixes the order of those elements on output. Rate's accessors only read and write
 * their fields. Tasks creates its task list on first access, so callers can add to it directly.
 */
using global::java.lang;
using global::java.util;
using global::jakarta.xml.bind.annotation;
using global::jakarta.xml.bind.annotation.adapters;
using global::org.mpxj.mspdi.schema;

namespace org.mpxj.mspdi.schema;

public partial class Project : Object
{
    public partial class Resources : Object
    {
        public partial class Resource : Object
        {
            public partial class Rates : Object
            {
                /// <summary>
                /// FIELD access means the binder reads and writes the fields directly, not the
                /// getters and setters. The empty type name marks an anonymous nested schema type.
                /// The propOrder entries must match the Java field names exactly, not the element
                /// names.
                /// </summary>
                [XmlAccessorType(XmlAccessType.FIELD)]
                [XmlType(Name = "", propOrder = new string[] { "ratesFrom", "ratesTo", "rateTable", "standardRate", "standardRateFormat", "overtimeRate", "overtimeRateFormat", "costPerUse" })]
                public class Rate : Object
                {
                    // Required marks this element as mandatory in the schema. In XML the value is
                    // carried as a string, and Adapter4 converts it to and from LocalDateTime, so
                    // the accepted text format depends on that adapter.
                    [XmlElement(Name = "RatesFrom", Required = true, Type = typeof(string))]
                    [XmlJavaTypeAdapter(typeof(Adapter4))]
                    [XmlSchemaType(Name = "dateTime")]
                    protected internal java.time.LocalDateTime ratesFrom;

                    [XmlElement(Name = "RatesTo", Required = true, Type = typeof(string))]
                    [XmlJavaTypeAdapter(typeof(Adapter4))]
                    [XmlSchemaType(Name = "dateTime")]
                    protected internal java.time.LocalDateTime ratesTo;

                    // Elements without Required are optional. When such an element is absent, the
                    // field stays null, so callers of the matching getter must handle null.
                    [XmlElement(Name = "RateTable")]
                    protected internal java.math.BigInteger rateTable;

                    [XmlElement(Name = "StandardRate")]
                    protected internal java.math.BigDecimal standardRate;

                    [XmlElement(Name = "StandardRateFormat")]
                    protected internal java.math.BigInteger standardRateFormat;

                    [XmlElement(Name = "OvertimeRate")]
                    protected internal java.math.BigDecimal overtimeRate;

                    [XmlElement(Name = "OvertimeRateFormat")]
                    protected internal java.math.BigInteger overtimeRateFormat;

                    [XmlElement(Name = "CostPerUse")]
                    protected internal java.math.BigDecimal costPerUse;

                    public virtual java.time.LocalDateTime getRatesFrom()
                    {
                        return ratesFrom;
                    }

                    public virtual void setRatesFrom(java.time.LocalDateTime value)
                    {
                        ratesFrom = value;
                    }

                    public virtual java.time.LocalDateTime getRatesTo()
                    {
                        return ratesTo;
                    }

                    public virtual void setRatesTo(java.time.LocalDateTime value)
                    {
                        ratesTo = value;
                    }

                    public virtual java.math.BigInteger getRateTable()
                    {
                        return rateTable;
                    }

                    public virtual void setRateTable(java.math.BigInteger value)
                    {
                        rateTable = value;
                    }

                    public virtual java.math.BigDecimal getStandardRate()
                    {
                        return standardRate;
                    }

                    public virtual void setStandardRate(java.math.BigDecimal value)
                    {
                        standardRate = value;
                    }

                    public virtual java.math.BigInteger getStandardRateFormat()
                    {
                        return standardRateFormat;
                    }

                    public virtual void setStandardRateFormat(java.math.BigInteger value)
                    {
                        standardRateFormat = value;
                    }

                    public virtual java.math.BigDecimal getOvertimeRate()
                    {
                        return overtimeRate;
                    }

                    public virtual void setOvertimeRate(java.math.BigDecimal value)
                    {
                        overtimeRate = value;
                    }

                    public virtual java.math.BigInteger getOvertimeRateFormat()
                    {
                        return overtimeRateFormat;
                    }

                    public virtual void setOvertimeRateFormat(java.math.BigInteger value)
                    {
                        overtimeRateFormat = value;
                    }

                    public virtual java.math.BigDecimal getCostPerUse()
                    {
                        return costPerUse;
                    }

                    public virtual void setCostPerUse(java.math.BigDecimal value)
                    {
                        costPerUse = value;
                    }

                }

            }

        }

    }

    [XmlAccessorType(XmlAccessType.FIELD)]
    [XmlType(Name = "", propOrder = new string[] { "task" })]
    public partial class Tasks : Object
    {
        // Each Task element in the document becomes one entry in this raw list. There is no
        // setter, so callers fill the list through the instance that getTask returns.
        [XmlElement(Name = "Task")]
        protected internal java.util.List task;

        public virtual java.util.List getTask()
        {
            // After unmarshalling, the field is null if no Task elements were present, so the list
            // is created here on the first call. Later calls return the same instance, which means
            // changes to the returned list change the bound data itself.
            if (task == null)
            {
                task = new java.util.ArrayList();
            }
            return task;
        }
    }
}
