Namespace PLCAP
''' <summary>
''' The cameras (PLC.Cam.cloneobject.visionOperates(i).CaptureImage), one per camera of Camera.
''' </summary>
Partial Public Class PlcController

    Public Shared Cam As New QuintinAvision.VisionCameras(Camera.Ratio.Length)

End Class
End Namespace
