' Stand-in for the Windows screen copy (BitBlt of gdi32.dll), which cannot be had here; compiled into
' the program, where the reports call it to picture the station map. It copies nothing: the map
' picture that its callers save stays blank.
Module Gdi32

    Public Function BitBlt(hDestDC As IntPtr, x As Integer, y As Integer, nWidth As Integer, nHeight As Integer, hSrcDC As IntPtr, xSrc As Integer, ySrc As Integer, dwRop As Integer) As Boolean
        Return True
    End Function

End Module
