''' <summary>The soft-PLC memory: views over one word store, and the retentive store.</summary>
Public Class PlcMemoryTests
    <Fact>
    Public Sub WideWrite_ShowsInTheFollowingWords()
        ' A 32-bit write at word 100 fills words 100 and 101, low half first, so &H12345678 leaves
        ' &H5678 in word 100 and &H1234 in word 101.
        PlcController.DT(100).L = &H12345678
        Assert.Equal(CUShort(&H5678), PlcController.DT(100).U)
        Assert.Equal(CUShort(&H1234), PlcController.DT(101).U)
        ' L read at word 101 spans words 101 and 102, so masking to the low 16 bits isolates word
        ' 101.
        Assert.Equal(&H1234, PlcController.DT(101).L And &HFFFF)

        ' -2 is &HFFFFFFFE in two's complement, which reads as -2 in the signed word, &HFFFF above
        ' it, and UInteger.MaxValue - 1 through D.
        PlcController.DT(100).L = -2
        Assert.Equal(CShort(-2), PlcController.DT(100).S)
        Assert.Equal(CUShort(&HFFFF), PlcController.DT(101).U)
        Assert.Equal(UInteger.MaxValue - 1UI, PlcController.DT(100).D)

        PlcController.DT(100).DF = 1.5
        Assert.Equal(1.5, PlcController.DT(100).DF)
        Assert.Equal(BitConverter.DoubleToInt64Bits(1.5), PlcController.DT(100).Lng)

        PlcController.DT(100).U = AscW("B") << 8 Or AscW("A")
        ' Char(0) is the low byte ('A') and Char(1) the high byte ('B').
        Assert.Equal("BA", PlcController.DT(100).Char(1) & PlcController.DT(100).Char(0))
    End Sub

    <Fact>
    Public Sub DataShowText_ShowsAWordInEachBase()
        PlcController.DT(300).L = 1234567
        Dim Show = Function(Mode As ShowModeEnum, View As DT_Type, Places As Integer) PlcController.DataShowText(Data_Type.DataRegister, Mode, View, Places, 300)
        ' 1234567 with 2 places shows as 12345.67; the hex form has no leading zeros, while binary
        ' is padded to 32 digits.
        Assert.Equal("12345.67", Show(ShowModeEnum.十进制, DT_Type.L, 2))
        Assert.Equal("12D687", Show(ShowModeEnum.十六进制, DT_Type.L, 0))
        Assert.Equal(Convert.ToString(1234567, 2).PadLeft(32, "0"c), Show(ShowModeEnum.二进制, DT_Type.L, 0))
        PlcController.DT(300).U = AscW("K") << 8 Or AscW("O")
        ' Character mode shows the high byte first: 'K' (high), then 'O' (low).
        Assert.Equal("KO", Show(ShowModeEnum.字符, DT_Type.U, 0))
        PlcController.T(5).SV = 150
        Assert.Equal("15.0", PlcController.DataShowText(Data_Type.TimerSetValue, ShowModeEnum.十进制, DT_Type.U, 1, 5))
    End Sub

    <Fact>
    Public Sub Bit32_RebuildsTheValueFromTwoWords()
        PlcController.DT(200).L = -123456
        Dim Bit32 As New Bit32_Base
        Bit32.S(0) = PlcController.DT(200).S
        Bit32.S(1) = PlcController.DT(201).S
        Assert.Equal(-123456, Bit32.L)
    End Sub

    <Fact>
    Public Sub BitAddress_IsWordDotBit()
        PlcController.WY(0).U = 0
        ' 0.03 addresses word 0, bit 3, so setting it gives 1 << 3 = 8.
        PlcController.Bit(Bit_Type.Y, 0.03) = True
        Assert.Equal(CUShort(8), PlcController.WY(0).U)
        Assert.True(PlcController.Bit(Bit_Type.Y, 0.03))
        PlcController.Bit(Bit_Type.Y, 0.03) = False
        Assert.Equal(CUShort(0), PlcController.WY(0).U)
    End Sub

    <Fact>
    Public Sub SaveBase_KeepsLanguageAndMaxMinAcrossARestart()
        Dim Store As New SaveBase
        ' Slot 3 of the 8-byte MaxMin area; a fresh SaveBase reads it back, so the value outlives
        ' the instance that wrote it.
        Store.Write(SaveBase.MaxMin_No + 3 * 8, 12.25)
        Store.Write(SaveBase.Language_No, CByte(Language.LanguageEnum.英文))
        Dim Restarted As New SaveBase
        Assert.Equal(12.25, Restarted.ReadDouble(SaveBase.MaxMin_No + 3 * 8))
        Assert.Equal(CByte(1), Restarted.ReadByte(SaveBase.Language_No))
        Store.Write(SaveBase.Language_No, CByte(0))
    End Sub
End Class
