/*
 * Comparison operators for filter conditions, with fixed values 0 to 7.
 */
namespace LanreMex.Cyralia
{
    public enum FilterOperator
    {
        Equal = 0,
        NotEqual = 1,
        LessThan = 2,
        LessThanOrEqual = 3,
        GreaterThan = 4,
        GreaterThanOrEqual = 5,
        Like = 6,
        NotLike = 7,
    }
}
