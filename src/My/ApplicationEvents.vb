Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' PDFsharp reads its fonts through Windows GDI; elsewhere the font stand-in from stubs/ serves
        ''' them.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                PdfSharp.Fonts.GlobalFontSettings.FontResolver = New Global.Stubs.DejaVuFontResolver()
            End If
        End Sub

    End Class

End Namespace
