/*
 * Source CPU kind passed to VerifyMatchMN along with its matching template.
 */
namespace KMJoumonAPI;

public enum TargetCPUEnum
{
    PowerPC = 0,
    Pentium = 1
}
