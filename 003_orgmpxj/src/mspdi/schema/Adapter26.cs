/*
 * Converts percent-complete numbers between java.lang.Number and XML text. It relies entirely on
 * DatatypeConverter.printPercentComplete and parsePercentComplete, so any rounding or range
 * handling happens there.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter26 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(java.lang.Number value)
	{
		return DatatypeConverter.printPercentComplete(value);
	}
	
	public virtual java.lang.Number unmarshal(string value)
	{
		return DatatypeConverter.parsePercentComplete(value);
	}
	
	public Adapter26()
	{
	}
	
	
	/// <summary>
	/// The cast to Number selects the typed overload. An argument that is not a Number makes the
	/// cast throw before any formatting happens.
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
