''' <summary>
''' The rules the network jobs rest on: the client rows' stored text, the address checks and the
''' message layout.
''' </summary>
Public Class ClientRuleTests
    Inherits ProgramTest

    <Fact>
    Public Sub RowIP_reads_and_writes_its_text_form_and_falls_back_to_a_disabled_row()
        Dim row As New RowIP("{radio}{10.1.2.3:7001}{True}")
        Assert.Equal("radio 10.1.2.3:7001 True", row.Name & " " & row.IP & " " & row.Enabled)
        Assert.Equal("{radio}{10.1.2.3:7001}{True}", row.toList())
        For Each spoiled As String In {"{radio}{10.1.2.3}", "{radio}{10.1.2.3}{yes}", ""}
            Dim fallback As New RowIP(spoiled)
            Assert.Equal("{IP}{0.0.0.0}{False}", fallback.toList())
        Next
    End Sub

    <Fact>
    Public Sub IsValidIP_takes_dotted_addresses_with_a_first_byte_from_1_only()
        Dim list As New clientList
        Assert.True(list.IsValidIP("127.0.0.1"))
        Assert.True(list.IsValidIP("255.255.255.0"))
        For Each wrong As String In {"0.0.0.0", "256.1.1.1", "10.0.0", "10.0.0.1:80", "localhost", ""}
            Assert.False(list.IsValidIP(wrong), wrong)
        Next
    End Sub

    <Fact>
    Public Sub refreshIpStatus_splits_host_and_port_and_gives_the_others_the_default_port()
        reg.registryWrite("Net", "IPnr", 4)
        reg.registryWrite("Net", "IP0", "{a}{127.0.0.1:7001}{True}")
        reg.registryWrite("Net", "IP1", "{b}{127.0.0.1}{True}")
        reg.registryWrite("Net", "IP2", "{c}{::1}{True}")
        reg.registryWrite("Net", "IP3", "{d}{127.0.0.1:7001}{False}")
        Dim list As New clientList
        list.readIpList()
        list.refreshIpStatus("5000")

        Assert.Equal({"127.0.0.1 7001", "127.0.0.1 5000", "::1 5000", " "}, list.IPlist.Select(Function(r) r.Resolved & " " & r.Port))
    End Sub

    Private Function reading(ByVal wFwd As Single, ByVal wFwdMax As Single) As data.chData
        Dim channel As data.chData
        channel.setDefault()
        channel.wFwd = wFwd
        channel.wFwdMax = wFwdMax
        Return channel
    End Function

    <Fact>
    Public Sub prepareWM_layout_reads_back_with_readMeterWM()
        Dim sent As data.chData = reading(12.34!, 99.99!)
        sent.swrAlarm = 1
        sent.scala = CType(4, PwrBar.scaleType)
        sent.fattScalaWatt = 4
        sent.wRev = 0.5!
        sent.wRevMax = 1.25!
        sent.swrValue = 2.5!
        Dim message As String = dataRead.prepareWM(chB_idx, sent)
        Assert.Equal("114040009999000125001234000050000250", message)

        Dim back As data.chData = dataRead.readMeterWM(message)
        Assert.Equal({1.0!, 4, 4, 99.99!, 1.25!, 12.34!, 0.5!, 2.5!},
                     {back.swrAlarm, CSng(back.scala), back.fattScalaWatt, back.wFwdMax, back.wRevMax, back.wFwd, back.wRev, back.swrValue})
    End Sub

    <Fact>
    Public Sub prepareWM_sends_a_repeat_only_when_the_peak_is_not_zero()
        Assert.NotNull(dataRead.prepareWM(chA_idx, reading(5, 5)))
        Assert.NotNull(dataRead.prepareWM(chA_idx, reading(5, 5)))
        Assert.NotNull(dataRead.prepareWM(chA_idx, reading(0, 0)))
        Assert.Null(dataRead.prepareWM(chA_idx, reading(0, 0)))
    End Sub
End Class
