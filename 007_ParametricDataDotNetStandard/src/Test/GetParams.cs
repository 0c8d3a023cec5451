/*
 * Four-member enumeration with implicit values zero through three.
 */
namespace ParametricDataDotNetStandard.Test
{
    public enum GetParams
    {
        Tango,
        Uniform,
        Victor,
        Whiskey
    }
}
