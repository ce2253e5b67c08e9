/*
 * Converts CurrencySymbolPosition values to and from XML text for JAXB. Writing uses
 * DatatypeConverter.printCurrencySymbolPosition and reading uses parseCurrencySymbolPosition, and
 * the object overrides route binder calls to these typed methods.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter7 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(CurrencySymbolPosition value)
	{
		return DatatypeConverter.printCurrencySymbolPosition(value);
	}
	
	public virtual CurrencySymbolPosition unmarshal(string value)
	{
		return DatatypeConverter.parseCurrencySymbolPosition(value);
	}
	
	public Adapter7()
	{
	}
	
	
	/// <summary>
	/// This override is hidden from editor completion. It casts to CurrencySymbolPosition so the
	/// call reaches the typed marshal rather than this method.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((CurrencySymbolPosition)obj);
	}
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
