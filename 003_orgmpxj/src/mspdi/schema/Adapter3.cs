/*
 * Passes string values through DatatypeConverter.printString and parseString when text is written
 * to or read from XML. Because both sides are strings, both object overrides cast to string.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter3 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(string value)
	{
		return DatatypeConverter.printString(value);
	}
	
	public virtual string unmarshal(string value)
	{
		return DatatypeConverter.parseString(value);
	}
	
	public Adapter3()
	{
	}
	
	
	/// <summary>
	/// The cast matters here: with the argument still typed object, this call would bind to this
	/// same override and recurse.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((string)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
