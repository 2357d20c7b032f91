' GaltaRex's jobs, each run from its button on frmMain as My.Application creates it, with the
' GarriNor service stand-in serving on localhost:14220.
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds this class anew for each test, so each test gets a new service with its own
    ''' reader state. The assembly attribute in Dialogs.vb keeps tests from using the fixed port at
    ''' the same time.
    ''' </summary>
    Private ReadOnly Service As New GarriNorService.ReaderService()
    Private ReadOnly Main As frmMain

    Public Sub New()
        Service.Start()
        ' This is the default form instance. It is created on first access, and created anew once
        ' the previous one is disposed.
        Main = Global.GaltaRex.My.MyProject.Forms.frmMain
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing every open form, Main included, lets the next test's constructor get a fresh
        ' frmMain. Stopping the service frees its port for the next test.
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Open.Dispose()
        Next
        Service.Stop()
    End Sub

    ' A button on a tab that is not shown does nothing, so its tab is selected first.
    Private Function Press(ByVal Page As TabPage, ByVal Button As Button) As List(Of String)
        Main.tabOperations.SelectedTab = Page
        ' The result holds one "caption: text" per window the click opened, so an empty list means
        ' no message box appeared.
        Return CloseDialogs(Main, AddressOf Button.PerformClick)
    End Function

    <Fact>
    Public Sub StartShowsTheTabsAndTheReaderIds()
        Assert.Equal("GaltaRex", Main.Text)
        Assert.Equal(New String() {"RG900", "Revolution", "Misc", "XML Data"},
                     Main.tabOperations.TabPages.Cast(Of TabPage).Select(Function(Page) Page.Text))
        Assert.Equal("DemoRG900", Main.txtM5eReaderId.Text)
        Assert.Equal("DemoRevolution", Main.txtRevReaderId.Text)
    End Sub

    <Fact>
    Public Sub EchoShowsTheRequestAndTheReply()
        Assert.Empty(Press(Main.tpbMisc, Main.btnEcho))
        Assert.Contains("<EchoRequest>", Main.txtLastXmlRequest.Text)
        Assert.Contains("<EchoResponse>", Main.txtLastXmlResponse.Text)
        Assert.Contains("<Text>Hello, Server!</Text>", Main.txtLastXmlResponse.Text)
    End Sub

    <Fact>
    Public Sub ReadTagShowsTheTagsEpc()
        Assert.Empty(Press(Main.tpgRG900, Main.btnReadTag))
        Assert.Equal("E28011606000020A1B2C3D01", Main.txtReadTagResult.Text)
    End Sub

    <Fact>
    Public Sub WriteTagWritesTheTextThatTheNextReadShows()
        Main.txtWriteTagResult.Text = "3000AABBCCDD"
        Assert.Empty(Press(Main.tpgRG900, Main.btnWriteTag))
        Press(Main.tpgRG900, Main.btnReadTag)
        Assert.Equal("3000AABBCCDD", Main.txtReadTagResult.Text)
    End Sub

    <Fact>
    Public Sub StartInventoryClearsTheList()
        Main.lstEPCDataList.Items.Add("earlier")
        Assert.Empty(Press(Main.tpgRevolution, Main.btnStartInventory))
        Assert.Empty(Main.lstEPCDataList.Items)
    End Sub

    <Fact>
    Public Sub PollInventoryAppendsWhatTheReaderReturns()
        Press(Main.tpgRevolution, Main.btnStartInventory)
        Assert.Empty(Press(Main.tpgRevolution, Main.btnPollInventory))
        ' Each EPC is dequeued once per round, so the second poll adds only new ones. Twelve
        ' distinct entries therefore mean 10 from the first poll, then 2.
        Assert.Equal(10, Main.lstEPCDataList.Items.Count)
        Press(Main.tpgRevolution, Main.btnPollInventory)
        Assert.Equal(12, Main.lstEPCDataList.Items.Cast(Of String).Distinct().Count())
    End Sub

    <Fact>
    Public Sub StopInventoryEndsTheRound()
        Press(Main.tpgRevolution, Main.btnStartInventory)
        Assert.Empty(Press(Main.tpgRevolution, Main.btnStopInventory))
        ' The stop removed the round, so this poll is refused, and the reply's ErrMsg appears
        ' after the caption.
        Assert.Equal({"Transaction Failed: No inventory started on DemoRevolution"},
                     Press(Main.tpgRevolution, Main.btnPollInventory))
    End Sub

    <Fact>
    Public Sub UnknownReaderShowsTheRepliesErrMsg()
        Main.txtM5eReaderId.Text = "NoSuchReader"
        Assert.Equal({"Transaction Failed: Unknown reader: NoSuchReader"}, Press(Main.tpgRG900, Main.btnReadTag))
        Assert.Equal("", Main.txtReadTagResult.Text)
    End Sub

    <Fact>
    Public Sub NoServiceShowsHttpPostFailed()
        Service.Stop()
        ' Only the prefix is fixed; the rest is the failure's own message.
        Assert.StartsWith("Transaction Failed: HTTP POST Failed: ", Press(Main.tpbMisc, Main.btnEcho).Single())
    End Sub

    <Fact>
    Public Sub RepliesOfAnotherKindAreReportedByKind()
        Service.Stop()
        Using Server As New FixedReplyListener(HttpPostClient.SERVER_DEFAULT_PORT_NUMBER, New GarriNor.ErrorResponse("Reader offline").XmlSerialize())
            Assert.Equal({"Transaction Failed: Request Failed: Reader offline"}, Press(Main.tpgRG900, Main.btnReadTag))
            Server.Reply = New GarriNor.EchoResponse("Hello").XmlSerialize()
            Assert.Equal({"Transaction Failed: Request Failed: Unexpected Xml Response: EchoResponse"}, Press(Main.tpgRG900, Main.btnReadTag))
            Server.Reply = "no xml"
            Assert.StartsWith("Transaction Failed: Request Failed: Invalid Response", Press(Main.tpgRG900, Main.btnReadTag).Single())
        End Using
    End Sub

    <Fact>
    Public Sub CloseSavesTheBoundsAndStateForTheNextStart()
        Dim Saved As New Drawing.Rectangle(30, 40, 500, 460)

        Main.Bounds = Saved
        Main.btnClose.PerformClick()
        Assert.True(Main.IsDisposed)

        ' Main is disposed, so this access builds a new frmMain, whose bounds and state must come
        ' from what the close saved.
        Dim NextStart As frmMain = Global.GaltaRex.My.MyProject.Forms.frmMain
        NextStart.Show()
        Assert.Equal(Saved, NextStart.Bounds)
        Assert.Equal(FormWindowState.Normal, NextStart.WindowState)
    End Sub

End Class
