/*
 * Resolves a string by key; the wizard window registers an implementation in the IoC container.
 */
namespace Ixdalin.CertMakerComponent.CustomControl
{
    public interface IResourceManager
    {
        string GetString(string key);
    }
}
