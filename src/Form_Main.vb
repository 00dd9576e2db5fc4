' Fills an online invoice-check form hosted in WebView21 from text typed or scanned into
' rtxtQrCodeText, and hosts two more pages in WebView22 and WebView23. Enter, or a second NumLock,
' enables Timer1, whose tick calls AutoInputInvoice; that method parses the text with
' GetQrCodeInfo and then runs jQuery scripts that focus and fill the page's fields. Load starts
' creating one shared WebView2 environment in oEnv, and Shown and the tab Enter handlers await
' that same task before giving each control its Source. Every handler catches its own exceptions
' and writes the message to lblStatus.
Imports Microsoft.Web.WebView2.Core

Public Class Form_Main
    ''' <summary>
    ''' A value of 1 means the next NumLock clears the box, and 2 means it triggers the fill.
    ''' </summary>
    Private iNumLockPress As Integer = 1
    ''' <summary>
    ''' Set only when WebView21 completes a navigation; Timer2 waits for it before hiding the page's
    ''' parts.
    ''' </summary>
    Private bTabPage1Loaded As Boolean = False
    ''' <summary>
    ''' These flags are set only on NavigationCompleted, so entering a tab again before its page
    ''' finishes initializes and navigates that control once more.
    ''' </summary>
    Private bTabPage2Loaded As Boolean = False
    Private bTabPage3Loaded As Boolean = False
    ''' <summary>
    ''' Holds the extra browser argument set in Load and is passed to CreateAsync there.
    ''' </summary>
    Private oEnvOptions As New CoreWebView2EnvironmentOptions()
    ''' <summary>
    ''' Each control awaits this one creation task, so all three controls share a single
    ''' environment; awaiting a finished task again returns the same result.
    ''' </summary>
    Private oEnv As Task(Of CoreWebView2Environment)


    ''' <summary>
    ''' If a dispose call throws, the remaining controls are left undisposed and the message goes to
    ''' lblStatus.
    ''' </summary>
    Private Sub Form_Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            WebView21.Dispose()
            WebView22.Dispose()
            WebView23.Dispose()
        Catch ex As Exception
            lblStatus.Text = "关闭窗体时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Every completed navigation, including ones started inside the page, sets the flag, resets the
    ''' caption to match the fresh page, whose parts are all shown, and restarts Timer2.
    ''' </summary>
    Private Sub WebView21_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WebView21.NavigationCompleted
        Try
            bTabPage1Loaded = True
            btnHideElement.Text = "隐藏无关信息"
            Timer2.Enabled = True
        Catch ex As Exception
            lblStatus.Text = "加载国家税务总局全国增值税发票查验平台页面完成时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The flag stops TabPage2_Enter from navigating again on later visits.
    ''' </summary>
    Private Sub WebView22_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WebView22.NavigationCompleted
        Try
            bTabPage2Loaded = True
        Catch ex As Exception
            lblStatus.Text = "加载帮助页面完成时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The flag stops TabPage3_Enter from navigating again on later visits.
    ''' </summary>
    Private Sub WebView23_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WebView23.NavigationCompleted
        Try
            bTabPage3Loaded = True
        Catch ex As Exception
            lblStatus.Text = "加载帮助页面完成时出错：" & ex.Message
        End Try
    End Sub

    Private Sub lnkHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHelp.LinkClicked
        Try
            ' UseShellExecute is True so the URL opens in the default browser rather than being
            ' run as a program; each exception type maps to its own status message.
            Process.Start(New ProcessStartInfo With {
                .FileName = "http://www.invoice-tools.example/go.aspx?id=InvoiceAssistant_feedback",
                .UseShellExecute = True})
        Catch fileEx As System.IO.FileNotFoundException
            lblStatus.Text = "无法找到文件或路径错误：" & fileEx.Message
        Catch securityEx As System.Security.SecurityException
            lblStatus.Text = "权限不足：" & securityEx.Message
        Catch invalidOpEx As System.InvalidOperationException
            lblStatus.Text = "默认浏览器未设置或损坏：" & invalidOpEx.Message
        Catch win32Ex As System.ComponentModel.Win32Exception
            lblStatus.Text = "无法找到默认浏览器，请检查您的系统配置：" & win32Ex.Message
        Catch ex As Exception
            lblStatus.Text = "打开网页时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same parse-and-fill path as Timer1's tick, without waiting for a timer.
    ''' </summary>
    Private Sub btnAutoInput_Click(sender As Object, e As EventArgs) Handles btnAutoInput.Click
        Try
            AutoInputInvoice()
        Catch ex As Exception
            lblStatus.Text = "自动填写发票信息时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The fill is started through Timer1 rather than called directly, so it runs on a later tick
    ''' instead of inside the key event.
    ''' </summary>
    Private Sub rtxtQrCodeText_KeyUp(sender As Object, e As KeyEventArgs) Handles rtxtQrCodeText.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Timer1.Enabled = True
                ' The NumLock presses alternate. For example, from the default of 1, the first
                ' press empties the box and sets the counter to 2. The second press starts the
                ' fill and resets the counter to 1.
                Case Keys.NumLock
                    If iNumLockPress = 1 Then
                        iNumLockPress = 2
                        rtxtQrCodeText.Text = ""
                    Else
                        Timer1.Enabled = True
                        iNumLockPress = 1
                    End If
            End Select
        Catch ex As Exception
            lblStatus.Text = "扫描二维码时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Clears the box without touching iNumLockPress, so a following NumLock may start the fill
    ''' instead of clearing.
    ''' </summary>
    Private Sub rtxtQrCodeText_DoubleClick(sender As Object, e As EventArgs) Handles rtxtQrCodeText.DoubleClick
        rtxtQrCodeText.Text = ""
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            AutoInputInvoice()
            ' Disabled after one call, so each Enter or NumLock trigger gives one fill.
            ' AutoInputInvoice is Async Sub and returns at its first Await, so its later steps
            ' still run after this line.
            Timer1.Enabled = False
        Catch ex As Exception
            lblStatus.Text = "执行Timer1时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' It polls every 1500 ms until WebView21 has finished a navigation, then runs one toggle. Each
    ''' later navigation of WebView21 re-enables this timer and so hides the fresh page's parts again.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Try
            If bTabPage1Loaded Then
                HideOrShowElement()
                Timer2.Enabled = False
            End If
        Catch ex As Exception
            lblStatus.Text = "执行Timer2时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Each click flips the page's parts between hidden and shown, using the button caption as the
    ''' state.
    ''' </summary>
    Private Sub btnHideElement_Click(sender As Object, e As EventArgs) Handles btnHideElement.Click
        Try
            HideOrShowElement()
        Catch ex As Exception
            lblStatus.Text = "调用隐藏无关信息函数时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after all four ByRef outputs are set. On any False return, some outputs
    ''' may already be assigned but are not used by the caller.
    ''' </summary>
    Private Function GetQrCodeInfo(ByRef sFPDM As String, ByRef sFPHM As String, ByRef sKPRQ As String, ByRef sKJJE As String) As Boolean
        Try
            Dim sQrCodeText As String = rtxtQrCodeText.Text
            ' Scanned text may end with line feeds. The cleaned text is written back so the box
            ' shows exactly what was parsed.
            sQrCodeText = sQrCodeText.Replace(vbLf, "").Trim()
            rtxtQrCodeText.Text = sQrCodeText
            If sQrCodeText.Length = 0 Then
                Return False
            End If

            ' Full-width punctuation means the input method was not in half-width mode, so a
            ' comma-based split would not see the field breaks.
            If sQrCodeText.IndexOf("。") >= 0 Or sQrCodeText.IndexOf("，") >= 0 Or sQrCodeText.IndexOf("．") >= 0 Then
                lblStatus.Text = "请先将输入法切换至英文半角状态。"
                Return False
            End If

            If sQrCodeText.IndexOf(",") < 0 Then
                lblStatus.Text = "无法识别的数据格式。"
                Return False
            End If

            Dim sSubStr() As String = sQrCodeText.Split(","c)
            ' At least eight comma fields are needed in both branches. Only fields 0 to 7 are
            ' trimmed; later fields are ignored.
            If sSubStr.Length >= 8 Then
                sSubStr(0) = sSubStr(0).Trim()
                sSubStr(1) = sSubStr(1).Trim()
                sSubStr(2) = sSubStr(2).Trim()
                sSubStr(3) = sSubStr(3).Trim()
                sSubStr(4) = sSubStr(4).Trim()
                sSubStr(5) = sSubStr(5).Trim()
                sSubStr(6) = sSubStr(6).Trim()
                sSubStr(7) = sSubStr(7).Trim()
                Select Case sSubStr(0)
                    Case "01"
                        Select Case sSubStr(1)
                            ' Only these codes in field 1 are accepted. Any other code sets the
                            ' Code:1 message and ends at the final Return False.
                            Case "01", "04", "08", "10", "17", "31", "32", "51", "61"
                                sFPDM = sSubStr(2)
                                sFPHM = sSubStr(3)
                                sKPRQ = sSubStr(5)
                                ' When field 2 is non-empty, the fourth output is the last six
                                ' characters of field 6. For example, "ABCDEFGH" gives "CDEFGH",
                                ' and a value of six or fewer characters is kept whole. When field
                                ' 2 is empty, field 4 is used instead.
                                If sSubStr(2).Length > 0 Then
                                    If sSubStr(6).Length > 6 Then
                                        sKJJE = sSubStr(6).Substring(sSubStr(6).Length - 6, 6)
                                    Else
                                        sKJJE = sSubStr(6)
                                    End If
                                Else
                                    sKJJE = sSubStr(4)
                                End If
                                Return True
                            Case Else
                                lblStatus.Text = "无法识别的数据格式(Code:1)。"
                        End Select
                    Case Else
                        ' Any other first field is read as key=value text. The comma fields after
                        ' the first "=" are used, and their first field must be "1".
                        Dim sSubStr2() As String = sQrCodeText.Split("="c)
                        If sSubStr2.Length >= 2 Then
                            ' If this split gives fewer than six fields, indexing below throws.
                            ' The Catch then reports the error and returns False.
                            sSubStr = sSubStr2(1).Split(","c)
                            Select Case sSubStr(0)
                                Case "1"
                                    sFPDM = sSubStr(1)
                                    sFPHM = sSubStr(2)
                                    sKPRQ = sSubStr(4)
                                    sKJJE = sSubStr(5)
                                    Return True
                                Case Else
                                    lblStatus.Text = "无法识别的数据格式(Code:2)。"
                            End Select
                        Else
                            lblStatus.Text = "无法识别的数据格式(Code:2)。"
                        End If
                End Select
                Return False
            Else
                lblStatus.Text = "无法识别的数据格式(Code:3)。"
                Return False
            End If
        Catch ex As Exception
            lblStatus.Text = "获取发票字段内容时出错：" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses with the same checks as GetQrCodeInfo but fills the page directly through AutoInput
    ''' for each field, with no success result.
    ''' </summary>
    Private Sub GetQrCodeText()
        Try
            Dim sQrCodeText As String = rtxtQrCodeText.Text
            sQrCodeText = sQrCodeText.Replace(vbLf, "").Trim()
            rtxtQrCodeText.Text = sQrCodeText
            If sQrCodeText.Length = 0 Then
                Exit Sub
            End If

            If sQrCodeText.IndexOf("。") >= 0 Or sQrCodeText.IndexOf("，") >= 0 Or sQrCodeText.IndexOf("．") >= 0 Then
                lblStatus.Text = "请先将输入法切换至英文半角状态。"
                Exit Sub
            End If

            If sQrCodeText.IndexOf(",") < 0 Then
                lblStatus.Text = "无法识别的数据格式。"
                Exit Sub
            End If

            Dim sSubStr() As String = sQrCodeText.Split(","c)
            If sSubStr.Length >= 8 Then
                sSubStr(0) = sSubStr(0).Trim()
                sSubStr(1) = sSubStr(1).Trim()
                sSubStr(2) = sSubStr(2).Trim()
                sSubStr(3) = sSubStr(3).Trim()
                sSubStr(4) = sSubStr(4).Trim()
                sSubStr(5) = sSubStr(5).Trim()
                sSubStr(6) = sSubStr(6).Trim()
                sSubStr(7) = sSubStr(7).Trim()
                Select Case sSubStr(0)
                    Case "01"
                        Select Case sSubStr(1)
                            Case "01", "04", "08", "10", "17", "31", "32", "51", "61"
                                AutoInput("#fpdm", sSubStr(2))
                                AutoInput("#fphm", sSubStr(3))
                                AutoInput("#kprq", sSubStr(5))
                                If sSubStr(2).Length > 0 Then
                                    If sSubStr(6).Length > 6 Then
                                        AutoInput("#kjje", sSubStr(6).Substring(sSubStr(6).Length - 6, 6))
                                    Else
                                        AutoInput("#kjje", sSubStr(6))
                                    End If
                                Else
                                    AutoInput("#kjje", sSubStr(4))
                                End If
                            Case Else
                                lblStatus.Text = "无法识别的数据格式(Code:1)。"
                        End Select
                    Case Else
                        ' In this branch, the fourth and fifth comma fields go to #kjje and #kprq
                        ' respectively.
                        Dim sSubStr2() As String = sQrCodeText.Split("="c)
                        If sSubStr2.Length >= 2 Then
                            sSubStr = sSubStr2(1).Split(","c)
                            Select Case sSubStr(0)
                                Case "1"
                                    AutoInput("#fpdm", sSubStr(1))
                                    AutoInput("#fphm", sSubStr(2))
                                    AutoInput("#kjje", sSubStr(4))
                                    AutoInput("#kprq", sSubStr(5))
                                Case Else
                                    lblStatus.Text = "无法识别的数据格式(Code:2)。"
                            End Select
                        Else
                            lblStatus.Text = "无法识别的数据格式(Code:2)。"
                        End If
                End Select
            Else
                lblStatus.Text = "无法识别的数据格式(Code:3)。"
            End If
        Catch ex As Exception
            lblStatus.Text = "自动输入内容时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The caption is changed before the script runs, so it flips even if the script throws. The
    ''' scripts call the page's own $ function.
    ''' </summary>
    Private Async Sub HideOrShowElement()
        Try
            Dim sScript As String = ""
            If btnHideElement.Text = "隐藏无关信息" Then
                btnHideElement.Text = "显示无关信息"
                sScript = "$('#top').hide('');" &
                    "$('#ktsm_tip').hide();" &
                    "$('.new_tips0901').hide();" &
                    "$('#foot').hide();" &
                    "$('.teachyou').hide();"
                ' The '#top' hide passes an empty string argument, while the other four calls pass
                ' none.
                Await WebView21.ExecuteScriptAsync(sScript)
            Else
                btnHideElement.Text = "隐藏无关信息"
                sScript = "$('#top').show();" &
                    "$('#ktsm_tip').show();" &
                    "$('.new_tips0901').show();" &
                    "$('#foot').show();" &
                    "$('.teachyou').show();"
                Await WebView21.ExecuteScriptAsync(sScript)
            End If
        Catch ex As Exception
            lblStatus.Text = "隐藏无关信息时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Shows all five parts without changing btnHideElement's caption, so the next toggle still
    ''' follows the old caption.
    ''' </summary>
    Private Async Sub DisplayElement()
        Try
            Dim sScript As String = ""

            sScript = "$('#top').show();" &
                "$('#ktsm_tip').show();" &
                "$('.new_tips0901').show();" &
                "$('#foot').show();" &
                "$('.teachyou').show();"
            Await WebView21.ExecuteScriptAsync(sScript)
        Catch ex As Exception
            lblStatus.Text = "显示无关信息时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Makes a value safe to place inside a single-quoted JavaScript string; Nothing becomes an
    ''' empty string.
    ''' </summary>
    Private Function EscapeJs(sValue As String) As String
        If sValue Is Nothing Then Return ""
        ' Backslashes are doubled first so the ones added for quotes and line breaks are not
        ' doubled again. For example, a'b becomes a\'b.
        Return sValue.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    ''' <summary>
    ''' Each script is awaited before the next, so every field gets focus before its value is set.
    ''' The box is cleared only after a successful parse and fill.
    ''' </summary>
    Private Async Sub AutoInputInvoice()
        Try
            Dim sScript As String = ""
            ' Moves keyboard focus from the text box into the browser before the field scripts
            ' run.
            WebView21.Focus()
            Dim sFPDM As String = ""
            Dim sFPHM As String = ""
            Dim sKPRQ As String = ""
            Dim sKJJE As String = ""
            ' On a False result nothing is filled, and the box keeps the cleaned text so the
            ' status message can be acted on.
            If GetQrCodeInfo(sFPDM, sFPHM, sKPRQ, sKJJE) Then
                'fpdm
                sScript = "$('#fpdm').focus();"
                Await WebView21.ExecuteScriptAsync(sScript)
                sScript = "$('#fpdm').val('" & EscapeJs(sFPDM) & "');"
                Await WebView21.ExecuteScriptAsync(sScript)
                'fphm
                sScript = "$('#fphm').focus();"
                Await WebView21.ExecuteScriptAsync(sScript)
                sScript = "$('#fphm').val('" & EscapeJs(sFPHM) & "');"
                Await WebView21.ExecuteScriptAsync(sScript)
                'kprq
                sScript = "$('#kprq').val('" & EscapeJs(sKPRQ) & "');"
                Await WebView21.ExecuteScriptAsync(sScript)
                'kjje
                sScript = "$('#kjje').focus();"
                Await WebView21.ExecuteScriptAsync(sScript)
                sScript = "$('#kjje').val('" & EscapeJs(sKJJE) & "');"
                Await WebView21.ExecuteScriptAsync(sScript)
                'Yzm
                sScript = "$('#yzm').focus();"
                Await WebView21.ExecuteScriptAsync(sScript)
                'rtxtQrCodeText
                rtxtQrCodeText.Text = ""
            End If
        Catch ex As Exception
            lblStatus.Text = "识别二维码内容并自动填写发票信息时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub, so calls made one after another from GetQrCodeText are not awaited against each
    ''' other.
    ''' </summary>
    Private Async Sub AutoInput(sElement As String, sValue As String)
        Try
            Dim sScript As String = ""
            ' Every field except #kprq is focused before its value is set.
            If sElement <> "#kprq" Then
                sScript = "$('" & sElement & "').focus();"
                Await WebView21.ExecuteScriptAsync(sScript)
            End If
            sScript = "$('" & sElement & "').val('" & EscapeJs(sValue) & "');"
            Await WebView21.ExecuteScriptAsync(sScript)
        Catch ex As Exception
            lblStatus.Text = "自动输入内容时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Load only starts and awaits environment creation; navigation waits for Shown.
    ''' </summary>
    Private Async Sub Form_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oEnvOptions.AdditionalBrowserArguments = "--allow-file-access-from-files"
            ' The task is stored before it is awaited. Handlers that run before creation finishes
            ' then await the same task instead of finding oEnv empty. If creation fails, each
            ' later Await oEnv throws into that handler's own Catch.
            oEnv = CoreWebView2Environment.CreateAsync(Nothing, Nothing, oEnvOptions)
            Await oEnv
        Catch ex As Exception
            lblStatus.Text = "加载窗体时出错：" & ex.Message
        End Try
    End Sub

    Private Async Sub Form_Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Shown can come before Load's creation of oEnv completes, so it is awaited here too.
            ' Initialization is awaited before Source is set, so the control uses oEnv. Setting
            ' Source first would initialize it with a default environment instead.
            Await WebView21.EnsureCoreWebView2Async(Await oEnv)
            Dim sUrl As String = "http://www.invoice-tools.example/go.aspx?id=chinatax_inv_veri"
            WebView21.Source = New Uri(sUrl)
        Catch ex As Exception
            lblStatus.Text = "加载国家税务总局全国增值税发票查验平台时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Initialization and navigation are deferred until the tab is first entered.
    ''' </summary>
    Private Async Sub TabPage2_Enter(sender As Object, e As EventArgs) Handles TabPage2.Enter
        Try
            If Not bTabPage2Loaded Then
                Await WebView22.EnsureCoreWebView2Async(Await oEnv)
                Dim sUrl As String = "http://www.invoice-tools.example/go.aspx?id=InvoiceAssistant"
                WebView22.Source = New Uri(sUrl)
            End If
        Catch ex As Exception
            lblStatus.Text = "加载帮助页面时出错：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Same deferred pattern as TabPage2_Enter, for WebView23 and its flag.
    ''' </summary>
    Private Async Sub TabPage3_Enter(sender As Object, e As EventArgs) Handles TabPage3.Enter
        Try
            If Not bTabPage3Loaded Then
                Await WebView23.EnsureCoreWebView2Async(Await oEnv)
                Dim sUrl As String = "http://www.invoice-tools.example/go.aspx?id=InvoiceAssistant_contribute"
                WebView23.Source = New Uri(sUrl)
            End If
        Catch ex As Exception
            lblStatus.Text = "加载赞赏页面时出错：" & ex.Message
        End Try
    End Sub
End Class
