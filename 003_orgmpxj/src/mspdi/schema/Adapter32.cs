/*
 * Handles conversion of java.util.UUID values to and from their XML text form by calling
 * DatatypeConverter.printUUID and parseUUID. No instance state is involved.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter32 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.util.UUID value)
	{
		return DatatypeConverter.printUUID(value);
	}
	
	public virtual java.util.UUID unmarshal(string value)
	{
		return DatatypeConverter.parseUUID(value);
	}
	
	public Adapter32()
	{
	}
	
	
	/// <summary>
	/// This override is hidden from editors. It casts to UUID so the call binds to the typed
	/// marshal rather than recursing.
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
