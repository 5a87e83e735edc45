''' <summary>
''' Turns the whole window of a given form into Desktop Window Manager glass. SetGlass fills a
''' MARGINS structure with -1 on all four sides, which DwmExtendFrameIntoClientArea in dwmapi reads
''' as extending the frame over the entire client area rather than by a set width, and passes it
''' with the form's handle.
''' </summary>
Public Class Glass

    Private Structure MARGINS
        Public cxLeftWidth As Integer
        Public cxRightWidth As Integer
        Public cyTopHeight As Integer
        Public cyBottomHeight As Integer
    End Structure

    <System.Runtime.InteropServices.DllImport("dwmapi.dll")> _
    Private Shared Function DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef pMarInset As MARGINS) As Integer
    End Function

    Public Shared Sub SetGlass(ByVal frm As System.Windows.Forms.Form)
        ' The Desktop Window Manager exists on Windows 6.0 and later only; elsewhere the form stays as it is.
        If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 Then
            Dim margins As New MARGINS
            margins.cxLeftWidth = -1
            margins.cxRightWidth = -1
            margins.cyTopHeight = -1
            margins.cyBottomHeight = -1
            DwmExtendFrameIntoClientArea(frm.Handle, margins)
        End If
    End Sub
End Class
