/*
 * Direction argument for both ConvertMfp template methods, valued zero or one.
 */
namespace KMJoumonAPI;

public enum ConvertDirectionEnum
{
    X86toPPC = 0,
    PPCtoX86 = 1
}
