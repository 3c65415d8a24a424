''' <summary>
''' Holds the program-wide state the forms share: the spectrum arrays XnmrHz and Ygraf with their
''' count NPont, the reference name and value, the reference lists and several flags, so a change
''' made by one form is seen by every other. It also declares Win32 GDI and user32 functions, with
''' matching constants and structures, and two helpers that split a path at its last directory
''' separator.
''' </summary>
Module Module1
    Public NotOpen As Boolean
    Public NPontExp As Integer
    ''' <summary>
    ''' Declared with an upper bound of 10, so each of these three arrays has eleven elements,
    ''' indices 0 through 10.
    ''' </summary>
    Public RefList(10) As String
    Public RefValList(10) As Single
    Public RefValListStr(10) As String
    ''' <summary>
    ''' No bounds are given here, so these arrays are Nothing until sized elsewhere; Form2 reads and
    ''' writes indices 1 through NPont, so each needs at least NPont + 1 elements by then.
    ''' </summary>
    Public XnmrHz() As Double
    Public Ygraf() As Integer
    Public RefWidth As Integer
    Public HzPerPoint As Double
    Public NPont As Integer
    Public Reference As String
    Public RefValue As Single
    Public NRefs As Short
    ''' <summary>
    ''' Evaluated once when the module initializes, giving CurPic2.emf in the application's
    ''' directory.
    ''' </summary>
    Public FilNam2 As String = My.Application.Info.DirectoryPath & "\CurPic2.emf"
    Public NoAdjust As Boolean
    Public AutoAdjust As Boolean
    Public Copiando As Boolean
    ''' <summary>
    ''' 14 is the standard Win32 clipboard format identifier for an enhanced metafile handle.
    ''' </summary>
    Public Const CF_ENHMETAFILE As Short = 14
    Public Const TRANSPARENT = 1
    Public Const OPAQUE = 2
    Public Const PS_SOLID = 0
    Public Const OUT_DEFAULT_PRECIS = 0
    Public Const CLIP_DEFAULT_PRECIS = 0
    Public Const DEFAULT_QUALITY = 0
    Public Const DEFAULT_PITCH = 0
    Public Const FF_DONTCARE = 0
    ''' <summary>
    ''' Same field order and 32-bit field size as the Win32 POINT structure.
    ''' </summary>
    Public Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure
    ' Begin: Variables and Structures to draw to a picture box (not in use)
    Public Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function CreateFont Lib "gdi32" Alias "CreateFontA" (ByVal H As Integer, ByVal W As Integer, ByVal E As Integer, ByVal O As Integer, ByVal p4 As Integer, ByVal I As Integer, ByVal u As Integer, ByVal S As Integer, ByVal C As Integer, ByVal OP As Integer, ByVal CP As Integer, ByVal Q As Integer, ByVal PAF As Integer, ByVal F As String) As Integer
    Public Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As IntPtr) As Integer
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Integer
    Public Declare Function SetBkMode Lib "gdi32" (ByVal hdc As IntPtr, ByVal nBkMode As Integer) As Integer
    Public Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Public Declare Function MoveToEx Lib "gdi32" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpPoint As POINTAPI) As Integer
    Public Declare Function LineTo Lib "gdi32" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer) As Integer
    Public Declare Function SetRect Lib "user32" (ByRef lpRect As RECT, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
    Public Declare Function Ellipse Lib "gdi32" (ByVal hdc As IntPtr, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
    Public Declare Function SetPixel Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function GetDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Function ReleaseDC Lib "user32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
    Public Declare Function SetMapMode Lib "gdi32" (ByVal hdc As IntPtr, ByVal nMapMode As Integer) As Integer
    Public Declare Function SetWindowExtEx Lib "gdi32" (ByVal hdc As IntPtr, ByVal nX As Integer, ByVal nY As Integer, ByVal lpSize As System.Drawing.Size) As Integer
    Public Declare Function SetViewportExtEx Lib "gdi32" (ByVal hdc As IntPtr, ByVal nX As Integer, ByVal nY As Integer, ByVal lpSize As System.Drawing.Size) As Integer
    Public Declare Function CloseEnhMetaFile Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Public Declare Function CreateEnhMetaFile Lib "gdi32" Alias "CreateEnhMetaFileA" (ByVal hdcRef As IntPtr, ByVal lpFileName As String, ByRef lpRect As RECT, ByVal lpDescription As String) As Integer
    Public Declare Function DeleteEnhMetaFile Lib "gdi32" (ByVal hemf As Integer) As Integer
    Public Declare Function OpenClipboard Lib "user32" (ByVal hwnd As IntPtr) As Integer
    Public Declare Function CloseClipboard Lib "user32" () As Integer
    Public Declare Function SetClipboardData Lib "user32" (ByVal wFormat As Integer, ByVal hMem As IntPtr) As IntPtr
    Public Declare Function EmptyClipboard Lib "user32" () As Integer
    ' End: Variables and Structures to draw to a picture box (not in use)

    Public Function RemoveLast(ByRef S As String) As String ' To remove  last item from virtual path (like from D:\Data\Xmd1 to D:\Data)
        For i As Int16 = Len(S) To 1 Step -1
            If Mid(S, i, 1) = IO.Path.DirectorySeparatorChar Then
                RemoveLast = Mid(S, 1, i - 1)
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Same backward scan, returning the text after the last separator: D:\Data\Xmd1 gives Mid(S,
    ''' 9, 4) = Xmd1. A path ending in a separator yields an empty string.
    ''' </summary>
    Public Function LastName(ByRef S As String) As String ' To extract the last name from a virtual path 
        For i As Int16 = Len(S) To 1 Step -1
            If Mid(S, i, 1) = IO.Path.DirectorySeparatorChar Then
                LastName = Mid(S, i + 1, Len(S) - i)
                Exit For
            End If
        Next i
    End Function

End Module
