/*
 * Lazily builds one cloud LicenseServer from the stored settings and returns that same instance
 * until Reset clears it; the next request after Reset builds a fresh one.
 */
namespace Norverio.Common.Cloud
{
    internal class CloudServerFactory : IServerFactory
    {
        LicenseServer _licenseServer = null;
        Settings _settings;


        internal CloudServerFactory(Settings settings)
        {
            _settings = settings;
        }


        public LicenseService.Interfaces.ILicenseServer GetLicenseServer()
        {
            if(_licenseServer == null)
            {
                _licenseServer = new LicenseServer(_settings);
            }
            return _licenseServer;
        }

        public void Reset()
        {
            _licenseServer = null;
        }
    }
}
