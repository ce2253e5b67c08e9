/*
 * Binds the outline-code definitions of a Project XML document using Jakarta XML Binding.
 * OutlineCodes wraps a list of OutlineCode entries. Each entry carries a GUID, field identity and
 * aliases, a nested Values block, six optional yes/no flags and a Masks block whose Mask children
 * each hold a level, type, length and separator. The binder works on the fields directly and
 * writes child elements in each PropOrder, so the getters and setters only serve program code.
 * Lists are created on first request and changed in place, while single-object children are plain
 * references that stay null until set.
 */
using IKVM.Attributes;
using jakarta.xml.bind.annotation;
using jakarta.xml.bind.annotation.adapters;
using java.lang;
using java.math;
using java.util;
using System.Runtime.CompilerServices;

namespace org.mpxj.mspdi.schema;

public partial class Project
{
	[XmlAccessorType(XmlAccessType.__Enum.FIELD)]
	[XmlType(Name = "", PropOrder = new string[] { "outlineCode" })]
	public partial class OutlineCodes
	{
		[XmlAccessorType(XmlAccessType.__Enum.FIELD)]
		[XmlType(Name = "", PropOrder = new string[] { "guid", "fieldID", "fieldName", "alias", "phoneticAlias", "values", "enterprise", "enterpriseOutlineCodeAlias", "resourceSubstitutionEnabled", "leafOnly", "allLevelsRequired", "onlyTableValuesAllowed", "showIndent", "masks" })]
		public partial class OutlineCode
		{
			// In the XML this is text, which Type = typeof(string) declares; Adapter32 converts
			// between that text and the UUID held here when reading and writing.
			[XmlElement(Name = "Guid", Required = true, Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter32))]
			protected internal UUID guid;

			[XmlElement(Name = "FieldID")]
			protected internal string fieldID;

			[XmlElement(Name = "FieldName")]
			protected internal string fieldName;

			[XmlElement(Name = "Alias")]
			protected internal string alias;

			[XmlElement(Name = "PhoneticAlias")]
			protected internal string phoneticAlias;

			// The nested Values block is held as one object that stays null when the element is
			// absent; setValues replaces the whole block and does not merge.
			[XmlElement(Name = "Values")]
			protected internal Project.OutlineCodes.OutlineCode.Values values;

			// All six flag fields use java.lang.Boolean through Adapter1 with the boolean schema
			// type, so each has three states: true, false, or null when the element is missing.
			// Check for null before calling booleanValue.
			[XmlElement(Name = "Enterprise", Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter1))]
			[XmlSchemaType(Name = "boolean")]
			protected internal Boolean enterprise;

			// BigInteger keeps any integer the document holds without overflow, and narrowing it
			// to int or long is left to the caller.
			[XmlElement(Name = "EnterpriseOutlineCodeAlias")]
			protected internal BigInteger enterpriseOutlineCodeAlias;

