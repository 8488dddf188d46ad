/*
 * Codes for how a solver run ended: 0 is undefined, 1 to 99 belong to LP runs and 101 to 199 to
 * integer runs. Both groups are laid out alike, 100 apart: finished first, errors from 10, limit
 * codes from 20, and one more code at 99.
 */
namespace LanroVio
{
    public enum PRINEZOSolverStatusTyp
    {
        UndefinedSolverStatus = 0,
        LPFinished = 1,
        LPInputError = 10,
        LPOutputError = 11,
        LPNumericError = 12,
        LPInternalSystemError = 13,
        LPGeneralError = 14,
        LPxmiterReached = 20,
        LPxmxtlpReached = 21,
        LPxmitipReached = 22,
        LPxmxnenExceeded = 23,
        LPxmxdskExceeded = 24,
        LPOtherResourceLimitReached = 25,
        LPxfriteReached = 99,
        IPFinished = 101,
        IPInputError = 110,
        IPOutputError = 111,
        IPNumericError = 112,
        IPInternalSystemError = 113,
        IPGeneralError = 114,
        IPxmxnodReached = 120,
        IPxmxminReached = 121,
        IPxmxdskExceeded = 122,
        IPNodesBufferTooSmall = 123,
        IPOtherResourceLimitReached = 124,
        IPxfrndsReached = 199,
    }
}
