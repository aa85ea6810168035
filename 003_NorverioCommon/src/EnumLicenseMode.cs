/*
 * Four licensing modes, each with an explicit integer value that stays fixed regardless of member
 * order.
 */
namespace Norverio.Common
{
    public enum EnumLicenseMode
    {
        Local  = 0,
        Network  = 1,
        Cloud  = 2,
        Key = 3
    }

}
