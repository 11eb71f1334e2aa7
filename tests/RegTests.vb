''' <summary>
''' RegInfoInit runs twice against the local SoftRegServer: while it listens, the shared flags show
''' neither registered nor in trial and hold the server's refusal text, and after Stop the text
''' carries a connection error containing "refused". MyEncode must round-trip Chinese and Latin text
''' only under the same name, and reject a bumped second digit and empty input. Registry values read
''' back as set, and an unset key reads as empty. The trial counts as over, which is why
''' s_isInProbation stays false.
''' </summary>
Public Class RegTests
    <Fact>
    Public Sub RegInfoInitIsRefusedOrSaysWhy()
        Dim server = SoftRegServer.SoftRegServer.Start()
        Try
            RegInfoInit()
        Finally
            server.Stop()
        End Try
        Assert.False(SoftReg_OnLine.s_isReg)
        Assert.False(SoftReg_OnLine.s_isInProbation)
        Assert.Equal(SoftRegServer.SoftRegServer.Refusal, SoftReg_OnLine.s_RegInfo)

        RegInfoInit()
        Assert.False(SoftReg_OnLine.s_isReg)
        Assert.Contains("refused", SoftReg_OnLine.s_RegInfo)
    End Sub

    <Fact>
    Public Sub MyEncodeDecodesOnlyItsOwnText()
        Dim enc As String = "", dec As String = ""
        Assert.True(New MyEncode("SummaryTemplate").Encode("密码pwd", enc))
        Assert.True(New MyEncode("SummaryTemplate").Decode(enc, dec))
        Assert.Equal("密码pwd", dec)
        Assert.False(New MyEncode("Other").Decode(enc, dec))
        Assert.False(New MyEncode("SummaryTemplate").Decode(enc(0) & (CInt(enc.Substring(1, 1)) + 1) Mod 10 & enc.Substring(2), dec))
        Assert.False(New MyEncode("SummaryTemplate").Encode("", enc))
        Assert.False(New MyEncode("SummaryTemplate").Decode("", dec))
    End Sub

    <Fact>
    Public Sub RegistryReadsBackWhatWasSet()
        Assert.True(RegisterHelper.setRegistry("TestKey", "v1"))
        Assert.Equal("v1", RegisterHelper.getRegistry("TestKey"))
        Assert.Equal("", RegisterHelper.getRegistry("NeverSetKey"))
    End Sub

    <Fact>
    Public Sub TrialIsOver()
        Assert.True(RegCheckHelper.isOverTime())
    End Sub
End Class
