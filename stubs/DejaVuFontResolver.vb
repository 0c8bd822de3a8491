' Stand-in for the Windows GDI fonts that PDFsharp 1.50 reads through user32/gdi32, which Mono on Linux
' does not have: a PDFsharp font resolver that serves Debian's DejaVu Sans (package fonts-dejavu-core)
' for every face clPDF asks for, regular and bold.
Imports System.IO
Imports PdfSharp.Fonts

Namespace Stubs

    Public Class DejaVuFontResolver
        Implements IFontResolver

        Private Const FontFolder As String = "/usr/share/fonts/truetype/dejavu/"

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"))
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(FontFolder & faceName & ".ttf")
        End Function
    End Class

End Namespace
