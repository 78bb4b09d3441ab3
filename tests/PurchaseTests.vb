''' <summary>
''' Drives the purchase dialog three ways: from the trial link, by itself some days into the trial,
''' and through Convert once the trial has run out. Before start, TrialBegan moves the stored
''' install date back. Finally sets it to today again, so later tests begin on a fresh trial.
''' </summary>
Public Class PurchaseTests

    ''' <summary>Records the install date (T\N\D) as if the trial had begun days ago.</summary>
    Shared Sub TrialBegan(ByVal days As Integer)
        SaveSetting("T", "N", "D", Today.AddDays(-days).ToString("yyyy-MM-dd"))
    End Sub

    <Fact>
    Public Sub TheYellowLinkOpensForm2WhereBuyOnlineAndMoreInfoWork()
        Dim log As String = Opened()
        Dim form = Start()
        Dim purchase As avcpro32.Form2 = Nothing
        ' The handler keeps the dialog in purchase, so the checks after the link click can read
        ' its text once it has closed.
        Answer("Purchase AVC Professional", Sub(shown)
                                                purchase = CType(shown, avcpro32.Form2)
                                                Press(shown, "Buy online")
                                                Press(shown, "More info...")
                                                Assert.True(purchase.TextBox1.Visible)
                                                Assert.Equal(435, purchase.Height)
                                                Press(shown, "Close")
                                            End Sub)
        ' LinkLabel has no public method that fires LinkClicked, so reflection calls the protected
        ' OnLinkClicked with the label's first link.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.LinkLabel2, {New LinkLabelLinkClickedEventArgs(form.LinkLabel2.Links(0))})
        Assert.NotNull(purchase)
        Assert.Contains("7 days", purchase.TextBox1.Text)
        ' The press of Buy online shows up only as the address written to the log from Opened.
        Assert.Equal("http://www.media-vendor.example/buy.asp", File.ReadAllText(log).Trim())
        ' Pressing Buy online stores nothing under T\N\K.
        Assert.Equal("", GetSetting("T", "N", "K"))
    End Sub

    <Fact>
    Public Sub FromDay4Form2ShowsBySelfAfterStart()
        ' Five days back is past day 4, so the dialog should appear with no click at all.
        TrialBegan(5)
        Try
            Dim shown As Boolean = False
            Answer("Purchase AVC Professional", Sub(purchase)
                                                    shown = True
                                                    Press(purchase, "Close")
                                                End Sub)
            Start()
            Assert.True(WaitFor(Function() shown, 5))
        Finally
            TrialBegan(0)
        End Try
    End Sub

    <Fact>
    Public Sub AfterDay7ConvertOpensForm2AndConvertsNothing()
        TrialBegan(8)
        Try
            Dim form = Start()
            ' The reminder that Timer7 shows after start is the test above.
            form.Timer7.Stop()
            Drop(form, Clip("late.avi"))
            Dim shown As Boolean = False
            Answer("Purchase AVC Professional", Sub(purchase)
                                                    shown = True
                                                    Press(purchase, "Close")
                                                End Sub)
            form.ToolStripButton1.PerformClick()
            Assert.True(shown)
            ' Pump(1500) gives the form time to act after the refused conversion. The row must
            ' still be queued, no run.bat may exist and the status must still read Ready.
            Pump(1500)
            Assert.Equal("  late.avi", form.ListView1.Items(0).Text)
            Assert.False(File.Exists(Tmp & "/avcpro32/run.bat"))
            Assert.Equal("Ready", form.ToolStripStatusLabel1.Text)
        Finally
            TrialBegan(0)
        End Try
    End Sub
End Class
