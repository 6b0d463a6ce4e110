' Defines module-wide helpers for a user record: one blanks every field with all permission flags
' off, one blanks every field with all flags on, and one builds a record from the first row of a
' user DataTable. usrReadFromdT calls usrRecordClear first, so fields it does not read keep the
' cleared defaults.
Imports System.Data
Module modEMRShareModule
    ''' <summary>
    ''' Module-level Public field, so every caller in the project sees the same user record.
    ''' </summary>
    Public CurrentUser As pelnodexVarSetup.clsVarSetup.userRecord

    Public Sub usrRecordClear(ByVal ousrR As pelnodexVarSetup.clsVarSetup.userRecord)
        ousrR.ID = ""
        ousrR.Pass = ""

        ousrR.Bu = ""
        ousrR.SeBu = ""
        ousrR.Name = ""
        ousrR.Jungji = ""
        ousrR.Part = ""
        ousrR.Sign = ""
        ousrR.signPath = ""
        ousrR.Etc1 = ""
        ousrR.Etc2 = ""
        ousrR.inDate = ""
        ousrR.pwDate = ""
        ousrR.Etc3 = ""
        ousrR.Etc4 = ""
        ousrR.Etc5 = ""
        ousrR.certID = ""
        ousrR.certPass = ""
        ousrR.certDN = ""
        ousrR.certSSN = ""
        ousrR.certStatus = ""
        ousrR.certSymd = ""
        ousrR.certEymd = ""
        ousrR.certNumber = ""
        ousrR.certDate = ""

        ousrR.Lock = ""
        ousrR.lockDate = ""

        ' Permission flags are strings, with "0" for off; authIndex has six characters, the same
        ' count as the six flags set here.
        ousrR.All = "0"
        ousrR.aSelect = "0"
        ousrR.aInsert = "0"
        ousrR.aUpdate = "0"
        ousrR.aDelete = "0"
        ousrR.aPrint = "0"
        ousrR.authIndex = "000000"
        ousrR.EMRReadingAuth = False
    End Sub
    ''' <summary>
    ''' Same as usrRecordClear except that the six permission flags become "1" and authIndex becomes
    ''' "111111"; EMRReadingAuth still stays False.
    ''' </summary>
    Public Sub userSetting(ByVal ousrR As pelnodexVarSetup.clsVarSetup.userRecord)
        ousrR.ID = ""
        ousrR.Pass = ""

        ousrR.Bu = ""
        ousrR.SeBu = ""
        ousrR.Name = ""
        ousrR.Jungji = ""
        ousrR.Part = ""
        ousrR.Sign = ""
        ousrR.signPath = ""
        ousrR.Etc1 = ""
        ousrR.Etc2 = ""
        ousrR.inDate = ""
        ousrR.pwDate = ""
        ousrR.Etc3 = ""
        ousrR.Etc4 = ""
        ousrR.Etc5 = ""
        ousrR.certID = ""
        ousrR.certPass = ""
        ousrR.certDN = ""
        ousrR.certSSN = ""
        ousrR.certStatus = ""
        ousrR.certSymd = ""
        ousrR.certEymd = ""
        ousrR.certNumber = ""
        ousrR.certDate = ""

        ousrR.Lock = ""
        ousrR.lockDate = ""

        ousrR.All = "1"
        ousrR.aSelect = "1"
        ousrR.aInsert = "1"
        ousrR.aUpdate = "1"
        ousrR.aDelete = "1"
        ousrR.aPrint = "1"
        ousrR.authIndex = "111111"
        ousrR.EMRReadingAuth = False
    End Sub
    ''' <summary>
    ''' Reads only Rows(0), so extra rows are ignored and an empty table fails on the first read; a
    ''' column name missing from the table also raises an error.
    ''' </summary>
    Public Function usrReadFromdT(ByVal dT As DataTable) As pelnodexVarSetup.clsVarSetup.userRecord
        Dim usrTemp As New pelnodexVarSetup.clsVarSetup.userRecord

        usrRecordClear(usrTemp)
        ' Appending "" turns a DBNull or Nothing cell into an empty string before Trim, so null
        ' columns come back as "" rather than failing.
        usrTemp.ID = Trim(dT.Rows(0)("user_id") & "")
        usrTemp.Pass = Trim(dT.Rows(0)("user_pass") & "")

        usrTemp.Bu = Trim(dT.Rows(0)("user_bu") & "")
        usrTemp.SeBu = Trim(dT.Rows(0)("user_jinchal") & "")
        usrTemp.Name = Trim(dT.Rows(0)("user_name") & "")
        usrTemp.Jungji = Trim(dT.Rows(0)("user_jungji") & "")
        usrTemp.Part = Trim(dT.Rows(0)("user_part") & "")
        ' Sign is not read from the table and is always empty; only signPath comes from a column.
        usrTemp.Sign = ""
        usrTemp.signPath = Trim(dT.Rows(0)("user_signpath") & "")
        usrTemp.Etc1 = Trim(dT.Rows(0)("user_etc1") & "")
        usrTemp.Etc2 = Trim(dT.Rows(0)("user_etc2") & "")
        usrTemp.inDate = Trim(dT.Rows(0)("user_indate") & "")
        usrTemp.pwDate = Trim(dT.Rows(0)("user_pwdate") & "")
        usrTemp.Etc3 = Trim(dT.Rows(0)("user_etc3") & "")
        usrTemp.Etc4 = Trim(dT.Rows(0)("user_etc4") & "")
        usrTemp.Etc5 = Trim(dT.Rows(0)("user_etc5") & "")
        usrTemp.certID = Trim(dT.Rows(0)("user_certid") & "")
        usrTemp.certPass = Trim(dT.Rows(0)("user_certpass") & "")
        usrTemp.certDN = Trim(dT.Rows(0)("user_certdn") & "")
        usrTemp.certSSN = Trim(dT.Rows(0)("user_certssn") & "")
        usrTemp.certStatus = Trim(dT.Rows(0)("user_certstatus") & "")
        usrTemp.certSymd = Trim(dT.Rows(0)("user_certsymd") & "")
        usrTemp.certEymd = Trim(dT.Rows(0)("user_certeymd") & "")
        usrTemp.certNumber = Trim(dT.Rows(0)("user_certnumber") & "")
        usrTemp.certDate = Trim(dT.Rows(0)("user_certdate") & "")
        ' The permission flags and EMRReadingAuth have no column here, so they stay at the
        ' "0"/"000000"/False values from usrRecordClear.
        usrTemp.Lock = Trim(dT.Rows(0)("user_lock") & "")
        usrTemp.lockDate = Trim(dT.Rows(0)("user_lockdate") & "")

        usrReadFromdT = usrTemp
    End Function
End Module
