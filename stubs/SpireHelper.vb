' Stand-in for SpireHelper, the maker's PDF helper, which cannot be had: PdfToImage renders the
' PDF's first page to a JPEG by handing on to Debian's pdftoppm (poppler-utils).
Imports System.Diagnostics
Imports System.IO

Namespace SpireHelper
    Public Class SpireHelper
        ''' <summary>Paths written with backslashes are turned into this machine's.</summary>
        Public Shared Sub PdfToImage(ByVal pdfPath As String, ByVal imagePath As String)
            pdfPath = pdfPath.Replace("\", "/")
            imagePath = imagePath.Replace("\", "/")
            Dim prefix As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Dim info As New ProcessStartInfo("pdftoppm", String.Format("-jpeg -f 1 -l 1 -singlefile ""{0}"" ""{1}""", pdfPath, prefix))
            info.UseShellExecute = False
            info.RedirectStandardError = True
            Using p As Process = Process.Start(info)
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New IOException("pdftoppm: " & err)
            End Using
            If File.Exists(imagePath) Then File.Delete(imagePath)
            File.Move(prefix & ".jpg", imagePath)
        End Sub
    End Class
End Namespace
