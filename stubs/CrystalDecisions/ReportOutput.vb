' Stand-in support for the report engine's output (CrystalDecisions): writes the report text as a
' plain PDF file (Courier, one text line per report line, as many pages as needed) and names the
' folder that stands for the printer: the AGENT_PRINT_DIR environment variable (default <temp>/agent-print).
Imports System.IO
Imports System.Text

Namespace CrystalDecisions
    Friend Module ReportOutput
        Private Const LinesPerPage As Integer = 58
        Private Const CharsPerLine As Integer = 95

        Friend Function PrintFolder() As String
            Dim folder As String = Environment.GetEnvironmentVariable("AGENT_PRINT_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "agent-print")
            Return folder
        End Function

        Friend Sub WritePdf(ByVal fileName As String, ByVal lines As IList(Of String))
            ' Long lines are wrapped so that nothing falls off the page.
            Dim printable As New List(Of String)
            For Each line As String In lines
                Dim rest As String = If(line, "").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
                Do
                    ' A line longer than 95 characters is cut at that width and continued on the
                    ' next printed line. The real engine instead lays text out in the fields,
                    ' fonts and positions of the designed report.
                    printable.Add(If(rest.Length > CharsPerLine, rest.Substring(0, CharsPerLine), rest))
                    rest = If(rest.Length > CharsPerLine, rest.Substring(CharsPerLine), "")
                Loop While rest <> ""
            Next
            Dim pageCount As Integer = Math.Max(1, (printable.Count + LinesPerPage - 1) \ LinesPerPage)

            Dim latin1 As Encoding = Encoding.GetEncoding(28591)
            Dim output As New MemoryStream()
            Dim offsets As New List(Of Long)
            Dim write As Action(Of String) = Sub(s As String)
                                                 Dim bytes As Byte() = latin1.GetBytes(s)
                                                 output.Write(bytes, 0, bytes.Length)
                                             End Sub
            Dim startObject As Action(Of Integer) = Sub(n As Integer)
                                                        offsets.Add(output.Position)
                                                        write(n & " 0 obj" & vbLf)
                                                    End Sub
            write("%PDF-1.4" & vbLf)
            ' Objects: 1 catalog, 2 page tree, 3 font, then a page and its content stream per page.
            startObject(1)
            write("<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)
            startObject(2)
            Dim kids As New StringBuilder()
            For p As Integer = 0 To pageCount - 1
                kids.Append(4 + 2 * p).Append(" 0 R ")
            Next
            write("<< /Type /Pages /Kids [" & kids.ToString().Trim() & "] /Count " & pageCount & " >>" & vbLf & "endobj" & vbLf)
            startObject(3)
            write("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>" & vbLf & "endobj" & vbLf)
            For p As Integer = 0 To pageCount - 1
                Dim content As New StringBuilder("BT /F1 9 Tf 12 TL 40 750 Td" & vbLf)
                For i As Integer = p * LinesPerPage To Math.Min(printable.Count, (p + 1) * LinesPerPage) - 1
                    content.Append("(").Append(Escape(printable(i))).Append(") Tj T*").Append(vbLf)
                Next
                content.Append("ET")
                Dim stream As Byte() = latin1.GetBytes(content.ToString())
                startObject(4 + 2 * p)
                write("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * p) & " 0 R >>" & vbLf & "endobj" & vbLf)
                startObject(5 + 2 * p)
                write("<< /Length " & stream.Length & " >>" & vbLf & "stream" & vbLf)
                output.Write(stream, 0, stream.Length)
                write(vbLf & "endstream" & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Long = output.Position
            write("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each offset As Long In offsets
                write(offset.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            write("trailer" & vbLf & "<< /Size " & (offsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)

            Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(fileName))
            If folder <> "" Then Directory.CreateDirectory(folder)
            File.WriteAllBytes(fileName, output.ToArray())
        End Sub

        Private Function Escape(ByVal s As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In s
                If c = "\"c OrElse c = "("c OrElse c = ")"c Then
                    sb.Append("\"c).Append(c)
                ElseIf AscW(c) < 32 OrElse AscW(c) > 255 Then
                    sb.Append("?"c)
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function
    End Module
End Namespace
