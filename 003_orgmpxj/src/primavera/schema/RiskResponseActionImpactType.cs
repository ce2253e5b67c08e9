/*
 * Maps one risk response action impact record to and from XML, tying a response action to a risk,
 * a project and a risk threshold level by both readable ids and numeric object ids. The attributes
 * tell the XML binding how each field becomes a child element, and the getter and setter pairs
 * read and write those same fields. The object holds plain data with no checks: every field starts
 * null and stays null until a setter runs or the binding fills it. Callers read or set the fields
 * in any order.
 */
using jakarta.xml.bind.annotation;
using jakarta.xml.bind.annotation.adapters;

namespace org.mpxj.primavera.schema {
    /// <summary>
    /// Field access makes the binding read and write the fields directly, so the getters and
    /// setters below are not used for XML and can change without affecting the format.
    /// </summary>
    [XmlAccessorType(XmlAccessType.__Enum.FIELD)]
    [XmlType(name = "RiskResponseActionImpactType", propOrder = new string[] {
        "createDate", "createUser", "isBaseline", "isTemplate", "lastUpdateDate",
        "lastUpdateUser", "projectId", "projectName", "projectObjectId",
        "riskId", "riskObjectId", "riskResponseActionId", "riskResponseActionName",
        "riskResponseActionObjectId", "riskThresholdLevelCode", "riskThresholdLevelName",
        "riskThresholdLevelObjectId", "riskThresholdName", "riskThresholdObjectId"
    })]
    public class RiskResponseActionImpactType : java.lang.Object
    {
        // The element is declared as string with a nillable flag, and Adapter4 converts that text
        // to and from the date field; a null date is written as an element marked nil rather than
        // left out.
        [XmlElement(name = "CreateDate", type = typeof(string), nillable = true)]
        [XmlJavaTypeAdapter(typeof(Adapter4))]
        [XmlSchemaType(name = "dateTime")]
        protected internal java.time.LocalDateTime createDate;

