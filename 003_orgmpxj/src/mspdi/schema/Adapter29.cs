/*
 * Converts java.util.UUID values to and from XML text for JAXB. DatatypeConverter.printUUID
 * handles writing, parseUUID handles reading, and the adapter itself holds no state.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter29 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter29()
	{
	}
	
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.util.UUID)obj);
	}
	
	/// <summary>
	/// Casting to string selects the typed unmarshal method. Without it, this override would call
	/// itself repeatedly.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
