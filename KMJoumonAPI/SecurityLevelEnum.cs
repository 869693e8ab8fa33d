/*
 * Values for SecurityLevel, spaced by ten from LOW_LEVEL 10 to HIGH_LEVEL 50.
 */
namespace KMJoumonAPI;

public enum SecurityLevelEnum
{
    HIGH_LEVEL = 50,
    MIDDLE_HIGH_LEVEL = 40,
    MIDDLE_LEVEL = 30,
    MIDDLE_LOW_LEVEL = 20,
    LOW_LEVEL = 10
}
