' Flashes a window's caption and taskbar button by filling a FLASHWINFO structure and passing it
' to the Win32 FlashWindowEx function. Each Flash overload builds its structure through
' Create_FLASHWINFO and then makes the call. The overloads without a count flash until the window
' comes to the foreground. The overloads with a count flash that many times. Each overload returns
' False only when an exception is thrown.
Imports System.Runtime.InteropServices

Public Class FlashWindow
    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order, matching the native structure that
    ''' FlashWindowEx reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure FLASHWINFO
        Public cbSize As UInt32
        Public hwnd As IntPtr
        Public dwFlags As UInt32
        Public uCount As UInt32
        Public dwTimeOut As UInt32
    End Structure

    Public Const FLASHW_STOP As UInt32 = 0
    Public Const FLASHW_CAPTION As UInt32 = 1
    Public Const FLASHW_TRAY As UInt32 = 2
    Public Const FLASHW_ALL As UInt32 = 3
    Public Const FLASHW_TIMER As UInt32 = 4
    ''' <summary>
    ''' 12 combines the timer bit (4) with the stop-on-foreground bit (8).
    ''' </summary>
    Public Const FLASHW_TIMERNOFG As UInt32 = 12

    Public Function Flash(ByVal form As System.Windows.Forms.Form) As Boolean
        Dim fWInfo As FLASHWINFO
        Try
            ' The flags are FLASHW_ALL Or FLASHW_TIMERNOFG = 15, with the maximum count, so
            ' flashing continues until the form is activated; a timeout of 0 uses the system
            ' default rate.
            fWInfo = CType( _
               Create_FLASHWINFO(form.Handle, FlashWindow.FLASHW_ALL Or FlashWindow.FLASHW_TIMERNOFG, UInt32.MaxValue, _
                                 0), FLASHWINFO)

            FlashWindowEx(fWInfo)

            ' True means only that no exception occurred; the result of FlashWindowEx is not
            ' examined.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only FLASHW_ALL is set here, so the window flashes count times and then stops, even if it is
    ''' already in the foreground.
    ''' </summary>
    Public Function Flash(ByVal form As System.Windows.Forms.Form, ByVal count As UInt32) As Boolean
        Dim fWInfo As FLASHWINFO
        Try
            fWInfo = CType( _
               Create_FLASHWINFO(form.Handle, FlashWindow.FLASHW_ALL, count, _
                                 0), FLASHWINFO)

            FlashWindowEx(fWInfo)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This does the same as the Form overload but takes a raw handle.
    ''' </summary>
    Public Function Flash(ByVal hwnd As IntPtr) As Boolean
        Dim fWInfo As FLASHWINFO
        Try
            fWInfo = CType( _
               Create_FLASHWINFO(hwnd, FlashWindow.FLASHW_ALL Or FlashWindow.FLASHW_TIMERNOFG, UInt32.MaxValue, _
                                 0), FLASHWINFO)

            FlashWindowEx(fWInfo)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function Flash(ByVal hwnd As IntPtr, ByVal count As UInt32) As Boolean
        Dim fWInfo As FLASHWINFO
        Try
            fWInfo = CType( _
               Create_FLASHWINFO(hwnd, FlashWindow.FLASHW_ALL, count, _
                                 0), FLASHWINFO)

            FlashWindowEx(fWInfo)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function Create_FLASHWINFO(ByVal handle As IntPtr, ByVal flags As UInt32, ByVal count As UInt32, _
                                       ByVal timeout As UInt32) As Object
        Dim fi As New FLASHWINFO
        ' FlashWindowEx requires cbSize to hold the structure's marshalled size.
        fi.cbSize = Convert.ToUInt32(Marshal.SizeOf(fi))
        fi.hwnd = handle
        fi.dwFlags = flags
        fi.uCount = count
        fi.dwTimeOut = timeout
        ' The structure is boxed as Object, which is why each caller unboxes it with CType before
        ' passing it ByRef.
        Return fi
    End Function

    'BOOL WINAPI FlashWindowEx( __in  PFLASHWINFO pwfi);
    Private Declare Function FlashWindowEx Lib "user32.dll" (ByRef pwfi As FLASHWINFO) As Boolean
End Class
