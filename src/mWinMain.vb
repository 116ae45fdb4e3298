Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices  'Das Modul importiert die Bibliotheken, die wir brauchen

Public Module mWinMain

    Private Declare Function GetDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
        'Deklariert die Funktion "GetDC" aus der Datei "user32" in VB
        'Man muss das so schreiben, wie es überall beschrieben ist (und es UNBEDINGT in einem Modul machen!)


    Private Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hdc As IntPtr) As Integer
    Private Declare Function GetPixel Lib "gdi32" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer) As Integer
    Private Declare Function SetPixel Lib "gdi32" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal crColor As Integer) As Integer

    'Die drei Funktionen aus dem Maltest sind perfekt geeignet und müssen eigentlich nicht erklärt werden.
    'Und wieder muss alles so geschrieben sein, wie es hier steht.

    Sub Main()
        MYMAIN() 'Das Programm wird ausgeführt.
        End 'Das Programm ist mit dem Befehl beendet.
    End Sub

    Sub SetPixles(ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal C As Integer)
        Dim hdc As IntPtr = GetDC(hWnd)
        SetPixel(hdc, X, Y, C)
        ReleaseDC(hWnd, hdc)
    End Sub
    'Eine Sub-Prozedur, die mit einer vorgegebenen Farbe einen Pixel bei x/y malt.

    Function GetPixles(ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
        Dim C As Integer
        Dim hdc As IntPtr = GetDC(hWnd)
        ' GetPixel gives -1 (CLR_INVALID) as Integer when the point lies outside the clipping
        ' region.
        C = GetPixel(hdc, X, Y)
        ' Every GetDC is released before returning, because common screen DCs are a limited,
        ' shared resource.
        ReleaseDC(hWnd, hdc)
        Return C
    End Function
    'Eine Function, die den gesuchten Pixel ausliest und das Farbergebnis zurückgibt.

    Private Sub MYMAIN()
        ' Nothing becomes a zero handle, so GetDC returns the whole screen's DC and 20/20 are
        ' screen coordinates. RGB(255, 0, 0) gives 255, with red in the low byte.
        SetPixles(Nothing, 20, 20, RGB(255, 0, 0)) 'zeichnet ein Pixel rot
        Dim color As Integer = GetPixles(Nothing, 20, 20)  'liest ein Pixel aus
        ' Row 22 leaves row 21 untouched between the two dots.
        SetPixles(Nothing, 20, 22, color)  'zeichnet ein anderes Pixel
        MsgBox("Es wurde ein Pixel gemalt, ausgelsen, und noch mal gemalt !!!", , "Ausgabe-Box")
    End Sub

    'Das eigentlich Programm, das die drei Vorherigen nutzt.

End Module
