/*
 * Status values passed to OnCapture handlers, where zero means Success.
 */
namespace KMJoumonAPI;

public enum CaptureStatusEnum
{
    Success = 0,
    Timeout = 1,
    Nocamera = 2,
    CameraGetout = 3,
    UnknownError = 4
}
