/*
 * Converts task UIDs between java.lang.Integer and XML text for JAXB binding. Each direction is
 * handed to DatatypeConverter.printTaskUID or parseTaskUID, and no state is kept between calls.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter22 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.lang.Integer value)
	{
		return DatatypeConverter.printTaskUID(value);
	}
	
	public virtual java.lang.Integer unmarshal(string value)
	{
		return DatatypeConverter.parseTaskUID(value);
	}
	
	public Adapter22()
	{
	}
	
	
	/// <summary>
	/// The binder calls this untyped override. The cast picks the Integer overload, and any other
	/// argument type makes the cast throw.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.lang.Integer)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
