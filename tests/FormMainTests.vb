' Drives Form_Main as the program runs it: the form shown (under Xvfb here), the stand-in browser
' printing each navigation and script, which these tests read back from standard output.
Public Class FormMainTests
    Implements IDisposable

    Private Const QR_WITH_CODE As String = "01,04,3200231130,04567890,100.00,20240517,12345678901234567890,A1B2"
    ''' <summary>
    ''' The exact line WebView21 prints when irrelevant parts are hidden. Both the Shown test and
    ''' the hide-button test compare against it, so the delayed hide and the button must send the
    ''' same script.
    ''' </summary>
    Private Const HIDE_SCRIPT As String = "WebView21 script $('#top').hide('');$('#ktsm_tip').hide();$('.new_tips0901').hide();$('#foot').hide();$('.teachyou').hide();"
    ''' <summary>
    ''' Every Console write in the process lands here while a test runs. oStdOut keeps the previous
    ''' writer so that Dispose can put it back, because Console.Out is shared by the whole process.
    ''' </summary>
    Private ReadOnly oOut As New IO.StringWriter()
    Private ReadOnly oStdOut As IO.TextWriter = Console.Out
    Private ReadOnly oForm As Form_Main
    ''' <summary>
    ''' Character offset into oOut up to which Printed has already handed out text.
    ''' </summary>
    Private iRead As Integer = 0

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh form. SetOut comes
    ''' before the form is created so that output from construction and Shown is captured.
    ''' </summary>
    Public Sub New()
        Console.SetOut(oOut)
        oForm = New Form_Main()
        oForm.Show()
        ' Lets Shown and the messages queued at startup run before a test begins.
        Pump(200)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed while output still goes to oOut, so any writes during disposal stay
        ' out of the real console.
        oForm.Dispose()
        Console.SetOut(oStdOut)
    End Sub

    ''' <summary>
    ''' Runs the message loop for at least iMilliseconds, in 10 ms naps, so that timers and awaited
    ''' continuations posted to the UI thread get to run. Pump(3500) makes about 350 passes.
    ''' </summary>
    Private Sub Pump(iMilliseconds As Integer)
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        While oWatch.ElapsedMilliseconds < iMilliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>The lines that the stand-in browser printed since the last call.</summary>
    Private Function Printed() As String()
        ' With iRead at 80 and a buffer of 120 characters, this returns characters 80 to 119 and
        ' moves iRead to 120. A second call straight after returns an empty array because empty
        ' entries are removed. A bare Printed() call therefore just discards what came before.
        Dim sAll As String = oOut.ToString()
        Dim sNew As String = sAll.Substring(iRead)
        iRead = sAll.Length
        Return sNew.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Raises a protected On... event method of a control, as Windows Forms does for input.</summary>
    Private Sub Raise(oControl As Control, sMethod As String, oArgs As EventArgs)
        ' The lookup matches the argument's exact runtime type, so KeyEventArgs selects
        ' OnKeyUp(KeyEventArgs). If no such method is found, GetMethod gives Nothing and the
        ' Invoke call fails.
        oControl.GetType().GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance,
            Nothing, {oArgs.GetType()}, Nothing).Invoke(oControl, {oArgs})
    End Sub

    ''' <summary>
    ''' Assumes the click handler prints its scripts synchronously, since no pumping happens between
    ''' the click and reading the output.
    ''' </summary>
    Private Function Fill(sText As String) As String()
        oForm.rtxtQrCodeText.Text = sText
        Printed()
        oForm.btnAutoInput.PerformClick()
        Return Printed()
    End Function

    ''' <summary>
    ''' The order the page is filled in: each field is focused before its value is set, except kprq,
    ''' which only gets a value.
    ''' </summary>
    Private Shared Function FillScripts(sFPDM As String, sFPHM As String, sKPRQ As String, sKJJE As String) As String()
        Return {"WebView21 script $('#fpdm').focus();", "WebView21 script $('#fpdm').val('" & sFPDM & "');",
            "WebView21 script $('#fphm').focus();", "WebView21 script $('#fphm').val('" & sFPHM & "');",
            "WebView21 script $('#kprq').val('" & sKPRQ & "');",
            "WebView21 script $('#kjje').focus();", "WebView21 script $('#kjje').val('" & sKJJE & "');",
            "WebView21 script $('#yzm').focus();"}
    End Function

    <Fact>
    Public Sub Start_OpensTheMainWindow()
        Assert.True(oForm.Visible)
        Assert.Equal("Hctc发票查验助手", oForm.Text)
        Assert.NotNull(oForm.Icon)
        Assert.Equal({"扫码区", "自动填写", "隐藏无关信息", "留言建议", "Ver: 1.0.5"},
            {oForm.lblQrCodeArea.Text, oForm.btnAutoInput.Text, oForm.btnHideElement.Text, oForm.lnkHelp.Text, oForm.Label1.Text})
        Assert.StartsWith("提示信息：", oForm.lblStatus.Text)
        Assert.Equal(3, oForm.TabControl1.TabCount)
    End Sub

    <Fact>
    Public Sub Shown_NavigatesTab1ThenHidesIrrelevantPartsOnce()
        ' The stand-in, like the browser, makes the environment later than Shown comes.
        Assert.Equal({"WebView21 environment --allow-file-access-from-files",
            "WebView21 navigate http://www.invoice-tools.example/go.aspx?id=chinatax_inv_veri"}, Printed())
        ' The hide script arrives only after this wait. The first Printed call above returned what
        ' the constructor's pump caught.
        Pump(3500)
        Assert.Equal({HIDE_SCRIPT}, Printed())
        Assert.Equal("显示无关信息", oForm.btnHideElement.Text)
    End Sub

    <Fact>
    Public Sub ScanThenEnter_FillsThePageInOrderAndClearsTheBox()
        ' The trailing line feed is what a scanner leaves at the end of a scan.
        oForm.rtxtQrCodeText.Text = QR_WITH_CODE & vbLf
        Raise(oForm.rtxtQrCodeText, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Printed()
        Pump(1300)
        ' A hide script may fire during the 1.3 s pump, so it is filtered out before comparing.
        Dim sFill() As String = Printed().Where(Function(s) Not s.Contains("hide(")).ToArray()
        ' The seventh field of QR_WITH_CODE has twenty digits, and only its last six, 567890,
        ' reach kjje.
        Assert.Equal(FillScripts("3200231130", "04567890", "20240517", "567890"), sFill)
        Assert.Equal("", oForm.rtxtQrCodeText.Text)
    End Sub

    <Fact>
    Public Sub NumLock_FirstClearsTheBoxSecondFills()
        oForm.rtxtQrCodeText.Text = "leftover"
        Raise(oForm.rtxtQrCodeText, "OnKeyUp", New KeyEventArgs(Keys.NumLock))
        Assert.Equal("", oForm.rtxtQrCodeText.Text)
        oForm.rtxtQrCodeText.Text = QR_WITH_CODE
        Raise(oForm.rtxtQrCodeText, "OnKeyUp", New KeyEventArgs(Keys.NumLock))
        Printed()
        Pump(1300)
        Assert.Contains("WebView21 script $('#yzm').focus();", Printed())
        Assert.Equal("", oForm.rtxtQrCodeText.Text)
    End Sub

    <Fact>
    Public Sub AutoInput_ReadsBothQrFormats()
        ' "01" with an invoice code but a check code shorter than six: field 6 as given.
        Assert.Equal(FillScripts("3200231130", "04567890", "20240517", "1234"), Fill("01,04,3200231130,04567890,100.00,20240517,1234,A1B2"))
        ' "01" without an invoice code: field 4, the amount; quote and backslash are escaped.
        Assert.Equal(FillScripts("", "a\'b\\", "20250101", "300.00"), Fill("01,32,,a'b\,300.00,20250101,,X"))
        ' "prefix=1,...": fields 1, 2, 4 and 5 of the text after "=".
        Assert.Equal(FillScripts("044001", "12345678", "20250102", "88.00"), Fill("QR=1,044001,12345678,9,20250102,88.00,a,b"))
        Assert.Equal("", oForm.rtxtQrCodeText.Text)
    End Sub

    <Fact>
    Public Sub AutoInput_RefusesUnreadableTextAndKeepsIt()
        ' For each pair, nothing may be printed, the status shows the given message, and the text
        ' stays in the box.
        Dim sCases(,) As String = {
            {"01，04，1", "请先将输入法切换至英文半角状态。"},
            {"no comma", "无法识别的数据格式。"},
            {"01,04,1,2", "无法识别的数据格式(Code:3)。"},
            {"01,99,1,2,3,4,5,6", "无法识别的数据格式(Code:1)。"},
            {"QR=2,1,2,3,4,5,6,7", "无法识别的数据格式(Code:2)。"}}
        For i As Integer = 0 To sCases.GetUpperBound(0)
            Assert.Empty(Fill(sCases(i, 0)))
            Assert.Equal(sCases(i, 1), oForm.lblStatus.Text)
            Assert.Equal(sCases(i, 0), oForm.rtxtQrCodeText.Text)
        Next
        ' A sentinel value: blank input must leave the status untouched rather than writing any
        ' message.
        oForm.lblStatus.Text = "unchanged"
        Assert.Empty(Fill(" " & vbLf))
        Assert.Equal("unchanged", oForm.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub HideButton_TogglesWithItsCaption()
        Printed()
        oForm.btnHideElement.PerformClick()
        Assert.Equal("显示无关信息", oForm.btnHideElement.Text)
        Assert.Equal({HIDE_SCRIPT}, Printed())
        oForm.btnHideElement.PerformClick()
        Assert.Equal("隐藏无关信息", oForm.btnHideElement.Text)
        Assert.Equal({"WebView21 script $('#top').show();$('#ktsm_tip').show();$('.new_tips0901').show();$('#foot').show();$('.teachyou').show();"}, Printed())
    End Sub

    <Fact>
    Public Sub DoubleClick_ClearsTheBox()
        oForm.rtxtQrCodeText.Text = QR_WITH_CODE
        Raise(oForm.rtxtQrCodeText, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("", oForm.rtxtQrCodeText.Text)
    End Sub

    <Fact>
    Public Sub HelpAndAppreciationTabs_NavigateOnFirstEntryOnly()
        Printed()
        ' Pages 2 and 3 are visited twice; only the first visit to each may navigate. Tab 1 is
        ' left out of the expected list because it already navigated at startup.
        For Each oPage As TabPage In {oForm.TabPage2, oForm.TabPage3, oForm.TabPage1, oForm.TabPage2, oForm.TabPage3}
            oForm.TabControl1.SelectedTab = oPage
            Pump(50)
        Next
        Assert.Equal({"WebView22 navigate http://www.invoice-tools.example/go.aspx?id=InvoiceAssistant",
            "WebView23 navigate http://www.invoice-tools.example/go.aspx?id=InvoiceAssistant_contribute"},
            Printed().Where(Function(s) s.Contains("navigate")).ToArray())
    End Sub

    <Fact>
    Public Sub Feedback_SaysWhyWhenNoBrowserOpens()
        Raise(oForm.lnkHelp, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(oForm.lnkHelp.Links(0)))
        Assert.StartsWith("无法找到默认浏览器，请检查您的系统配置：", oForm.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub Close_DisposesTheThreeBrowsers()
        Dim bDisposed As Boolean = False
        ' Added after the form's own subscriptions, so this handler runs after any handler
        ' attached earlier and sees whether they disposed all three browsers.
        AddHandler oForm.FormClosing, Sub() bDisposed = oForm.WebView21.IsDisposed AndAlso oForm.WebView22.IsDisposed AndAlso oForm.WebView23.IsDisposed
        oForm.Close()
        Assert.True(bDisposed)
    End Sub
End Class
