/*
 * Outcome codes of a solve: 0 is undefined, 1 to 5 are LP results and 101 to 103 are integer
 * results.
 */
namespace LanroVio
{
    public enum PRINEZOSolutionStatusTyp
    {
        UndefinedSolutionStatus = 0,
        LPOptimalSolution = 1,
        LPInfeasible = 2,
        LPUnbounded = 3,
        LPOnlyPrimalFeasible = 4,
        LPOnlyDualFeasible = 5,
        IPOptimalSolution = 101,
        IPSubOptimalSolution = 102,
        IPNoSolution = 103,
    }
}
