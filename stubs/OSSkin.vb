' Stand-in for the OSSkin skinning engine, a commercial renderer: it only holds the style and
' the licence that the main window sets, and draws nothing. No licence key is made.
Imports System.ComponentModel

Namespace SkinSoft.OSSkin

    ' The values that the main window's skin list sets (pilihwarna).
    Public Enum SkinStyle
        XpSilver = 1
        XpOlive = 2
        XpRoyale = 3
        Office2007Blue = 4
        Office2007Black = 5
        Office2007Silver = 6
        Office2010Blue = 7
        Office2010Silver = 8
        VistaBlue = 9
        VistaBlack = 10
        VistaSilver = 11
        VistaAero = 12
        AeroBlue = 13
        AeroBlack = 14
        AeroSilver = 15
        MacOSAqua = 16
        MacOSTiger = 17
        MacOSLeopard = 19
        MacOSItun = 20
        MacOSSilver = 21
        MacOSBrush = 22
    End Enum

    Public Class OSSkin
        Inherits Component
        Implements ISupportInitialize

        Public Property Style As SkinStyle
        Public Property License As Licensing.OSSkinLicense

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace SkinSoft.OSSkin.Licensing
    Public Class OSSkinLicense
    End Class
End Namespace
