/*
 * Maps TaskType values to and from their XML text form. The typed methods forward to
 * DatatypeConverter.printTaskType and parseTaskType, and the object overrides route binder calls
 * to them.
 */
namespace org.mpxj.mspdi.schema;

public class Adapter24 : jakarta.xml.bind.annotation.adapters.XmlAdapter
{
	
	public virtual string marshal(TaskType value)
	{
		return DatatypeConverter.printTaskType(value);
	}
	
	public virtual TaskType unmarshal(string value)
	{
		return DatatypeConverter.parseTaskType(value);
	}
	
	public Adapter24()
	{
	}
	
	
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object marshal(object obj)
	{
		return marshal((TaskType)obj);
	}
	
	/// <summary>
	/// On reading, the binder passes element text as object, so it is cast to string before being
	/// parsed into a TaskType.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public override object unmarshal(object obj)
	{
		return unmarshal((string)obj);
	}
}
