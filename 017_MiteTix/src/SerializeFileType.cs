/*
 * Numbers the two serialization formats, binary and SOAP, from one.
 */
namespace MiteTix
{
	public enum SerializeFileType
	{
		Binary = 1,
		Soap = 2,
    }

}
