using System;

namespace org.mpxj.primavera.schema
{
    /// <summary>
    /// Fields are bound directly rather than through the getters and setters, so renaming a field
    /// changes the mapping unless its XmlElement name is kept. The propOrder list must name every
    /// bound field exactly once, and it fixes the order in which child elements are written.
    /// </summary>
    [global::jakarta.xml.bind.annotation.XmlAccessorType(global::jakarta.xml.bind.annotation.XmlAccessType.FIELD)]
    [global::jakarta.xml.bind.annotation.XmlType(name = "RoleCodeTypeType", propOrder = new string[] {
        "createDate",
        "createUser",
        "isSecureCode",
        "lastUpdateDate",
        "lastUpdateUser",
        "length",
        "name",
        "objectId",
        "sequenceNumber",
    })]
    public class RoleCodeTypeType : java.lang.Object
    {
        // The adapter converts between the XML string and LocalDateTime, which is why the declared
        // element type is String. Because the element is nillable, a null date is written as an
        // element marked nil rather than being left out.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "CreateDate", type = typeof(global::System.String), nillable = true)]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
        [global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
        protected internal global::java.time.LocalDateTime createDate;

        // Adapter1 sits between the element text and this string field. The same adapter is used
        // for every user and name field in this type.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "CreateUser")]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
        protected internal string createUser;

        // Adapter2 maps the schema boolean text to a boxed Boolean. A missing element leaves the
        // field null, which callers must tell apart from false.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "IsSecureCode", type = typeof(global::System.String))]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter2))]
        [global::jakarta.xml.bind.annotation.XmlSchemaType(name = "boolean")]
        protected internal global::java.lang.Boolean isSecureCode;

        // This has the same nillable date handling as CreateDate, so a null value is still written
        // as an element marked nil.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "LastUpdateDate", type = typeof(global::System.String), nillable = true)]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
        [global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
        protected internal global::java.time.LocalDateTime lastUpdateDate;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "LastUpdateUser")]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
        protected internal string lastUpdateUser;

        // This is a boxed Integer with no adapter, so an absent element gives null rather than
        // zero. Callers that unbox it must check for null first.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "Length")]
        protected internal global::java.lang.Integer length;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "Name")]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
        protected internal string name;

        // ObjectId has no nillable flag, so a null value leaves the element out of the output
        // entirely.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "ObjectId")]
        protected internal global::java.lang.Integer objectId;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "SequenceNumber")]
        protected internal global::java.lang.Integer sequenceNumber;

        /// <summary>
        ///     Sets the value of the objectId property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link Integer }
        /// </summary>
        public virtual void setObjectId(java.lang.Integer value)
        {
            objectId = value;
        }

        /// <summary>
        ///     Sets the value of the name property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setName(string value)
        {
            name = value;
        }

        /// <summary>
        ///     Sets the value of the sequenceNumber property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link Integer }
        /// </summary>
        public virtual void setSequenceNumber(java.lang.Integer value)
        {
            sequenceNumber = value;
        }

        /// <summary>
        ///     Sets the value of the isSecureCode property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link Boolean }
        /// </summary>
        public virtual void setIsSecureCode(java.lang.Boolean value)
        {
            isSecureCode = value;
        }

        /// <summary>
        ///     Sets the value of the length property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link Integer }
        /// </summary>
        public virtual void setLength(java.lang.Integer value)
        {
            length = value;
        }

        // The public no-argument constructor is needed by the binding runtime to create instances
        // when reading XML. Every field starts as null.
        public RoleCodeTypeType() : base()
        {
        }

        /// <summary>
        ///     Gets the value of the createDate property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual java.time.LocalDateTime getCreateDate()
        {
            return createDate;
        }

        /// <summary>
        ///     Sets the value of the createDate property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setCreateDate(java.time.LocalDateTime value)
        {
            createDate = value;
        }

        /// <summary>
        ///     Gets the value of the createUser property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual string getCreateUser()
        {
            return createUser;
        }

        /// <summary>
        ///     Sets the value of the createUser property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setCreateUser(string value)
        {
            createUser = value;
        }

        /// <summary>
        ///     Gets the value of the isSecureCode property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link Boolean }
        /// </summary>
        public virtual global::java.lang.Boolean isIsSecureCode()
        {
            return isSecureCode;
        }

        /// <summary>
        ///     Gets the value of the lastUpdateDate property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual java.time.LocalDateTime getLastUpdateDate()
        {
            return lastUpdateDate;
        }

        /// <summary>
        ///     Sets the value of the lastUpdateDate property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setLastUpdateDate(java.time.LocalDateTime value)
        {
            lastUpdateDate = value;
        }

        /// <summary>
        ///     Gets the value of the lastUpdateUser property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual string getLastUpdateUser()
        {
            return lastUpdateUser;
        }

        /// <summary>
        ///     Sets the value of the lastUpdateUser property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setLastUpdateUser(string value)
        {
            lastUpdateUser = value;
        }

        /// <summary>
        ///     Gets the value of the length property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link Integer }
        /// </summary>
        public virtual global::java.lang.Integer getLength()
        {
            return length;
        }

        /// <summary>
        ///     Gets the value of the name property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual string getName()
        {
            return name;
        }

        /// <summary>
        ///     Gets the value of the objectId property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link Integer }
        /// </summary>
        public virtual global::java.lang.Integer getObjectId()
        {
            return objectId;
        }

        /// <summary>
        ///     Gets the value of the sequenceNumber property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link Integer }
        /// </summary>
        public virtual global::java.lang.Integer getSequenceNumber()
        {
            return sequenceNumber;
        }
    }

}
