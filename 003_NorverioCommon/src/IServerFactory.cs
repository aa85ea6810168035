/*
 * Contract for the factories: hand out a cached license server, possibly null, or drop it.
 */
using Norverio.LicenseService.Interfaces;

namespace Norverio.Common
{
    interface IServerFactory
    {
        ILicenseServer GetLicenseServer();
        void Reset();
    }
}
