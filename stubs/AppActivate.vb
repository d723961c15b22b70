' Stand-in, off Windows, for the Visual Basic runtime's AppActivate, which under Mono looks only at
' the forms of its own process. It gives the X input focus to the shown window whose title
' (_NET_WM_NAME) is Title, through libX11, and throws ArgumentException, as the runtime does, when
' no window has that title. SoftwareKeyboard.vbproj compiles it only when not built on Windows.
Imports System.Runtime.InteropServices
Imports System.Text

Module AppActivateX11

    Private Const X11 As String = "libX11.so.6"

    <DllImport(X11)> Private Function XOpenDisplay(ByVal Name As IntPtr) As IntPtr
    End Function
    <DllImport(X11)> Private Function XCloseDisplay(ByVal Display As IntPtr) As Integer
    End Function
    <DllImport(X11)> Private Function XDefaultRootWindow(ByVal Display As IntPtr) As IntPtr
    End Function
    <DllImport(X11)> Private Function XInternAtom(ByVal Display As IntPtr, ByVal Name As String, ByVal OnlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport(X11)> Private Function XQueryTree(ByVal Display As IntPtr, ByVal W As IntPtr, ByRef Root As IntPtr,
        ByRef Parent As IntPtr, ByRef Children As IntPtr, ByRef Count As Integer) As Integer
    End Function
    <DllImport(X11)> Private Function XGetWindowAttributes(ByVal Display As IntPtr, ByVal W As IntPtr, ByVal Attributes As IntPtr) As Integer
    End Function
    <DllImport(X11)> Private Function XGetWindowProperty(ByVal Display As IntPtr, ByVal W As IntPtr, ByVal Prop As IntPtr,
        ByVal Offset As IntPtr, ByVal Length As IntPtr, ByVal Delete As Boolean, ByVal ReqType As IntPtr, ByRef ActualType As IntPtr,
        ByRef ActualFormat As Integer, ByRef Count As IntPtr, ByRef BytesAfter As IntPtr, ByRef Data As IntPtr) As Integer
    End Function
    <DllImport(X11)> Private Function XSetInputFocus(ByVal Display As IntPtr, ByVal W As IntPtr, ByVal RevertTo As Integer, ByVal Time As IntPtr) As Integer
    End Function
    <DllImport(X11)> Private Function XFree(ByVal Data As IntPtr) As Integer
    End Function

    Public Sub AppActivate(ByVal Title As String)
        Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Try
            Dim W As IntPtr = FindWindow(Display, XDefaultRootWindow(Display), XInternAtom(Display, "_NET_WM_NAME", False), Title)
            If W = IntPtr.Zero Then Throw New ArgumentException("Process '" & Title & "' was not found.")
            ' RevertToParent, CurrentTime
            XSetInputFocus(Display, W, 2, IntPtr.Zero)
        Finally
            XCloseDisplay(Display)
        End Try
    End Sub

    ''' <summary>
    ''' Searches W and the windows below it, topmost first, skipping what is not shown.
    ''' </summary>
    Private Function FindWindow(ByVal Display As IntPtr, ByVal W As IntPtr, ByVal NameAtom As IntPtr, ByVal Title As String) As IntPtr
        If Not IsShown(Display, W) Then Return IntPtr.Zero
        If WindowName(Display, W, NameAtom) = Title Then Return W
        Dim Root, Parent, Children As IntPtr : Dim Count As Integer
        If XQueryTree(Display, W, Root, Parent, Children, Count) = 0 Then Return IntPtr.Zero
        Try
            For I As Integer = Count - 1 To 0 Step -1
                Dim Found As IntPtr = FindWindow(Display, Marshal.ReadIntPtr(Children, I * IntPtr.Size), NameAtom, Title)
                If Found <> IntPtr.Zero Then Return Found
            Next
        Finally
            If Children <> IntPtr.Zero Then XFree(Children)
        End Try
        Return IntPtr.Zero
    End Function

    Private Function IsShown(ByVal Display As IntPtr, ByVal W As IntPtr) As Boolean
        Dim Attributes As IntPtr = Marshal.AllocHGlobal(256)
        Try
            ' map_state of XWindowAttributes lies at 92 on 64-bit and at 68 on 32-bit; 2 is IsViewable.
            Return XGetWindowAttributes(Display, W, Attributes) <> 0 AndAlso
                Marshal.ReadInt32(Attributes, If(IntPtr.Size = 8, 92, 68)) = 2
        Finally
            Marshal.FreeHGlobal(Attributes)
        End Try
    End Function

    Private Function WindowName(ByVal Display As IntPtr, ByVal W As IntPtr, ByVal NameAtom As IntPtr) As String
        Dim ActualType, Count, BytesAfter, Data As IntPtr : Dim ActualFormat As Integer
        XGetWindowProperty(Display, W, NameAtom, IntPtr.Zero, New IntPtr(1024), False, IntPtr.Zero,
                           ActualType, ActualFormat, Count, BytesAfter, Data)
        If Data = IntPtr.Zero Then Return ""
        Dim Bytes(Count.ToInt32 - 1) As Byte
        Marshal.Copy(Data, Bytes, 0, Bytes.Length)
        XFree(Data)
        Return Encoding.UTF8.GetString(Bytes)
    End Function

End Module
