/*
 * Converts java.util.UUID values to and from XML text for JAXB. Writing goes through
 * DatatypeConverter.printUUID and reading goes through parseUUID, with no stored state.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter23 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter23()
	{
	}
	
	
	/// <summary>
	/// Without the cast, this call would resolve back to this object overload and recurse. With it,
	/// the call goes to the typed UUID method.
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
