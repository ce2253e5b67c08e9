/*
 * Converts java.time.LocalDateTime values to and from XML text. Formatting and parsing are
 * delegated to DatatypeConverter.printDateTime and parseDateTime, so the date-time text format is
 * defined there.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter4 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.time.LocalDateTime value)
	{
		return DatatypeConverter.printDateTime(value);
	}
	
	public virtual java.time.LocalDateTime unmarshal(string value)
	{
		return DatatypeConverter.parseDateTime(value);
	}
	
	public Adapter4()
	{
	}
	
	
	/// <summary>
	/// The binder supplies the value as object. Casting it to LocalDateTime picks the typed
	/// overload, and an argument of another type makes the cast throw.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.time.LocalDateTime)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
