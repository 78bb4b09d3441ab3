''' <summary>
''' Checks the byte and word helpers with worked values, and the double buffering and scroll-bar
''' helpers on a panel.
''' </summary>
Public Class HelperTests

    <Fact>
    Public Sub ThePublicHelpersGiveWhatTheirCommentsState()
        Using form As New avcpro32.Form1()
            ' &H8034 has &H80, that is 128, as its high byte.
            Assert.Equal(128, form.HiByte(&H8034))
            ' 327683 is 5 × 65536 + 3.
            Assert.Equal(5, form.HiWord(327683))
            Assert.Equal(&H34, form.LoByte(&H1234))
            ' The low word of &H18001 is &H8001, read without sign as 32769.
            Assert.Equal(32769, form.LoWord(&H18001))
            Assert.Equal(4660, form.MakeInt(&H34, &H12))
            Assert.Equal(327683L, form.MakeLong(3, 5))
        End Using
        Using panel As New Panel()
            avcpro32.Form1.SetDoubleBuffered(panel)
            ' DoubleBuffered is protected, so the test reads it through reflection.
            Assert.True(CBool(GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(panel)))
            ' No handle yet, so no scroll bar.
            Assert.False(avcpro32.Form1.IsVerticalScrollBarVisible(panel))
            Assert.False(panel.IsHandleCreated)
        End Using
    End Sub
End Class
