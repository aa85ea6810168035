/*
 * Yes/no flag whose values are fixed explicitly as 0 for No and 1 for Yes.
 */
namespace Talratra.Testplan.Common.TestStep
{
	/// <summary>
	/// EnumThreadFullDepthType
	/// </summary>
	public enum EnumThreadFullDepthType
	{
		No = 0,
		Yes = 1
	}
}
