/*
 * Modes passed to AssetHelper.Register; components use Normal and Demand.
 */
namespace Salad
{
    public enum LoadType
    {
        Normal = 0,
        PreLoad,
        Demand
    }
}