			[XmlElement(Name = "ResourceSubstitutionEnabled", Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter1))]
			[XmlSchemaType(Name = "boolean")]
			protected internal Boolean resourceSubstitutionEnabled;

			[XmlElement(Name = "LeafOnly", Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter1))]
			[XmlSchemaType(Name = "boolean")]
			protected internal Boolean leafOnly;

			[XmlElement(Name = "AllLevelsRequired", Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter1))]
			[XmlSchemaType(Name = "boolean")]
			protected internal Boolean allLevelsRequired;

			[XmlElement(Name = "OnlyTableValuesAllowed", Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter1))]
			[XmlSchemaType(Name = "boolean")]
			protected internal Boolean onlyTableValuesAllowed;

			[XmlElement(Name = "ShowIndent", Type = typeof(string))]
			[XmlJavaTypeAdapter(typeof(Adapter1))]
			[XmlSchemaType(Name = "boolean")]
			protected internal Boolean showIndent;

			[XmlElement(Name = "Masks")]
			protected internal Project.OutlineCodes.OutlineCode.Masks masks;

			// The binder creates each instance through this empty constructor before it fills the
			// fields, so every field starts out null.
			[LineNumberTable(17775)]
			public OutlineCode()
			{
			}

			[LineNumberTable(17829)]
			public virtual string getFieldID()
			{
				return this.fieldID;
			}

			[LineNumberTable(17803)]
			public virtual UUID getGuid()
			{
				return this.guid;
			}

			[LineNumberTable(17881)]
			public virtual string getAlias()
			{
				return this.alias;
			}

			[LineNumberTable(17933)]
			public virtual Project.OutlineCodes.OutlineCode.Values getValues()
			{
				return this.values;
			}

			// The stored Boolean is returned as it is, so null means the flag was absent rather
			// than false.
			[LineNumberTable(17959)]
			public virtual Boolean isEnterprise()
			{
				return this.enterprise;
			}

			[LineNumberTable(18063)]
			public virtual Boolean isAllLevelsRequired()
			{
				return this.allLevelsRequired;
			}

			[LineNumberTable(18037)]
			public virtual Boolean isLeafOnly()
			{
				return this.leafOnly;
			}

			[LineNumberTable(18089)]
			public virtual Boolean isOnlyTableValuesAllowed()
			{
				return this.onlyTableValuesAllowed;
			}

			[LineNumberTable(18011)]
			public virtual Boolean isResourceSubstitutionEnabled()
			{
				return this.resourceSubstitutionEnabled;
			}

			[LineNumberTable(18115)]
			public virtual Boolean isShowIndent()
			{
				return this.showIndent;
			}

			[LineNumberTable(18141)]
			public virtual Project.OutlineCodes.OutlineCode.Masks getMasks()
			{
				return this.masks;
			}

			// Each setter stores the reference it is given without checking or copying it; a null
			// leaves that element out the next time the object is written.
			[LineNumberTable(new byte[]
			{
				142,
				40,
				66,
				104
			})]
			public virtual void setGuid(UUID value)
			{
				this.guid = value;
			}

			[LineNumberTable(new byte[]
			{
				142,
				34,
				130,
				104
			})]
			public virtual void setFieldID(string value)
			{
				this.fieldID = value;
			}

			[LineNumberTable(17855)]
			public virtual string getFieldName()
			{
				return this.fieldName;
			}

			[LineNumberTable(new byte[]
			{
				142,
				27,
				66,
				104
			})]
			public virtual void setFieldName(string value)
			{
				this.fieldName = value;
			}

			[LineNumberTable(new byte[]
			{
				142,
				21,
				130,
				104
			})]
			public virtual void setAlias(string value)
			{
				this.alias = value;
			}

			[LineNumberTable(17907)]
			public virtual string getPhoneticAlias()
			{
				return this.phoneticAlias;
			}

			[LineNumberTable(new byte[]
			{
				142,
				14,
				66,
				104
			})]
			public virtual void setPhoneticAlias(string value)
			{
				this.phoneticAlias = value;
			}

			[LineNumberTable(new byte[]
			{
				142,
				8,
				130,
				104
			})]
			public virtual void setValues(Project.OutlineCodes.OutlineCode.Values value)
			{
				this.values = value;
			}

			[LineNumberTable(new byte[]
			{
				142,
				1,
				66,
				104
			})]
			public virtual void setEnterprise(Boolean value)
			{
				this.enterprise = value;
			}

			[LineNumberTable(17985)]
			public virtual BigInteger getEnterpriseOutlineCodeAlias()
			{
				return this.enterpriseOutlineCodeAlias;
			}

			[LineNumberTable(new byte[]
			{
				141,
				251,
				130,
				104
			})]
			public virtual void setEnterpriseOutlineCodeAlias(BigInteger value)
			{
				this.enterpriseOutlineCodeAlias = value;
			}

			[LineNumberTable(new byte[]
			{
				141,
				244,
				66,
				104
			})]
			public virtual void setResourceSubstitutionEnabled(Boolean value)
			{
				this.resourceSubstitutionEnabled = value;
			}

			[LineNumberTable(new byte[]
			{
				141,
				238,
				130,
				104
			})]
			public virtual void setLeafOnly(Boolean value)
			{
				this.leafOnly = value;
			}

			[LineNumberTable(new byte[]
			{
				141,
				231,
				66,
				104
			})]
			public virtual void setAllLevelsRequired(Boolean value)
			{
				this.allLevelsRequired = value;
			}

			[LineNumberTable(new byte[]
			{
				141,
				225,
				130,
				104
			})]
			public virtual void setOnlyTableValuesAllowed(Boolean value)
			{
				this.onlyTableValuesAllowed = value;
			}

			[LineNumberTable(new byte[]
			{
				141,
				218,
				66,
				104
			})]
			public virtual void setShowIndent(Boolean value)
			{
				this.showIndent = value;
			}

			[LineNumberTable(new byte[]
			{
				141,
				212,
				130,
				104
			})]
			public virtual void setMasks(Project.OutlineCodes.OutlineCode.Masks value)
			{
				this.masks = value;
			}

			// Masks wraps the repeating Mask elements. Its list field can be null after reading a
			// document with no Mask elements, and getMask covers that case.
			[XmlAccessorType(XmlAccessType.__Enum.FIELD)]
			[XmlType(Name = "", PropOrder = new string[] { "mask" })]
			public class Masks
			{
				[XmlElement(Name = "Mask")]
				[Signature("Ljava/util/List<Lorg/mpxj/mspdi/schema/Project$OutlineCodes$OutlineCode$Masks$Mask;>;")]
				protected internal List mask;

				[LineNumberTable(18201)]
				public Masks()
				{
				}

				[Signature("()Ljava/util/List<Lorg/mpxj/mspdi/schema/Project$OutlineCodes$OutlineCode$Masks$Mask;>;")]
				[LineNumberTable(new byte[]
				{
					141,
					193,
					130,
					140,
					140
				})]
				public virtual List getMask()
				{
					// The first call allocates an empty ArrayList and later calls return that same
					// object, so changes made through the returned list are what gets written out.
					if (this.mask == null)
					{
						this.mask = new ArrayList();
					}
					return this.mask;
				}

				// PropOrder fixes the write order as Level, Type, Length, then Separator. None of
				// these is marked required, so any of them may be null.
				[XmlAccessorType(XmlAccessType.__Enum.FIELD)]
				[XmlType(Name = "", PropOrder = new string[] { "level", "type", "length", "separator" })]
				public class Mask
				{
					// Level, Type and Length are kept as BigInteger so values of any size survive
					// reading, and nothing here interprets what the numbers mean.
					[XmlElement(Name = "Level")]
					protected internal BigInteger level;

					[XmlElement(Name = "Type")]
					protected internal BigInteger type;

					[XmlElement(Name = "Length")]
					protected internal BigInteger length;

					[XmlElement(Name = "Separator")]
					protected internal string separator;

					[LineNumberTable(18274)]
					public Mask()
					{
					}

					[LineNumberTable(18344)]
					public virtual BigInteger getLength()
					{
						return this.length;
					}

					[LineNumberTable(18292)]
					public virtual BigInteger getLevel()
					{
						return this.level;
					}

					[LineNumberTable(18370)]
					public virtual string getSeparator()
					{
						return this.separator;
					}

					[LineNumberTable(18318)]
					public virtual BigInteger getType()
					{
						return this.type;
					}

					[LineNumberTable(new byte[]
					{
						141,
						174,
						98,
						104
					})]
					public virtual void setLevel(BigInteger value)
					{
						this.level = value;
					}

					[LineNumberTable(new byte[]
					{
						141,
						168,
						162,
						104
					})]
					public virtual void setType(BigInteger value)
					{
						this.type = value;
					}

					[LineNumberTable(new byte[]
					{
						141,
						161,
						98,
						104
					})]
					public virtual void setLength(BigInteger value)
					{
						this.length = value;
					}

					[LineNumberTable(new byte[]
					{
						141,
						155,
						162,
						104
					})]
					public virtual void setSeparator(string value)
					{
						this.separator = value;
					}
				}
			}
		}

		// The repeating OutlineCode elements are kept in document order. There is no setter, so
		// entries are added or removed through the list that getOutlineCode returns.
		[XmlElement(Name = "OutlineCode")]
		[Signature("Ljava/util/List<Lorg/mpxj/mspdi/schema/Project$OutlineCodes$OutlineCode;>;")]
		protected internal List outlineCode;

		[LineNumberTable(17621)]
		public OutlineCodes()
		{
		}

		[Signature("()Ljava/util/List<Lorg/mpxj/mspdi/schema/Project$OutlineCodes$OutlineCode;>;")]
		[LineNumberTable(new byte[]
		{
			142,
			82,
			130,
			140,
			140
		})]
		public virtual List getOutlineCode()
		{
			// This follows the same lazy pattern as getMask: the field stays null until first
			// requested, and then one ArrayList serves for the life of the object.
			if (this.outlineCode == null)
			{
				this.outlineCode = new ArrayList();
			}
			return this.outlineCode;
		}
	}
}
