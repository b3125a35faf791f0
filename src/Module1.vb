Imports BytescoutSWFToVideo
Imports System.Runtime.InteropServices
Module Module1
    Sub Main()
        Dim swftomp4 As SWFToVideo = New SWFToVideoClass()

        swftomp4.RegistrationName = "demo"
        swftomp4.RegistrationKey = "demo"

        swftomp4.InputSWFFileName = "HelloWorld.swf"
        ' Set output file name
        swftomp4.OutputVideoFileName = "result.avi"
        ' Ends conversion after 5000 ms, limiting the video to about five seconds.
        swftomp4.ConversionTimeOut = 5000

        swftomp4.OutputWidth = 640
        swftomp4.OutputHeight = 480
        swftomp4.RunAndWait()
        ' Release com pointer
        If Marshal.IsComObject(swftomp4) Then Marshal.ReleaseComObject(swftomp4)
        ' Cleared so nothing calls the released COM object again.
        swftomp4 = Nothing
        ' Open resulting video file in default associated application
        System.Diagnostics.Process.Start("result.avi")

    End Sub

End Module
