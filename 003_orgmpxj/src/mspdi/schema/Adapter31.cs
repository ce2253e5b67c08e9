/*
 * Converts UUIDs to and from XML text through DatatypeConverter.printUUID and parseUUID. The
 * binder reaches these typed methods only through the object overrides.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter31 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter31()
	{
	}
	
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.util.UUID)obj);
	}
	
	/// <summary>
	/// Element text arrives as object and is cast to string, so the typed parseUUID path runs
	/// instead of this override.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
