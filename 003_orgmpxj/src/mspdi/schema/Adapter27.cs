/*
 * Converts percent-complete values between java.lang.Number and XML text using the same two
 * DatatypeConverter calls as Adapter26. Each adapter class can therefore be attached to a
 * different schema element.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter27 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.lang.Number value)
	{
		return DatatypeConverter.printPercentComplete(value);
	}
	
	public virtual java.lang.Number unmarshal(string value)
	{
		return DatatypeConverter.parsePercentComplete(value);
	}
	
	public Adapter27()
	{
	}
	
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.lang.Number)obj);
	}
	
	/// <summary>
	/// The text read from XML is cast to string so that the typed unmarshal, which calls
	/// parsePercentComplete, is chosen over this override.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
