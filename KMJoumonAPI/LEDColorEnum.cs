/*
 * Colors for SetLED, numbered 110, 120 and 130.
 */
namespace KMJoumonAPI;

public enum LEDColorEnum
{
    Green = 110,
    Red = 120,
    Orange = 130
}