        // Adapter1 sits between the element text and this string field, and the same adapter is
        // used on every string field in the class.
        [XmlElement(name = "CreateUser")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string createUser;

        // The flag is boxed, so null means the element was absent; Adapter2 converts the string
        // element to and from the Boolean.
        [XmlElement(name = "IsBaseline", type = typeof(string))]
        [XmlJavaTypeAdapter(typeof(Adapter2))]
        [XmlSchemaType(name = "boolean")]
        protected internal java.lang.Boolean isBaseline;

        [XmlElement(name = "IsTemplate", type = typeof(string))]
        [XmlJavaTypeAdapter(typeof(Adapter2))]
        [XmlSchemaType(name = "boolean")]
        protected internal java.lang.Boolean isTemplate;

        // Like the create date, this element is nillable, so clearing the field still writes an
        // empty nil element.
        [XmlElement(name = "LastUpdateDate", type = typeof(string), nillable = true)]
        [XmlJavaTypeAdapter(typeof(Adapter4))]
        [XmlSchemaType(name = "dateTime")]
        protected internal java.time.LocalDateTime lastUpdateDate;

        [XmlElement(name = "LastUpdateUser")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string lastUpdateUser;

        [XmlElement(name = "ProjectId")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string projectId;

        [XmlElement(name = "ProjectName")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string projectName;

        // Numeric object ids carry no adapter and use the binding's default integer mapping; a
        // null leaves the element out.
        [XmlElement(name = "ProjectObjectId")]
        protected internal java.lang.Integer projectObjectId;

        [XmlElement(name = "RiskId")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string riskId;

        [XmlElement(name = "RiskObjectId")]
        protected internal java.lang.Integer riskObjectId;

        [XmlElement(name = "RiskResponseActionId")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string riskResponseActionId;

        [XmlElement(name = "RiskResponseActionName")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string riskResponseActionName;

        [XmlElement(name = "RiskResponseActionObjectId")]
        protected internal java.lang.Integer riskResponseActionObjectId;

        [XmlElement(name = "RiskThresholdLevelCode")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string riskThresholdLevelCode;

        [XmlElement(name = "RiskThresholdLevelName")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string riskThresholdLevelName;

        [XmlElement(name = "RiskThresholdLevelObjectId")]
        protected internal java.lang.Integer riskThresholdLevelObjectId;

        [XmlElement(name = "RiskThresholdName")]
        [XmlJavaTypeAdapter(typeof(Adapter1))]
        protected internal string riskThresholdName;

        [XmlElement(name = "RiskThresholdObjectId")]
        protected internal java.lang.Integer riskThresholdObjectId;

        // Accessors return the stored reference as-is and setters assign without validation, so a
        // null passed in is kept and affects the XML output.
        public virtual java.time.LocalDateTime getCreateDate() { return createDate; }

        public virtual void setCreateDate(java.time.LocalDateTime value) { createDate = value; }

        public virtual string getCreateUser() { return createUser; }

        public virtual void setCreateUser(string value) { createUser = value; }

        // The getter takes the "is" prefix because the field is a Boolean, and it returns null
        // when the element was missing, so callers must check for null before unboxing.
        public virtual java.lang.Boolean isIsBaseline() { return isBaseline; }

        public virtual void setIsBaseline(java.lang.Boolean value) { isBaseline = value; }

        public virtual java.lang.Boolean isIsTemplate() { return isTemplate; }

        public virtual void setIsTemplate(java.lang.Boolean value) { isTemplate = value; }

        public virtual java.time.LocalDateTime getLastUpdateDate() { return lastUpdateDate; }

        public virtual void setLastUpdateDate(java.time.LocalDateTime value) { lastUpdateDate = value; }

        public virtual string getLastUpdateUser() { return lastUpdateUser; }

        public virtual void setLastUpdateUser(string value) { lastUpdateUser = value; }

        public virtual string getProjectId() { return projectId; }

        public virtual void setProjectId(string value) { projectId = value; }

        public virtual string getProjectName() { return projectName; }

        public virtual void setProjectName(string value) { projectName = value; }

        // The object id and the readable ProjectId and ProjectName are set on their own, so
        // nothing keeps the three consistent with each other.
        public virtual java.lang.Integer getProjectObjectId() { return projectObjectId; }

        public virtual void setProjectObjectId(java.lang.Integer value) { projectObjectId = value; }

        public virtual string getRiskId() { return riskId; }

        public virtual void setRiskId(string value) { riskId = value; }

        public virtual java.lang.Integer getRiskObjectId() { return riskObjectId; }

        public virtual void setRiskObjectId(java.lang.Integer value) { riskObjectId = value; }

        public virtual string getRiskResponseActionId() { return riskResponseActionId; }

        public virtual void setRiskResponseActionId(string value) { riskResponseActionId = value; }

        public virtual string getRiskResponseActionName() { return riskResponseActionName; }

        public virtual void setRiskResponseActionName(string value) { riskResponseActionName = value; }

        public virtual java.lang.Integer getRiskResponseActionObjectId() { return riskResponseActionObjectId; }

        public virtual void setRiskResponseActionObjectId(java.lang.Integer value) { riskResponseActionObjectId = value; }

        // Code, name and object id for the threshold level are stored as separate fields, and
        // setting one leaves the others unchanged.
        public virtual string getRiskThresholdLevelCode() { return riskThresholdLevelCode; }

        public virtual void setRiskThresholdLevelCode(string value) { riskThresholdLevelCode = value; }

        public virtual string getRiskThresholdLevelName() { return riskThresholdLevelName; }

        public virtual void setRiskThresholdLevelName(string value) { riskThresholdLevelName = value; }

        public virtual java.lang.Integer getRiskThresholdLevelObjectId() { return riskThresholdLevelObjectId; }

        public virtual void setRiskThresholdLevelObjectId(java.lang.Integer value) { riskThresholdLevelObjectId = value; }

        public virtual string getRiskThresholdName() { return riskThresholdName; }

        public virtual void setRiskThresholdName(string value) { riskThresholdName = value; }

        public virtual java.lang.Integer getRiskThresholdObjectId() { return riskThresholdObjectId; }

        // Like every other setter here, this one only assigns the field, and the new value appears
        // in the XML the next time the object is written.
        public virtual void setRiskThresholdObjectId(java.lang.Integer value) { riskThresholdObjectId = value; }
    }
}
