/*
 * Four-member enumeration with implicit values zero through three.
 */
namespace ParametricDataDotNetStandard.Test
{
    public enum SetParams
    {
        Alpha,
        Bravo,
        Charlie,
        Delta,
    }
}
