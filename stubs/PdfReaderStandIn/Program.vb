''' <summary>
''' Stand-in for the PDF reader program (outside program, not available here) that the folder
''' observer (claObservateur) starts to print a file: it takes the reader's command line
''' /t "file" "printer" and prints the file on that printer through CUPS (lp -d printer file).
''' Exit code 0 when lp accepted the job, 1 on a wrong command line, otherwise lp's exit code.
''' </summary>
Module Program

    Function Main(ByVal p_Args As String()) As Integer
        If p_Args.Length < 3 OrElse Not p_Args(0).Equals("/t", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("Usage : PdfReaderStandIn /t ""fichier"" ""imprimante""")
            Return 1
        End If
        Dim w_Fichier As String = p_Args(1)
        Dim w_Imprimante As String = p_Args(2)
        If Not IO.File.Exists(w_Fichier) Then
            Console.Error.WriteLine("Fichier non trouvé : " & w_Fichier)
            Return 1
        End If

        Dim w_Info As New ProcessStartInfo("lp", String.Format("-d ""{0}"" -- ""{1}""", w_Imprimante, w_Fichier))
        w_Info.UseShellExecute = False
        w_Info.RedirectStandardOutput = True
        w_Info.RedirectStandardError = True
        Using w_Lp As Process = Process.Start(w_Info)
            Dim w_Sortie As String = w_Lp.StandardOutput.ReadToEnd()
            Dim w_Erreur As String = w_Lp.StandardError.ReadToEnd()
            w_Lp.WaitForExit()
            Console.Write(w_Sortie)
            Console.Error.Write(w_Erreur)
            Return w_Lp.ExitCode
        End Using
    End Function

End Module
