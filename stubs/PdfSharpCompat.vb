' Stand-in for the PDFsharp 1.x font-style API, which the program's print code was written for.
' PDFsharp 6 renamed the enum to XFontStyleEx; this structure (same full name, so it wins over the
' library's) keeps XFontStyle.Regular/Bold/Italic/BoldItalic and converts both ways to XFontStyleEx.
' Its shared constructor installs a font resolver, because PDFsharp 6 finds no fonts on Linux by itself:
' every family is drawn with Liberation Sans (Arial metrics, Debian fonts-liberation2), else DejaVu Sans.
Imports System.IO
Imports PdfSharp.Fonts

Namespace Global.PdfSharp.Drawing

    Public Structure XFontStyle
        Private ReadOnly _value As XFontStyleEx

        Public Shared ReadOnly Regular As XFontStyle = New XFontStyle(XFontStyleEx.Regular)
        Public Shared ReadOnly Bold As XFontStyle = New XFontStyle(XFontStyleEx.Bold)
        Public Shared ReadOnly Italic As XFontStyle = New XFontStyle(XFontStyleEx.Italic)
        Public Shared ReadOnly BoldItalic As XFontStyle = New XFontStyle(XFontStyleEx.BoldItalic)
        Public Shared ReadOnly Underline As XFontStyle = New XFontStyle(XFontStyleEx.Underline)
        Public Shared ReadOnly Strikeout As XFontStyle = New XFontStyle(XFontStyleEx.Strikeout)

        Shared Sub New()
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New LinuxFontResolver()
        End Sub

        Private Sub New(value As XFontStyleEx)
            _value = value
        End Sub

        Public Shared Widening Operator CType(style As XFontStyle) As XFontStyleEx
            Return style._value
        End Operator

        Public Shared Widening Operator CType(style As XFontStyleEx) As XFontStyle
            Return New XFontStyle(style)
        End Operator
    End Structure

    Friend Class LinuxFontResolver
        Implements IFontResolver

        Private Shared ReadOnly Folders As String() = {"/usr/share/fonts/truetype/liberation2/", "/usr/share/fonts/truetype/liberation/"}

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim suffix As String = If(bold, If(italic, "BoldItalic", "Bold"), If(italic, "Italic", "Regular"))
            For Each folder In Folders
                If File.Exists(folder & "LiberationSans-" & suffix & ".ttf") Then Return New FontResolverInfo(folder & "LiberationSans-" & suffix & ".ttf")
            Next
            Dim dejaVu As String = "/usr/share/fonts/truetype/dejavu/DejaVuSans" & If(bold, "-Bold", "") & ".ttf"
            Return New FontResolverInfo(dejaVu, False, italic)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(faceName)
        End Function
    End Class

End Namespace
