/*
 * Namespace-level delegate carrying one status message, separate from Network's nested
 * StateCallBack.
 */
namespace DalleLix
{
    public delegate void StateCallBack(string errorMessage);
}
