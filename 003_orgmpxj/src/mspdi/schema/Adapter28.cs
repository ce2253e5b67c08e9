/*
 * Converts percent-complete numbers between java.lang.Number and XML text. Both directions go
 * through DatatypeConverter.printPercentComplete and parsePercentComplete, and nothing is cached
 * between calls.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter28 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.lang.Number value)
	{
		return DatatypeConverter.printPercentComplete(value);
	}
	
	public virtual java.lang.Number unmarshal(string value)
	{
		return DatatypeConverter.parsePercentComplete(value);
	}
	
	public Adapter28()
	{
	}
	
	
	/// <summary>
	/// This untyped override is hidden from editor completion. It casts to Number so the call
	/// reaches the typed marshal method.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((java.lang.Number)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
