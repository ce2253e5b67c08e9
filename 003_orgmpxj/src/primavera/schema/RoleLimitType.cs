using System;

namespace org.mpxj.primavera.schema
{
    /// <summary>
    /// As in the role code type, fields are bound directly and propOrder fixes the element order.
    /// Adding a field requires a matching entry in that list.
    /// </summary>
    [global::jakarta.xml.bind.annotation.XmlAccessorType(global::jakarta.xml.bind.annotation.XmlAccessType.FIELD)]
    [global::jakarta.xml.bind.annotation.XmlType(name = "RoleLimitType", propOrder = new string[] {
        "createDate",
        "createUser",
        "effectiveDate",
        "lastUpdateDate",
        "lastUpdateUser",
        "maxUnitsPerTime",
        "objectId",
        "roleObjectId",
    })]
    public class RoleLimitType : java.lang.Object
    {
        [global::jakarta.xml.bind.annotation.XmlElement(name = "CreateDate", type = typeof(global::System.String), nillable = true)]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
        [global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
        protected internal global::java.time.LocalDateTime createDate;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "CreateUser")]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
        protected internal string createUser;

        // EffectiveDate uses the same date adapter as the audit stamps but is not nillable. A null
        // value therefore drops the element from the output instead of writing it marked nil.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "EffectiveDate", type = typeof(global::System.String))]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
        [global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
        protected internal global::java.time.LocalDateTime effectiveDate;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "LastUpdateDate", type = typeof(global::System.String), nillable = true)]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter4))]
        [global::jakarta.xml.bind.annotation.XmlSchemaType(name = "dateTime")]
        protected internal global::java.time.LocalDateTime lastUpdateDate;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "LastUpdateUser")]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter1))]
        protected internal string lastUpdateUser;

        // Adapter3 converts the element text to a Double, so the declared element type is String.
        // The element is nillable, so a null limit is written marked nil rather than left out, and
        // a reader can see it as null rather than 0.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "MaxUnitsPerTime", type = typeof(global::System.String), nillable = true)]
        [global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapter(typeof(global::org.mpxj.primavera.schema.Adapter3))]
        protected internal global::java.lang.Double maxUnitsPerTime;

        [global::jakarta.xml.bind.annotation.XmlElement(name = "ObjectId")]
        protected internal global::java.lang.Integer objectId;

        // This holds the ObjectId of the role the limit belongs to. Nothing here checks that such
        // a role exists.
        [global::jakarta.xml.bind.annotation.XmlElement(name = "RoleObjectId")]
        protected internal global::java.lang.Integer roleObjectId;

        // The binding runtime calls this constructor when reading XML, and all fields stay null
        // until their elements are read.
        public RoleLimitType() : base()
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
        ///     Gets the value of the effectiveDate property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual java.time.LocalDateTime getEffectiveDate()
        {
            return effectiveDate;
        }

        /// <summary>
        ///     Sets the value of the effectiveDate property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setEffectiveDate(java.time.LocalDateTime value)
        {
            effectiveDate = value;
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
        ///     Gets the value of the maxUnitsPerTime property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link String }
        /// </summary>
        public virtual global::java.lang.Double getMaxUnitsPerTime()
        {
            return maxUnitsPerTime;
        }

        /// <summary>
        ///     Sets the value of the maxUnitsPerTime property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link String }
        /// </summary>
        public virtual void setMaxUnitsPerTime(global::java.lang.Double value)
        {
            maxUnitsPerTime = value;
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
        ///     Gets the value of the roleObjectId property.
        ///
        ///     @return
        ///     possible object is
        ///         {@link Integer }
        /// </summary>
        public virtual global::java.lang.Integer getRoleObjectId()
        {
            return roleObjectId;
        }

        /// <summary>
        ///     Sets the value of the roleObjectId property.
        ///
        ///     @param value
        ///     allowed object is
        ///         {@link Integer }
        /// </summary>
        public virtual void setRoleObjectId(java.lang.Integer value)
        {
            roleObjectId = value;
        }
    }

}
