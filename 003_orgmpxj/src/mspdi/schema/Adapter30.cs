/*
 * Converts java.util.UUID values to and from XML text for JAXB. It delegates to
 * DatatypeConverter.printUUID and parseUUID and keeps no state between calls.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter30 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter30()
	{
	}
	
	
	/// <summary>
	/// The cast to UUID sends the call to the typed overload, and any other argument type makes the
	/// cast throw.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.util.UUID)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
