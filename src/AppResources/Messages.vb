' Stand-in for the program's hidden string table: its data is not part of these sources,
' so no text is returned.
Namespace AppResources

    Friend NotInheritable Class Messages

        Public Shared Function GetString(ByVal offset As Integer) As String
            Throw New NotSupportedException("The program's hidden strings are not part of these sources (offset " & offset & ").")
        End Function
    End Class
End Namespace
