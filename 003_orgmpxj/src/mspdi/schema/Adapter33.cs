/*
 * Converts java.util.UUID values to and from XML text for JAXB binding. Each direction delegates
 * to the matching DatatypeConverter method, and no state is held.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter33 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter33()
	{
	}
	
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.util.UUID)obj);
	}
	
	/// <summary>
	/// Casting the incoming object to string selects the typed unmarshal. Without the cast, this
	/// call would recurse into this override.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
