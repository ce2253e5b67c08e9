/*
 * Maps AccrueType values to and from XML text for JAXB by delegating to
 * DatatypeConverter.printAccrueType and parseAccrueType. The adapter has no fields of its own.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter25 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(AccrueType value)
	{
		return DatatypeConverter.printAccrueType(value);
	}
	
	public virtual AccrueType unmarshal(string value)
	{
		return DatatypeConverter.parseAccrueType(value);
	}
	
	public Adapter25()
	{
	}
	
	
	/// <summary>
	/// This untyped override casts its argument to AccrueType so the call reaches the typed marshal
	/// method instead of itself.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((AccrueType)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
