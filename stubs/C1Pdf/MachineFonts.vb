' Part of the stand-in for C1.C1Pdf: the font source for PDFsharp. It finds the machine's TrueType
' file for a family and style (Tahoma in the reports) through fontconfig, the same matching that
' System.Drawing uses under Mono, and hands PDFsharp the file's bytes.
Imports System.IO
Imports PdfSharp.Fonts

Namespace C1.C1Pdf

    Friend Class MachineFonts
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim pattern As String = familyName & If(isBold, ":bold", "") & If(isItalic, ":italic", "") & ":fontformat=TrueType"
            Dim psi As New ProcessStartInfo("fc-match", "-f ""%{file}"" """ & pattern & """") With {
                .UseShellExecute = False, .RedirectStandardOutput = True}
            Using p As Process = Process.Start(psi)
                Dim file As String = p.StandardOutput.ReadToEnd().Trim()
                p.WaitForExit()
                Return New FontResolverInfo(file)
            End Using
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(faceName)
        End Function

    End Class

End Namespace
