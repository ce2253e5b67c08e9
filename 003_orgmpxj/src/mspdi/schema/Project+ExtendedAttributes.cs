/*
 * Binds the list of allowed entries for one extended attribute in Project XML using Jakarta XML
 * Binding. ValueList holds Value children in document order, and each Value has a required ID plus
 * optional text, description and phonetic strings. The binder reads and writes the fields
 * directly, so the getters and setters only serve program code.
 */
using IKVM.Attributes;
using jakarta.xml.bind.annotation;
using java.lang;
using java.math;
using java.util;
using System.Runtime.CompilerServices;

namespace org.mpxj.mspdi.schema;

public partial class Project
{
	public partial class ExtendedAttributes
	{
		public partial class ExtendedAttribute
		{
			/// <summary>
			/// With FIELD access the binder fills the value field straight from the Value elements,
			/// so the field stays null after reading a document that has none.
			/// </summary>
			[XmlAccessorType(XmlAccessType.__Enum.FIELD)]
			[XmlType(Name = "", PropOrder = new string[] { "value" })]
			public class ValueList
			{
				[XmlElement(Name = "Value", Required = true)]
				[Signature("Ljava/util/List<Lorg/mpxj/mspdi/schema/Project$ExtendedAttributes$ExtendedAttribute$ValueList$Value;>;")]
				protected internal List value;

				[LineNumberTable(17326)]
				public ValueList()
				{
				}

				[Signature("()Ljava/util/List<Lorg/mpxj/mspdi/schema/Project$ExtendedAttributes$ExtendedAttribute$ValueList$Value;>;")]
				[LineNumberTable(new byte[]
				{
					142,
					156,
					162,
					140,
					140
				})]
				public virtual List getValue()
				{
					// The list is created on first request and the same instance is returned after
					// that; with no setter, adding to this live list is how entries get added.
					if (this.value == null)
					{
						this.value = new ArrayList();
					}
					return this.value;
				}

				[XmlAccessorType(XmlAccessType.__Enum.FIELD)]
				[XmlType(Name = "", PropOrder = new string[] { })]
				public class Value
				{
					// The ID is marked required for the XML form, but setID stores whatever it is
					// given, null included, so keeping it set is up to the caller.
					[XmlElement(Name = "ID", Required = true)]
					protected internal BigInteger id;

					[XmlElement(Name = "Value")]
					protected internal string value;

					[XmlElement(Name = "Description")]
					protected internal string description;

					[XmlElement(Name = "Phonetic")]
					protected internal string phonetic;

					[LineNumberTable(17386)]
					public Value()
					{
					}

					[LineNumberTable(17404)]
					public virtual BigInteger getID()
					{
						return this.id;
					}

					[LineNumberTable(new byte[]
					{
						142,
						140,
						98,
						104
					})]
					public virtual void setID(BigInteger value)
					{
						this.id = value;
					}

					[LineNumberTable(17430)]
					public virtual string getValue()
					{
						return this.value;
					}

					[LineNumberTable(new byte[]
					{
						142,
						134,
						162,
						104
					})]
					public virtual void setValue(string value)
					{
						this.value = value;
					}

					[LineNumberTable(17456)]
					public virtual string getDescription()
					{
						return this.description;
					}

					[LineNumberTable(new byte[]
					{
						142,
						127,
						98,
						104
					})]
					public virtual void setDescription(string value)
					{
						this.description = value;
					}

					[LineNumberTable(17482)]
					public virtual string getPhonetic()
					{
						return this.phonetic;
					}

					[LineNumberTable(new byte[]
					{
						142,
						121,
						162,
						104
					})]
					public virtual void setPhonetic(string value)
					{
						this.phonetic = value;
					}
				}
			}
		}
	}
}
