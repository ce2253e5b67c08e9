/*
 * Converts java.util.UUID values to and from XML text for JAXB. It delegates to
 * DatatypeConverter.printUUID and parseUUID and has no state of its own.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter6 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter6()
	{
	}
	
	
	/// <summary>
	/// Without the cast, this call would resolve to this same object overload. The cast sends it to
	/// the UUID method.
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
