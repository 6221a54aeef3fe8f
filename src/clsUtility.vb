#Region " Options & Imports "

Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Imaging

#End Region

Public Class clsUtility

#Region " API Declarations "

    Private Declare Function CreateProcess Lib "coredll.dll" (ByVal pszImageName As String, _
        ByVal pszCmdLine As String, ByVal psaProcess As IntPtr, ByVal psaThread As IntPtr, _
        ByVal fInheritHandles As Boolean, ByVal fdwCreate As Integer, _
        ByVal pvEnvironment As IntPtr, ByVal pszCurDir As IntPtr, _
        ByVal psiStartInfo As IntPtr, ByVal pProcInfo As IntPtr) As Integer


#End Region

#Region " Help "

    Public Function CallHelp(Optional ByVal Topic As String = "Main_Contents") As Boolean

        Dim ret As Integer

        ret = CreateProcess("PegHelp.exe", "myCodes lite.htm#" & Topic, _
            IntPtr.Zero, IntPtr.Zero, False, 0, IntPtr.Zero, IntPtr.Zero, _
            IntPtr.Zero, IntPtr.Zero)

        If ret <> 0 Then           ' run & ignore lost time
            Return True
        Else                        ' Help not found or other error
            Return False
        End If

    End Function
#End Region

#Region " Email "

    Public Function SendMail(ByVal Address As String) As Boolean

        Dim ret As Integer

        ret = CreateProcess("tmail.exe", "mailto:" & Address, _
            IntPtr.Zero, IntPtr.Zero, False, 0, IntPtr.Zero, IntPtr.Zero, _
            IntPtr.Zero, IntPtr.Zero)

        If ret <> 0 Then           ' run successfully
            Return True
        Else                                  ' email not found or problem
            Return False
        End If

    End Function

#End Region

#Region " Web "

    Public Function CallWeb(ByVal Address As String) As Boolean

        Dim ret As Integer

        ' note: as of 1006 ie jazz does not like the "//" at the end of http//:
        ret = CreateProcess("iexplore.exe", Address, _
            IntPtr.Zero, IntPtr.Zero, False, 0, IntPtr.Zero, IntPtr.Zero, _
            IntPtr.Zero, IntPtr.Zero)

        If ret <> 0 Then           ' run & ignore lost time
            Return True
        Else                                  ' IE not present
            Return False
        End If

    End Function

#End Region

#Region " Images "

    ' call this to toss a background color into a bitmap so the bitmap can be used in a listview without MS p/invokes
    Public Function FakeTransparency(ByRef bmp As Bitmap, ByVal bgcolor As Color) As Bitmap

        Dim bmRet As Bitmap = New Bitmap(bmp.Width, bmp.Height)       ' content to be returned
        Dim g As Graphics = Graphics.FromImage(bmRet)                              ' graphics of the bitmap to be returned
        Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)              ' rectangle same size as the image
        Dim bgbrush As New SolidBrush(bgcolor)                 ' background brush
        g.FillRectangle(bgbrush, rect)                                      ' fill the image with the background brush
        Dim ia As New ImageAttributes                                       ' image attribute object
        Dim TargetColor As Color = bmp.GetPixel(1, 1)                       ' define target color
        ia.SetColorKey(TargetColor, TargetColor)                            ' declare image attributes
        Dim rectImage As New Rectangle(0, 0, bmp.Width, bmp.Height)         ' define rectagle size for image
        g.DrawImage(bmp, rectImage, 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, ia)    ' draw the bitmap onto the graphics of the image
        ia.Dispose()                                                        ' release the drawing objects
        bgbrush.Dispose()
        g.Dispose()
        Return bmRet        ' return bmp

    End Function

#End Region

#Region " Exe/Assembly Path "

    Public Shared Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase.ToString)
    End Function

#End Region

End Class
