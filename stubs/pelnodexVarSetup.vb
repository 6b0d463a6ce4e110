' Stand-in for the maker's pelnodexVarSetup library: the user record that the module fills and
' clears. A class, so the clear routines act on the caller's record.
Namespace pelnodexVarSetup
    Public Class clsVarSetup
        Public Class userRecord
            Public ID, Pass, Bu, SeBu, Name, Jungji, Part, Sign, signPath As String
            Public Etc1, Etc2, Etc3, Etc4, Etc5, inDate, pwDate As String
            Public certID, certPass, certDN, certSSN, certStatus, certSymd, certEymd, certNumber, certDate As String
            Public Lock, lockDate As String
            Public All, aSelect, aInsert, aUpdate, aDelete, aPrint, authIndex As String
            Public EMRReadingAuth As Boolean
        End Class
    End Class
End Namespace
