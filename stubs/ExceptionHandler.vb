' Stand-in for the maker's exception dialog (FENDEVEXExceptionHandler). There is no modal
' window, so runs need no person: the message and the exception's message go to standard error.
Namespace FENDEVEXExceptionHandler

    Public Class HandledExceptionManager

        Public Enum UserErrorDefaultButton
            [Default] = 0
        End Enum

        Public Shared Function ShowDialog(ByVal sWhatHappened As String, ByVal sHowUserAffected As String, ByVal sWhatUserCanDo As String,
                                          ByVal ex As Exception, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon,
                                          ByVal DefaultButton As UserErrorDefaultButton) As DialogResult
            Console.Error.WriteLine(sWhatHappened.Trim() & " " & ex.Message)
            Return DialogResult.OK
        End Function
    End Class

End Namespace
