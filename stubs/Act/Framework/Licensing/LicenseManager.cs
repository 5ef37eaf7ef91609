// Stands in for ACT!'s licence manager (ActFramework.LicenseManager; outside code that can't be had): the edition that
// runs. The stand-in is the full product with teams, so its tier is Premium.
namespace Act.Framework.Licensing
{
    public class LicenseManager
    {
        internal LicenseManager() { }

        public Act.Shared.Licensing.ProductTier ProductTier { get { return Act.Shared.Licensing.ProductTier.Premium; } }
    }
}
