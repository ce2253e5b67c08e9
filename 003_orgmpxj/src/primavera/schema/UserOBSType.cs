/*
 * Holds ten optional values that an XML binder fills from and writes to one element: two
 * timestamps, four user or name strings and three integer identifiers, plus a profile name.
 * Unmarshalling sets the fields directly and marshalling reads them in the listed element order.
 * The get and set pairs only return and store the fields, with no checks, so null or any other
 * value passes through unchanged.
 */
using System;

namespace org.mpxj.primavera.schema
{
	/// <summary>
	/// With field access, the binder reads and writes the fields and skips the getters and setters,
	/// so logic added to an accessor has no effect on XML. The propOrder list must name every bound
	/// field, so renaming a field means updating this list too.
	/// </summary>
	[global::jakarta.xml.bind.annotation.XmlAccessorTypeAttribute(global::jakarta.xml.bind.annotation.XmlAccessType.__Enum.FIELD)]
	[global::jakarta.xml.bind.annotation.XmlTypeAttribute(name="UserOBSType", propOrder=new string[] {"createDate", "createUser", "lastUpdateDate", "lastUpdateUser", "obsName", "obsObjectId", "profileName", "projectProfileObjectId", "userName", "userObjectId"})]
	public class UserOBSType : global::java.lang.Object
	{
		// Adapter4 converts between the LocalDateTime field and its String form in the XML.
		// Because the element is nillable, a null date is written as an element marked xsi:nil
		// instead of being left out.
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(nillable=true, type=typeof(global::java.lang.String), name="CreateDate")]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name="dateTime")]
		protected internal global::java.time.LocalDateTime createDate;
		
		// Every text value passes through Adapter1 when read and when written. The element is not
		// nillable, so a null string drops the element from the output.
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="CreateUser")]
		protected internal string createUser;
		
		// This date is handled like CreateDate: it is converted through Adapter4, and a null value
		// is written as a nil element.
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter4))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(nillable=true, type=typeof(global::java.lang.String), name="LastUpdateDate")]
		[global::jakarta.xml.bind.annotation.XmlSchemaTypeAttribute(name="dateTime")]
		protected internal global::java.time.LocalDateTime lastUpdateDate;
		
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="LastUpdateUser")]
		protected internal string lastUpdateUser;
		
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="OBSName")]
		protected internal string obsName;
		
		// This Integer is boxed, so null can mean the element was absent, which keeps it distinct
		// from an id of zero. A null value leaves the element out of the output.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="OBSObjectId")]
		protected internal global::java.lang.Integer obsObjectId;
		
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="ProfileName")]
		protected internal string profileName;
		
		// There is no adapter, so the element text is parsed directly as an integer, and a null
		// value omits the element.
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="ProjectProfileObjectId")]
		protected internal global::java.lang.Integer projectProfileObjectId;
		
		[global::jakarta.xml.bind.annotation.adapters.XmlJavaTypeAdapterAttribute(typeof(global::org.mpxj.primavera.schema.Adapter1))]
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="UserName")]
		protected internal string userName;
		
		[global::jakarta.xml.bind.annotation.XmlElementAttribute(name="UserObjectId")]
		protected internal global::java.lang.Integer userObjectId;
		
		// The binder needs this no-argument constructor to create instances while reading XML.
		// Every field starts as null until an element or a setter fills it.
		[global::IKVM.Attributes.LineNumberTable(89)]
		public UserOBSType()
		{
		}
		
		[global::IKVM.Attributes.LineNumberTable(113)]
		public virtual global::java.time.LocalDateTime getCreateDate()
		{
			// This returns null when CreateDate was missing or nil in the source, so callers must
			// check before using the value.
			return this.createDate;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 111, 130, 104 })]
		public virtual void setCreateDate(global::java.time.LocalDateTime value)
		{
			// The value is stored as given, with no validation. A null value makes a later write
			// emit a nil CreateDate element.
			this.createDate = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(139)]
		public virtual string getCreateUser()
		{
			return this.createUser;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 104, 66, 104 })]
		public virtual void setCreateUser(string value)
		{
			this.createUser = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(165)]
		public virtual global::java.time.LocalDateTime getLastUpdateDate()
		{
			return this.lastUpdateDate;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 98, 130, 104 })]
		public virtual void setLastUpdateDate(global::java.time.LocalDateTime value)
		{
			this.lastUpdateDate = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(191)]
		public virtual string getLastUpdateUser()
		{
			return this.lastUpdateUser;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 91, 66, 104 })]
		public virtual void setLastUpdateUser(string value)
		{
			this.lastUpdateUser = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(217)]
		public virtual string getOBSName()
		{
			return this.obsName;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 85, 130, 104 })]
		public virtual void setOBSName(string value)
		{
			this.obsName = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(243)]
		public virtual global::java.lang.Integer getOBSObjectId()
		{
			// This may return null, so unboxing the result straight to an int throws when the
			// element was absent.
			return this.obsObjectId;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 78, 66, 104 })]
		public virtual void setOBSObjectId(global::java.lang.Integer value)
		{
			this.obsObjectId = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(269)]
		public virtual string getProfileName()
		{
			return this.profileName;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 72, 130, 104 })]
		public virtual void setProfileName(string value)
		{
			this.profileName = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(295)]
		public virtual global::java.lang.Integer getProjectProfileObjectId()
		{
			return this.projectProfileObjectId;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 65, 66, 104 })]
		public virtual void setProjectProfileObjectId(global::java.lang.Integer value)
		{
			this.projectProfileObjectId = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(321)]
		public virtual string getUserName()
		{
			return this.userName;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 59, 130, 104 })]
		public virtual void setUserName(string value)
		{
			this.userName = value;
		}
		
		[global::IKVM.Attributes.LineNumberTable(347)]
		public virtual global::java.lang.Integer getUserObjectId()
		{
			return this.userObjectId;
		}
		
		[global::IKVM.Attributes.LineNumberTable(new byte[] { 159, 52, 66, 104 })]
		public virtual void setUserObjectId(global::java.lang.Integer value)
		{
			// Setting null here removes UserObjectId from the next output, because the element is
			// not nillable.
			this.userObjectId = value;
		}
	}
}
