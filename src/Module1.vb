Imports BytescoutSWFToVideo
Imports System.Runtime.InteropServices
Module Module1
    Sub Main()
        Dim swfToAvi As SWFToVideo = New SWFToVideoClass()

        swfToAvi.RegistrationName = "demo"
        swfToAvi.RegistrationKey = "demo"

        swfToAvi.InputSWFFileName = "HelloWorld.swf"
        ' Set output file name
        swfToAvi.OutputVideoFileName = "result.avi"
        ' Ends conversion after 5000 ms, limiting the video to about five seconds.
        swfToAvi.ConversionTimeOut = 5000

        swfToAvi.OutputWidth = 640
        swfToAvi.OutputHeight = 480
        swfToAvi.RunAndWait()
        ' Release com pointer
        If Marshal.IsComObject(swfToAvi) Then Marshal.ReleaseComObject(swfToAvi)
        ' Cleared so nothing calls the released COM object again.
        swfToAvi = Nothing
        ' Open resulting video file in default associated application
        System.Diagnostics.Process.Start("result.avi")

    End Sub

End Module
