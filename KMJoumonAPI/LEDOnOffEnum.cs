/*
 * States for SetLED's second argument, valued 210, 220 and 230.
 */
namespace KMJoumonAPI;

public enum LEDOnOffEnum
{
    Lighting = 210,
    LightsOut = 220,
    FLASHING = 230
}
