/*
 * Converts java.time.LocalTime values to and from XML text. Calls go through
 * DatatypeConverter.printTime and parseTime, and the adapter holds no fields.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter5 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.time.LocalTime value)
	{
		return DatatypeConverter.printTime(value);
	}
	
	public virtual java.time.LocalTime unmarshal(string value)
	{
		return DatatypeConverter.parseTime(value);
	}
	
	public Adapter5()
	{
	}
	
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.time.LocalTime)obj);
	}
	
	/// <summary>
	/// Read text is cast to string so the typed unmarshal, which calls parseTime, is chosen over
	/// this untyped override, which would otherwise recurse.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
