Imports pelnodexModCommon.modCommon

''' <summary>
''' Facts for starting the program through Main with a user id.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainOpensTheLedgerWindowForTheSampleUser()
        TestSupport.Messages.Clear()
        Dim title As String = "", label As String = "", fromDate As Date
        ' Main shows the ledger window modally, so the answer reads its caption, heading and start
        ' date, then closes it to let Main return.
        Dim shown As Boolean = TestSupport.WithDialog(Sub(frm)
                                                          title = frm.Text
                                                          label = CType(frm, frmEMRDestruction).lblTitle.Text
                                                          fromDate = CType(frm, frmEMRDestruction).dtpSymd.Value
                                                          frm.Close()
                                                      End Sub,
                                                      Sub() Main({"emr01"}))
        Assert.True(shown)
        Assert.Equal("의무기록 파기", title)
        Assert.Equal("의무기록(개인정보) 파기 대장", label)
        Assert.Equal(Date.Today, fromDate)
        Assert.Empty(TestSupport.Messages)
    End Sub

    <Fact>
    Public Sub UnknownUserOrUserWithoutPermissionIsRefused()
        ' This user exists but has no permission rows, while "nobody" is not a member at all; both
        ' must get a single refusal and no window.
        TestSupport.Exec("cs2002", "REPLACE INTO member (user_id, user_name) VALUES (@0, @1)", "noauth", "권한없음")
        TestSupport.Exec("cs2002", "DELETE FROM userauth WHERE ua_id = @0", "noauth")
        For Each userId As String In {"nobody", "noauth"}
            TestSupport.Messages.Clear()
            Dim shown As Boolean = TestSupport.WithDialog(Sub(frm) frm.Close(), Sub() Main({userId}))
            Assert.False(shown)
            Assert.Contains("사용권한이 없습니다", Assert.Single(TestSupport.Messages))
        Next
        ' After the refusals the current user's print right reads "0".
        Assert.Equal("0", CurrentUser.aPrint)
    End Sub
End Class
