/*
 * How filter conditions combine, with And as 0 and Or as 1.
 */
namespace LanreMex.Cyralia
{
    public enum LogicalOperator
    {
        And = 0,
        Or = 1,
    }
}
