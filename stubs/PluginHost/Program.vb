' Stand-in for the host program that loads the plug-in, which can't be had here. It does the
' host's part and no more: it opens the enrollment dialog with its auth data in Tag, and calls the
' template converter through ITemplateConverter.
Imports System.Collections.Specialized
Imports System.IO
Imports DRADEVIO.bt.Library.UserAuth
Imports DRADEVIO.bt.Library.UserAuth.BiometricPlugin

Module Program

    <STAThread()>
    Function Main(ByVal args() As String) As Integer
        If args.Length = 3 AndAlso args(0) = "enroll" Then
            Return Enroll(args(1), args(2))
        End If
        If args.Length = 3 AndAlso args(0) = "convert" AndAlso (args(1) = "ppc2x86" OrElse args(1) = "x862ppc") Then
            Return ConvertTemplate(args(1), args(2))
        End If
        Console.Error.WriteLine("usage: enroll USER TEMPLATES_FILE | convert ppc2x86|x862ppc TEMPLATE")
        Return 2
    End Function

    ''' <summary>
    ''' Opens the dialog for USER with the templates already enrolled (the file's lines), and after OK
    ''' writes the list, which then holds the new template, back to the file.
    ''' </summary>
    Private Function Enroll(ByVal user As String, ByVal templatesFile As String) As Integer
        Dim templates As New StringCollection
        If File.Exists(templatesFile) Then
            templates.AddRange(File.ReadAllLines(templatesFile))
        End If
        Dim authData As New Hashtable
        authData(CConst.DN_USER) = user
        authData(CConst.DN_REGISTEREDTEMPLATELIST) = templates

        Using dialog As New JoumonMainForm
            dialog.Tag = authData
            Dim result As DialogResult = dialog.ShowDialog()
            Console.WriteLine("DialogResult: " & result.ToString())
            Console.WriteLine(CConst.DN_RESULT & ": " & Convert.ToString(authData(CConst.DN_RESULT)))
            If result = DialogResult.OK Then
                Dim lines(templates.Count - 1) As String
                templates.CopyTo(lines, 0)
                File.WriteAllLines(templatesFile, lines)
                Console.WriteLine(CConst.DN_USERTEMPLATE & ": " & Convert.ToString(authData(CConst.DN_USERTEMPLATE)))
                Console.WriteLine(CConst.DN_MATCHINGTEMPLATE & ": " & Convert.ToString(authData(CConst.DN_MATCHINGTEMPLATE)))
            End If
        End Using
        Return 0
    End Function

    Private Function ConvertTemplate(ByVal direction As String, ByVal template As String) As Integer
        Dim converter As ITemplateConverter = New CTemplateConverter
        If Not converter.init() Then
            Console.Error.WriteLine("The template converter could not be initialized.")
            Return 1
        End If
        If direction = "ppc2x86" Then
            Console.WriteLine(converter.ConvertPPCtoX86(template))
        Else
            Console.WriteLine(converter.ConvertX86toPPC(template))
        End If
        converter.Dispose()
        Return 0
    End Function

End Module
