Imports pelnodexModCommon
Public Class SmokeTests
    Public Sub New()
        TestHost.Reset()
    End Sub
    <Fact>
    Public Sub FormOpens()
        Run(MainDb, "INSERT INTO doctor (doctor_saup, doctor_jinchal, doctor_name, doctor_kwamok) VALUES ('01','01','김','01'),('02','02','이','01');")
        Call New belteMex.clsAccountDetail().accountDetailLoad(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User())
        Dim f = Application.OpenForms.OfType(Of belteMex.frmAccountDetail).Single()
        Pump()
        Assert.Equal(2, f.cmbSaup.Items.Count)
        Answer(DialogResult.OK)
        f.cmdStart.PerformClick()
        Pump()
        Assert.Contains("차트번호를 입력하세요.!!", Messages)
        f.Close()
    End Sub
End Class
